' Registers the readout channels of th, derives two summary inputs on card (Cloud_Sensor and
' Rain_Sensor) from several cloud and rain sources, classifies a pyrometer reading as cloudy or
' clear, and decides whether the card links and the weather count as safe.
' Pirometer_Cloud_Sensor_Calculate calls Pirometer_Temp_Correction and compares the result with a
' stored setting. Cloud_And_Rain_Sensor_Inputs_Calculate and ASCOM_isSafe both read the shared
' card and m_Weather objects. The rest of the module declares the command, mode, action, planet
' and error types.
Imports ASCOM.Utilities
Imports ArduinoLibrary
Imports ASCOM.DeviceInterface
Imports ASCOM.Astrometry

Partial Module Dome_TopLevel_Command

    ''' <summary>
    ''' Enables 22 channels of th, each with a display unit string, and every call passes the same
    ''' True and False flags. Besides temperatures, the channels carry shutter state, encoder
    ''' counts, voltages, pressure, humidity, rain and cloud flags and a loop time in ms, so these
    ''' thermometer channels work as general readouts.
    ''' </summary>
    Public Sub Pre_Set_Thermometers_For_MiveVia_Arduino_RollOffRoof_v13()

        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_State, True, "Open/Close", False) 'Это будет состояние затвора, а не температура
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_2_State, True, "Open/Close", False) 'Это будет состояние затвора, а не температура
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_2_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Preasure, True, "hp", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Humidity, True, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Program_DewPoint, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True, "Rain", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Loop_Time, True, "ms", False)

    End Sub

    'At the end of the calculations the card input Cloud_Sensor holds the value for the cloud and rain situation.
    'It can be always used in the algorithms for cloud and rain detection

    Sub Cloud_And_Rain_Sensor_Inputs_Calculate()
        '******************************************************************************
        'Constructing general Cloud sensor from different sensors
        '******************************************************************************

        'If one of the Cloud sensors is ON, then the cloud sensor will be TRUE
        'WE ADD TO THE CLOUD SIGNAL ALSO THE RAIN SIGNAL, BECAUSE WE BELIEVE THAT IF IT RAINS CLOUDS ARE THERE

        If (card(CardIo.TInpRole.Dome_Cloudy) Or
        card(CardIo.TInpRole.Dome_Cloud) Or
        card(CardIo.TInpRole.Shutter_Cloudy) Or
        m_Weather.CloudSensorStatus = Weather.TCloudSensorStatus.stCloudy Or
        card(CardIo.TInpRole.Shutter_Cloud)) Then
            ' Any one source is enough. For example, Shutter_Cloudy set while every other cloud
            ' input is clear still marks Cloud_Sensor checked.
            card(CardIo.TInpRole.Cloud_Sensor) = CheckState.Checked
        Else
            ' The summary is rewritten on every call, so it does not latch: once all sources
            ' clear, the next pass clears it unless rain forces it back on below.
            card(CardIo.TInpRole.Cloud_Sensor) = CheckState.Unchecked
        End If

        'RAIN trigger
        '--------------
        If (card(CardIo.TInpRole.Dome_Rain) Or
        card(CardIo.TInpRole.Shutter_Rain) Or
        m_Weather.RainSensorStatus = Weather.TRainSensorStatus.stRaining) Then
            ' Same any-of rule as the cloud summary, built from the two rain inputs and the
            ' weather station's raining status.
            card(CardIo.TInpRole.Rain_Sensor) = CheckState.Checked
        Else
            card(CardIo.TInpRole.Rain_Sensor) = CheckState.Unchecked
        End If
        'If it is raining it is cloudy, because it CAN NOT BE A CLEAR NIGHT WHEN IT IS RAINING
        If card(CardIo.TInpRole.Rain_Sensor) = CheckState.Checked Then
            ' This must run after both summaries are written; if it ran earlier, the Unchecked
            ' branch above would overwrite it. Example: Dome_Rain checked and every cloud source
            ' clear gives Rain_Sensor checked, then Cloud_Sensor checked here.
            card(CardIo.TInpRole.Cloud_Sensor) = CheckState.Checked
        End If

    End Sub

    ''' <summary>
    ''' Returns the pyrometer sensor reading minus the outside temperature. For example, a sensor
    ''' reading of -22 and an outside reading of 4 give -26.
    ''' </summary>
    Function Pirometer_Temp_Correction(ByVal T_Pirometer_Sensor As Double, ByVal T_Pirometer_Sensor_Ambient As Double, ByVal T_Out As Double, ByVal Rain As CheckState, ByVal Heat As CheckState) As Double
        'The sensors are assumed to be in the same place as this function is called from,
        'so T_PIROMETER_SENSOR_AMBIENT and T_Out are almost the same.

        Pirometer_Temp_Correction = T_Pirometer_Sensor - T_Out
        Exit Function
    End Function


    ''' <summary>
    ''' Returns Checked for cloudy and Unchecked for clear. A corrected difference at or below
    ''' My.Settings.Def_Cloud_Sensor_Index means clear, and anything above it means cloudy.
    ''' </summary>
    Function Pirometer_Cloud_Sensor_Calculate(ByVal T_Pirometer_Sensor As Double, ByVal T_Pirometer_Sensor_Ambient As Double, ByVal T_Out As Double, ByVal Rain As CheckState, ByVal Heat As CheckState) As CheckState
        Dim T_Corrected As Double
        ' Rain decides the result on its own, before any temperature difference is computed.
        If Rain = CheckState.Checked Then
            Pirometer_Cloud_Sensor_Calculate = CheckState.Checked
            Exit Function
        End If


        T_Corrected = Pirometer_Temp_Correction(T_Pirometer_Sensor, T_Pirometer_Sensor_Ambient, T_Out, Rain, Heat)

        ' The boundary counts as clear. With a threshold of -20: sensor -25 and outside 3 give
        ' -28, so clear; sensor -10 and outside 3 give -13, so cloudy; a difference of exactly -20
        ' is clear.
        If T_Corrected <= My.Settings.Def_Cloud_Sensor_Index Then
            Pirometer_Cloud_Sensor_Calculate = CheckState.Unchecked
        Else
            Pirometer_Cloud_Sensor_Calculate = CheckState.Checked
        End If


    End Function

    ''' <summary>
    ''' Returns True only when the card exists, the weather condition is stGood, and the links
    ''' needed by the board mode the Arduino reports are connected. Every other path returns False,
    ''' including any exception thrown while reading these values.
    ''' </summary>
    Function ASCOM_isSafe() As Boolean
        Try

            ' Checked first, so the weather and link properties are never read when there is no
            ' card.
            If card.CardExists = False Then
                Return False
            End If

            Dim Return1 As Boolean = False
            Dim AscomResp As Boolean = False
            Dim WeatherResp As Boolean = False
            ' The weather is read before the board mode, so an exception here is also caught below
            ' and yields False.
            WeatherResp = m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stGood

            ' Each mode checks only the links it relies on: master needs two, while slave and
            ' clamshell need one each.
            Select Case card.arduino.DetectedBoardMode
                Case Arduino.Boards.master
                    ' The master (dome) mode needs both master and slave links. And
                    ' reads both statuses even if the first is not connected.
                    AscomResp = card.arduino.Status_Master.isConnected = CheckState.Checked And card.arduino.Status_Slave.isConnected = CheckState.Checked

                Case Arduino.Boards.slave
                    AscomResp = card.arduino.Status_Slave.isConnected = CheckState.Checked
                Case Arduino.Boards.clamshell
                    AscomResp = card.arduino.Status_Clamshell.isConnected = CheckState.Checked
                ' Any other detected mode is never treated as safe.
                Case Else
                    AscomResp = False
            End Select
            ' Both parts must hold: good weather with the link down gives False, and so does a
            ' connected link in bad weather.
            Return1 = AscomResp And WeatherResp

            Return Return1
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Values are explicit and run from 0 to 132 with no gaps. Dome_Do_Nothing is 0, so a new
    ''' TDomeAction, whose fields start at zero, holds it until set. Reordering members keeps their
    ''' numbers, but changing a number changes what any integer cast to this enum means.
    ''' </summary>
    Public Enum Action_Command As Integer
        Dome_Do_Nothing = 0
        Dome_Stop = 1
        Dome_Rotate_CW = 2
        Dome_Rotate_CCW = 3
        Dome_GoToAzPosition = 4
        Dome_GoToEncoderValue = 5
        Dome_GoToHomePosition = 6
        Dome_FindHome = 7
        Dome_GoToParkPosition = 8
        Dome_Derotate = 9
        Dome_Pause = 10
        Dome_Calibrate_Motor_Inertia = 11
        Dome_Calibrate_Encoder = 12
        Dome_SyncWithScope_On = 13
        Dome_SyncWithScope_Off = 14
        Dome_Weather_Protect_On = 15
        Dome_Weather_Protect_Off = 16
        Dome_SyncWithSky_On = 17
        Dome_SyncWithSky_Off = 18
        Dome_SyncWithWind_On = 19
        Dome_SyncWithWind_Off = 20
        Dome_Card_Connect = 21
        Dome_Card_Disconnect = 22
        Dome_Card_Reconnect = 23
        Dome_Card_Was_Reseted = 24
        Dome_Ascom_SlewTo = 25
        Dome_Ascom_SyncTo = 26
        Dome_Ascom_Slaved = 27
        Dome_Ascom_Abort_Slew = 28
        Shutter_Ascom_Open = 29
        Shutter_Ascom_Close = 30
        Shutter_Ascom_Stop = 31
        Shutter_1_Open = 32
        Shutter_1_Close = 33
        Shutter_1_Stop = 34
        Shutter_1_GoToAlt = 35
        Shutter_2_Open = 36
        Shutter_2_Close = 37
        Shutter_2_Stop = 38
        Shutter_2_GoToAlt = 39
        Shutter_3_Open = 40
        Shutter_3_Close = 41
        Shutter_3_Stop = 42
        Shutter_3_GoToAlt = 43
        Scope_Park = 44
        Scope_UnPark = 45
        Scope_Connect = 46
        Scope_Disconnect = 47
        Scope_GoToAltAz = 48
        Scope_GoToRaDec = 49
        Scope_SetRates = 50
        Scope_Home = 51
        Scope_Wait_For_Operation_Finish = 52
        Scope_Wait_For_Connect = 53
        Scope_Wait_For_DisConnect = 54
        Scope_Wait_For_AtPark = 55
        Scope_Wait_For_UnPark = 56
        Scope_Wait_For_Start_Sleving = 57
        Scope_Wait_For_Stop_Sleving = 58
        Relay_On_Off = 59
        Relay_Telescope_On = 60
        Relay_Telescope_Off = 61
        Relay_Fan_On = 62
        Relay_Fan_Off = 63
        Relay_CCD_On = 64
        Relay_CCD_Off = 65
        Relay_Light_On = 66
        Relay_Light_Off = 67
        Relay_Power_Reset_Main_On = 68
        Relay_Power_Reset_Main_Off = 69
        Relay_Power_Reset_Shutter_On = 70
        Relay_Power_Reset_Shutter_Off = 71
        Relay_Heater_Main_Box_On = 72
        Relay_Heater_Main_Box_Off = 73
        Relay_Heater_Main_Motor_On = 74
        Relay_Heater_Main_Motor_Off = 75
        Relay_Main_PWM1_On = 76
        Relay_Main_PWM1_Off = 77
        Relay_Main_PWM2_On = 78
        Relay_Main_PWM2_Off = 79
        Relay_Main_PWM1_Set = 80
        Relay_Main_PWM2_Set = 81
        Relay_Shutter_PWM1_On = 82
        Relay_Shutter_PWM1_Off = 83
        Relay_Shutter_PWM2_On = 84
        Relay_Shutter_PWM2_Off = 85
        Relay_Shutter_PWM1_Set = 86
        Relay_Shutter_PWM2_Set = 87
        Relay_Heater_Shutter_Box_On = 88
        Relay_Heater_Shutter_Box_Off = 89
        Relay_Heater_Shutter_Motor_On = 90
        Relay_Heater_Shutter_Motor_Off = 91
        Relay_Shutter_1_Open_On = 92
        Relay_Shutter_1_Open_Off = 93
        Relay_Shutter_1_Close_On = 94
        Relay_Shutter_1_Close_Off = 95
        Relay_DomeRotate_CW_On = 96
        Relay_DomeRotate_CW_Off = 97
        Relay_DomeRotate_CCW_On = 98
        Relay_DomeRotate_CCW_Off = 99
        Execute_Script = 100
        Execute_Batch = 101
        Info_Dome_Rotate_To_Slow = 102
        Info_Shutter_1_NotStart = 103
        Info_Shutter_1_Open_Too_Long = 104
        Info_Shutter_1_Close_Too_Long = 105
        Info_Shutter_2_NotStart = 106
        Info_Shutter_2_Open_Too_Long = 107
        Info_Shutter_2_Close_Too_Long = 108
        Info_Shutter_3_NotStart = 109
        Info_Shutter_3_Open_Too_Long = 110
        Info_Shutter_3_Close_Too_Long = 111
        Info_Internet_Connection_Check = 112
        Info_Close_Shutter_On_Cloud_Sensor = 113
        Info_Close_Shutter_On_Cloudy_Sensor = 114
        Info_Close_Shutter_On_Rain_Sensor = 115
        Info_Close_Shutter_On_No_Power = 116
        Info_Close_Shutter_On_Low_Battery_Dome = 117
        Info_Close_Shutter_On_Low_Battery_Shutter = 118
        Info_Close_Shutter_On_Bad_Weather = 119
        Info_Close_Shutter_On_Lost_Internet_Connection = 120
        Info_Close_Shutter_On_Session_To_Long = 121
        Info_Close_Shutter_On_Time = 122
        Info_Get_Card_Type = 123
        Info_Program_Start = 124
        Info_Program_End = 125
        Message = 126
        Config_Form_Open = 127
        Config_Form_Close = 128
        Wait_For_Shutter_Link = 129
        Wait_For_Dome_Stop = 130
        Wait_Miliseconds = 131
        Wait_Seconds = 132
    End Enum

    ''' <summary>
    ''' Runs from 0 to 39. Many names repeat those in Action_Command but with different numbers; for
    ''' example, Shutter_Ascom_Open is 29 there and 8 here. Converting between the two enums must
    ''' therefore go by name, not by casting the value.
    ''' </summary>
    Public Enum Action_Mode As Integer
        Dome_Do_Nothing = 0
        Sync_With_Scope = 1
        Sync_With_Wind = 2
        Sync_With_Sky = 3
        Weather_Protect = 4
        Script_Execution = 5
        Calibrate_Encoder = 6
        Calibrate_Dome_Inertia = 7
        Shutter_Ascom_Open = 8
        Shutter_Ascom_Close = 9
        Shutter_Ascom_Stop = 10
        Shutters_Close = 11
        Shutters_Open = 12
        Shutters_Stop = 13
        Shutter_1_Open = 14
        Shutter_1_Close = 15
        Shutter_1_Stop = 16
        Shutter_1_GoToAlt = 17
        Shutter_2_Open = 18
        Shutter_2_Close = 19
        Shutter_2_Stop = 20
        Shutter_2_GoToAlt = 21
        Shutter_3_Open = 22
        Shutter_3_Close = 23
        Shutter_3_Stop = 24
        Shutter_3_GoToAlt = 25
        Dome_Connect = 26
        Dome_Disconnect = 27
        Dome_Stop = 28
        Dome_RotateCW = 29
        Dome_RotateCCW = 30
        Dome_GoToParkPosition = 31
        Dome_GoToHomePosition = 32
        Dome_GoToAzPosition = 33
        Dome_GoToEncoderValue = 34
        Dome_Derotate = 35
        Dome_FindHome = 36
        Dome_Ascom_SyncTo = 37
        Dome_Ascom_SlewTo = 38
        Dome_Ascom_Abort_Slew = 39
    End Enum

    ''' <summary>
    ''' Byte-backed, with only the values 0 to 2 named.
    ''' </summary>
    Public Enum FormNameId As Byte
        MiveViaMain = 0
        MiveViaConfig = 1
        QuickSetup = 2
    End Enum

    ''' <summary>
    ''' Holds one sky body's identity, using the ASCOM.Astrometry Body, ObjectType and EventType
    ''' enums, together with its position and rise and set times. As a structure it is copied on
    ''' assignment, so changing a copy taken from a collection leaves the stored entry unchanged.
    ''' </summary>
    Public Structure Planet_Struct
        Public Name As String
        Public Number As ASCOM.Astrometry.Body
        Public [Type] As ASCOM.Astrometry.ObjectType
        Public EventType As ASCOM.Astrometry.EventType
        Public Alt As Double
        Public Az As Double
        Public Ra As Double
        Public Dec As Double
        Public Rise_Time As Double
        Public Set_Time As Double
    End Structure

    ''' <summary>
    ''' One dome step: a command, two text parameters and a ScriptInfo string. Numeric arguments
    ''' travel here as text, unlike TTelescopeAction, which holds coordinates and wait time as
    ''' Double.
    ''' </summary>
    Public Structure TDomeAction
        Public dome_action_command As Action_Command
        Public param1 As String
        Public param2 As String
        Public ScriptInfo As String
    End Structure

    ''' <summary>
    ''' Starts at 1, so an unassigned variable of this type, which holds 0, matches neither selSave
    ''' nor selLoad.
    ''' </summary>
    Public Enum TReadWriteSelector As Integer
        selSave = 1
        selLoad = 2
    End Enum

    ''' <summary>
    ''' Telescope counterpart of TDomeAction. In a fresh structure its command is
    ''' Telescope_Cmd.DoNothing (0); the enum can be declared after this structure because
    ''' declaration order does not matter in VB.
    ''' </summary>
    Public Structure TTelescopeAction
        Public telescope_action_command As Telescope_Cmd
        Public ra As Double
        Public dec As Double
        Public alt As Double
        Public az As Double
        Public waitTime As Double
        Public ScriptInfo As String
    End Structure

    ''' <summary>
    ''' Runs from 0 to 20 without gaps, with the Wait_For_ members mixed in among the action
    ''' commands.
    ''' </summary>
    Public Enum Telescope_Cmd As Integer
        DoNothing = 0
        Connect = 1
        Disconnect = 2
        Park = 3
        Unpark = 4
        Home = 5
        Wait_For_Home = 6
        GoToAltAz = 7
        GoToRaDec = 8
        Wait_For_Connect = 9
        Wait_For_DisConnect = 10
        Wait_For_Park = 11
        Wait_For_UnPark = 12
        Wait_For_Tarcking_On = 13
        Wait_For_Tarcking_Off = 14
        Wait_For_Start_Slewing = 15
        Wait_For_Stop_Slewing = 16
        Wait_For_Operations_Finish = 17
        GoToCurrentMoonPosition = 18
        GoToCurrentSunPosition = 19
        SetRates = 20
    End Enum

    ''' <summary>
    ''' UInteger-backed, so codes are never negative, and grouped by range: 0 none, 1-18 FT_ errors,
    ''' 100-112 card, 1000-1009 dome rotation, 1101-1122 shutters, 2000 communication, 3001-3002
    ''' card reconnect, 4001-4007 telescope, 5000-5711 shutter rules, 7000-7002 Arduino, 8001-8003
    ''' all-sky camera. Members are not listed in numeric order, and groups interleave (the Range_
    ''' codes 1107-1109 fall among the shutter codes), so check the whole list before choosing a new
    ''' number.
    ''' </summary>
    Public Enum st_Errors As UInteger
        ''' <summary>
        ''' A fresh st_Errors variable holds this value, since it is 0.
        ''' </summary>
        _NoErrors = 0UI
        FT_INVALID_HANDLE = 1UI
        FT_DEVICE_NOT_FOUND = 2UI
        FT_DEVICE_NOT_OPENED = 3UI
        FT_IO_ERROR = 4UI
        FT_INSUFFICIENT_RESOURCES = 5UI
        FT_INVALID_PARAMETER = 6UI
        FT_INVALID_BAUD_RATE = 7UI
        FT_DEVICE_NOT_OPENED_FOR_ERASE = 8UI
        FT_DEVICE_NOT_OPENED_FOR_WRITE = 9UI
        FT_FAILED_TO_WRITE_DEVICE = 10UI
        FT_EEPROM_READ_FAILED = 11UI
        FT_EEPROM_WRITE_FAILED = 12UI
        FT_EEPROM_ERASE_FAILED = 13UI
        FT_EEPROM_NOT_PRESENT = 14UI
        FT_EEPROM_NOT_PROGRAMMED = 15UI
        FT_INVALID_ARGS = 16UI
        FT_NOT_SUPPORTED = 17UI
        FT_OTHER_ERROR = 18UI
        Card_NO_CONNECTION = 100UI
        Card_READ_TIMEOUT_ERROR = 101UI
        Card_WRITE_TIMEOUT_ERROR = 102UI
        Card_CHECKSUM_ERROR = 103UI
        Card_PACKET_LENGTH_ERROR = 104UI
        Card_FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 105UI
        Card_PARAM_ERROR = 106UI
        Card_BUSY_ERROR = 107UI
        Card_AUTHORISATION_ERROR = 108UI
        Card_MONTION_CONFLICT = 109UI
        Card_FUNCTION_NOT_SUPPORTED = 110UI
        Card_COMMAND_SYNC_ERROR = 111UI
        Card_On_StandBy = 112UI
        Dome_Rotate_Too_Slow = 1000UI
        Dome_Motor_Rotation_Interrupted = 1001UI
        Dome_Motor_Rotation_Interrupted_CW = 1002UI
        Dome_Motor_Rotation_Interrupted_CCW = 1003UI
        Dome_Motor_Rotation_Reactivation = 1004UI
        Dome_Motor_Rotation_Reactivation_CW = 1005UI
        Dome_Motor_Rotation_Reactivation_CCW = 1006UI
        Rotation_Reactivation = 1007UI
        Rotation_Reactivation_CW = 1008UI
        Rotation_Reactivation_CCW = 1009UI
        Shutter_1_Not_Start = 1101UI
        Shutter_1_Open_To_Long = 1102UI
        Shutter_1_Close_To_Long = 1103UI
        Shutter_2_Not_Start = 1110UI
        Shutter_2_Open_To_Long = 1111UI
        Shutter_2_Close_To_Long = 1112UI
        Shutter_3_Not_Start = 1120UI
        Shutter_3_Open_To_Long = 1121UI
        Shutter_3_Close_To_Long = 1122UI
        Shutters_Close_On_Cloud_Sensor = 5000UI
        Shutters_Close_On_Cloudy_Sensor = 5001UI
        Shutters_Close_On_Rain_Sensor = 5002UI
        Shutters_Close_On_No_Power = 5003UI
        Shutters_Close_On_Low_Battery_Dome = 5004UI
        Shutters_Close_On_Low_Battery_Shutter = 5005UI
        Shutters_Close_On_Bad_Weather = 5006UI
        ''' <summary>
        ''' 5007 is not assigned; the sequence goes from 5006 to 5008.
        ''' </summary>
        Shutters_Close_On_Lost_Internet_Connection = 5008UI
        Shutters_Close_On_Shutter_Open_To_Long = 5009UI
        Shutters_Close_On_Time = 5010UI
        Shutters_To_Small_Link_Value = 5500UI
        Shutters_Link_Too_Small = 5502UI
        Shutters_Weather_Protect = 5503UI
        Shutters_Open_Close_Only_if_Telescope_AtPark_ASCOM = 5601UI
        Shutters_Open_Close_Only_if_Telescope_AtPark_Card_Input = 5602UI
        Shutters_Open_Close_Only_if_No_Rain_Sensor = 5603UI
        Shutters_Open_Close_Only_if_No_Cloud_Sensor = 5604UI
        Shutters_Open_Close_Only_if_Weather_Is_Good = 5605UI
        Shutter_1_can_be_Opened_Only_if_Shutter_2_and_3_is_Open = 5701UI
        Shutter_2_can_be_Opened_Only_if_Shutter_3_is_Opened_and_1_is_Closed = 5702UI
        Shutter_3_can_be_Opened_Only_if_Shutter_1_and_2_is_Closed = 5703UI
        Shutter_1_can_be_Closed_Only_if_Shutter_2_and_3_is_Open = 5704UI
        Shutter_2_can_be_Closed_Only_if_Shutter_1_is_Closed_and_3_is_Open = 5705UI
        Shutter_3_can_be_Closed_Only_if_Shutter_1_and_2_is_Closed = 5706UI
        Shutter_1_is_not_active = 5707UI
        Shutter_2_is_not_active = 5708UI
        Shutter_3_is_not_active = 5709UI
        Shutter_selector_index_too_big = 5710UI
        Shutter_1_Open_Blocked_No_Dome_At_Home = 5711UI
        Range_GoTo_Az_Not_In_Range = 1107UI
        Range_GoTo_RotateAngle_Not_In_Range = 1108UI
        Range_Dome_Out_Of_Limits = 1109UI
        Driver_Communication_Conflict = 2000UI
        Card_Reconnect_Error = 3001UI
        Card_Was_Reseted = 3002UI
        telescopeConnect = 4001UI
        telescopeDisconnect = 4002UI
        telescopePark = 4003UI
        telescopeUnPark = 4004UI
        telescopeSlewToAltAz = 4005UI
        telescopeSlewToRaDec = 4006UI
        telescopeHome = 4007UI
        arduino_Command_Error = 7000UI
        arduino_Answer_Position_Error = 7001UI
        arduino_Answer_Error = 7002UI
        allSkyCamera_Error_Wrong_Ip_Address = 8001UI
        allSkyCamera_Error_Wrong_FileName = 8002UI
        allSkyCamera_Error_Wrong_DirectoryName = 8003UI
    End Enum
End Module
