' Pushes the dome and roof configuration to an Arduino-based roll-off roof card. It also moves
' settings between the Config form's controls, My.Settings, the registry profile and a text file.
' Every settings routine walks ConfigTabs, then each GroupBox on a tab, then each control in it,
' and uses the control's Name as the key for the setting or file entry. Only TextBox,
' MaskedTextBox, ComboBox, CheckBox and PWM controls take part. The card routine first closes the
' main form's card connection, sends its commands over its own connection, then disconnects and
' reconnects the main form.
Imports System.Threading
Imports ASCOM.SolraVex.FormMain


Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.Text.RegularExpressions
Imports ASCOM.SolraVex.Dome_TopLevel_Command
Imports ZedGraph
Imports PWM_Control

Partial Public Class Config
    Inherits Form


    ''' <summary>
    ''' Builds a new ArduinoLibrary connection from the saved IP, COM port, password and
    ''' communication mode, then sends the commands to the master board one at a time in a fixed
    ''' order. The emergency list is cleared and then rebuilt from the checked auto-close options.
    ''' The main form's connection is released before connecting and restored on both exits, so a
    ''' caller never has to reconnect it.
    ''' </summary>
    Private Sub Send_Settings_To_Card_MiveViaArduino_RollOffRoof_13() 'Send to arduino (v13.0)
        ' A fresh Arduino object is made on every call, so no device list or error status carries
        ' over from an earlier send.
        Dim Arduino As New ArduinoLibrary.Arduino
        Dim response As String = ""
        Dim i As Integer = 0
        Dim RotateRoofSpeed As Integer
        Dim Rotate_TimeCheck As Integer
        Dim Rotate_Inc As Integer
        Dim Shutter_Inc As Integer
        Dim cmd_text As String
        Dim pin_destination_id As Integer
        Dim debounce_time As Integer
        Dim Debounce_time_counter As Integer
        Dim Debounce_DomeAzCounter As Integer
        Dim debounce_timeout As Integer
        Dim DomeWay As CardIo.TDomeState
        Dim Cloud_Sensor_Index As Integer
        Dim DomeStopPause As Integer

        ' The main form's card connection is closed so this method can open its own. It is
        ' reopened at the end of the With block, or before the Exit Sub on a failed connect.
        If MiveViaMainForm IsNot Nothing Then Dome_Card_Disconnect_Top(False)

        With Arduino
            'Create a new device connection
            .arduinodevice.responce = "SD_ROLLOFF"
            .arduinodevice.password = My.Settings.Def_Arduino_Password
            .arduinodevice.name = "mivevia"
            .arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
            .arduinodevice.mac = "DE-AD-BE-EF-FE-EE"
            .arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
            ' The stored communication-mode setting is turned into the library's mode value by the
            ' card class's Communication_Mode_Get, not cast directly.
            .arduinodevice.communication_mode = MiveViaCard_Arduino_Dome_v10_f13.Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)
            'Add a new device connection
            .arduinoDevices.Add(.arduinodevice)

            ' Connect is skipped when the object already reports Connected. Either way,
            ' last_command_Error_Status holds the outcome that the next check reads.
            If Not .Connected Then Call .Connect(.arduinodevice, .last_command_Error_Status)

            ' Any nonzero status counts as a failed connect. The user sees the numeric code, the
            ' main form's connection is reopened, and no command is sent.
            If .last_command_Error_Status <> 0 Then
                My_Msg_Box("Can not connect to the card: " & vbNewLine & .last_command_Error_Status.ToString(), MsgBoxStyle.Information, "")
                If MiveViaMainForm IsNot Nothing Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top) 'Run the application if "False"
                Exit Sub

            End If

            'Send configuration to the card
            '******************************************

            'Command: "D"ebounce time for Dome Azimuth Counter - ex: Param1,... (max: DISCDEBOUNCETIME ms)
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setEncoderADebounce, My.Settings.Def_DebounceTime_Counter))


            'Command: "J" cmd_Set_RotateDomeOnMaxEndCounter_Constrain: disable counter & cmd_Rotate_Inc & G_TimeCheck & F_Rotate (otherwise it will start Dome Hits the Counters End)
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                          ArduinoLibrary.Arduino.Commands.setEncoderARange,
                          My.Settings.Def_DomeAzCounter_Max * 2 - 200))

            'Command: "G";(Rotate_TimeCheck * 1000) timer (in ms) to check the Dome Azimuth Counter is changing by int. When it is no Rotating, stop the Rotation The Rotate_TimeCheck in seconds (bc the ConfigFile is in seconds)
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setEncoderATimeout,
                           My.Settings.Def_Rotate_TimeCheck * 1000))


            'Command: 	"Y" cmd_DomeStopPause: pause before Rotate
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setDomeDelay,
                           My.Settings.Def_DomeStopPause))

            ' Boolean.ToString gives "True" or "False", so lowercasing sends the card "true" or
            ' "false".
            Dim val As String = My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.ToString.ToLower()
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setOpenOnlyOnTelescopeAtHome, val))

            'Command: "a": Power Enable to the shutter(low):  H-Bridge ; 1= N.C.or C.O. Relais 12VDC ... 
            val = CStr(Not My.Settings.Def_Shutter_Powered_By_Cable).ToLower()
            ' The flag is inverted before it is sent. A shutter powered by cable (True) sends
            ' "false", and one not powered by cable sends "true".
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setOpenOnlyOnHome, val))


            'Command: "v" cmd_Cloud_Sensor_Index
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master,
                         ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setCloudSensorIndex,
                           My.Settings.Def_Cloud_Sensor_Index))
            ''''''''''''''''''''''''''''''''''''''''''''
            'Command: 	"Q" Watchdog timer Control
            Cloud_Sensor_Index = My.Settings.Def_Cloud_Sensor_Index
            ' Starts empty and is overwritten in every branch below, so exactly one watchdog
            ' command is sent per call.
            Dim cmd_Set_Watchdog_Timer_Control_ip As String = ""
            ' Only the text before the first ';' is used, trimmed. A text holding two names
            ' separated by ';' sends just the first name, and a text with no ';' is used whole.
            Dim cmd_Set_Watchdog_Timer_Control_site As String = Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Text.Split(";")(0).Trim
            ' The port is always sent as "80". It is not read from any setting.
            Dim cmd_Set_Watchdog_Timer_Control_prt As String = "80"

            ' The full form, with flag, site, port and the count 8, goes out only when the
            ' watchdog is enabled and a site was found. An empty site or a disabled watchdog sends
            ' only the lowercase flag.
            If My.Settings.Def_Watchdog_Enable Then
                If cmd_Set_Watchdog_Timer_Control_site <> "" Then
                    cmd_Set_Watchdog_Timer_Control_ip = ArduinoLibrary.Arduino.Command_ToString(
                        ArduinoLibrary.Arduino.Commands.setEthWatchdog,
                        My.Settings.Def_Watchdog_Enable.ToString.ToLower,
                        cmd_Set_Watchdog_Timer_Control_site,
                        cmd_Set_Watchdog_Timer_Control_prt,
                        8) ' 8 x 15 sec callback by the card

                    .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Set_Watchdog_Timer_Control_ip)
                Else
                    cmd_Set_Watchdog_Timer_Control_ip = ArduinoLibrary.Arduino.Command_ToString(
                        ArduinoLibrary.Arduino.Commands.setEthWatchdog,
                        My.Settings.Def_Watchdog_Enable.ToString.ToLower)
                    .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Set_Watchdog_Timer_Control_ip)
                End If

            Else
                cmd_Set_Watchdog_Timer_Control_ip = ArduinoLibrary.Arduino.Command_ToString(
                    ArduinoLibrary.Arduino.Commands.setEthWatchdog,
                    My.Settings.Def_Watchdog_Enable.ToString.ToLower)
                .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Set_Watchdog_Timer_Control_ip)

            End If
            ''''''''''''''''''''''''''''''''''''''''''''


            ' Command: "U"
            Dim cmd_Set_SafeMode_Action As ArduinoLibrary.Arduino.Commands = ArduinoLibrary.Arduino.Commands.addEmergency
            ' Each emergency entry below overwrites these shared locals, so a value from one
            ' sensor block never leaks into a later one. Every assigned field is reset in each
            ' block.
            Dim cmd_Text_local As String = ""
            Dim Pin_Type As Integer = 0
            Dim input_pin_type As String = "NONE"
            Dim pin_input_analog As ArduinoLibrary.Arduino.pins_Input_Analog = 0
            Dim pin_input_digital As ArduinoLibrary.Arduino.pins_Input_Digital = 0
            Dim trigger_action_debounce_time As Integer = 0
            Dim trigger_action_threshold_low_or_high As Integer = 0
            ' Declared as String, so the Integer 0 assigned in the digital blocks reaches
            ' Command_ToString as the text "0".
            Dim trigger_action_departure As String = "0"


            'reset cmd_Set_SafeMode_Action (v13.0)
            'Command: "U";  Action with Cloud/Rain/Power Sensors & 1 Analog Input
            'Command Text Structure: cmd_Set_SafeMode_Action,1, pin type, pin number, ms_period, threshold_low_or_high, Departure; 
            '1 = Digital/Analog     0 = A0-A5 /2-12      ms_period      0=equal or lower than threshold_low_or_high, 1=high      Departure: 

            cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.clearEmergencys)
            ' Clearing is sent before any addEmergency command. The entries added below are
            ' therefore the only ones built up in this call, whatever the card held before.
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)


            cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(
                           ArduinoLibrary.Arduino.Commands.setEmergencyShutterTimeout,
                           My.Settings.Def_Shutter_1_MaxOpeningTime)
            ' The stored maximum opening time is passed unchanged, with no unit conversion, unlike
            ' the periods below that are multiplied by 1000.
            .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)


            '/////
            If Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Checked Then

                Pin_Type = 1
                input_pin_type = "DIGITAL"
                pin_input_digital = ArduinoLibrary.Arduino.pins_Input_Digital.Cloud
                ' The stored period is in seconds and the card gets milliseconds. A 30 s period
                ' sends 30000.
                trigger_action_debounce_time = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period * 1000
                trigger_action_threshold_low_or_high = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax
                ' Each digital and cloud entry is sent with a departure of "0". Only the battery
                ' entry computes a nonzero departure.
                trigger_action_departure = 0 '(Cloud=Closed(High)=ON)
                cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(cmd_Set_SafeMode_Action,
                                                                 input_pin_type, pin_input_digital, trigger_action_debounce_time,
                                                                 trigger_action_threshold_low_or_high, trigger_action_departure)
                ' Sent as soon as it is built. Unchecked sensors send nothing, so the card ends up
                ' with between zero and five emergency entries.
                .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)

            End If

            If Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Checked Then

                Pin_Type = 1
                input_pin_type = "DIGITAL"
                ' Same layout as the cloud entry. Only the digital pin, the period and the
                ' threshold settings differ.
                pin_input_digital = ArduinoLibrary.Arduino.pins_Input_Digital.Rain
                trigger_action_debounce_time = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period * 1000
                trigger_action_threshold_low_or_high = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax
                trigger_action_departure = 0 '(Rain, high = Closed = ON)
                cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(cmd_Set_SafeMode_Action,
                                                                 input_pin_type, pin_input_digital, trigger_action_debounce_time,
                                                                 trigger_action_threshold_low_or_high, trigger_action_departure)
                .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)

            End If

            If Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Checked Then

                Pin_Type = 1
                ' Unlike the other digital entries, this one uses the "CLOUD" type with the none
                ' pin, so no digital input is named.
                input_pin_type = "CLOUD"
                pin_input_digital = ArduinoLibrary.Arduino.pins_Input_Digital.none
                trigger_action_debounce_time = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period * 1000
                trigger_action_threshold_low_or_high = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax
                trigger_action_departure = 0 '(Too much cloud, high = Closed = ON)
                cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(cmd_Set_SafeMode_Action,
                                                                 input_pin_type, pin_input_digital, trigger_action_debounce_time,
                                                                 trigger_action_threshold_low_or_high, trigger_action_departure)
                .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)

            End If

            If Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Checked Then
                Pin_Type = 1
                input_pin_type = "DIGITAL"
                ' Uses the Detect230 digital input. Its period is converted from seconds to
                ' milliseconds like the others.
                pin_input_digital = ArduinoLibrary.Arduino.pins_Input_Digital.Detect230
                trigger_action_debounce_time = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period * 1000
                trigger_action_threshold_low_or_high = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax
                trigger_action_departure = 0 '(No Power at The Home Site  = high = OFF)
                cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(cmd_Set_SafeMode_Action,
                                                                 input_pin_type, pin_input_digital, trigger_action_debounce_time,
                                                                 trigger_action_threshold_low_or_high, trigger_action_departure)
                .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)

            End If

            If Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Checked Then

                Pin_Type = 1
                input_pin_type = "ANALOG"
                ' The only analog entry. It passes pin_input_analog, while the other entries pass
                ' pin_input_digital.
                pin_input_analog = ArduinoLibrary.Arduino.pins_Input_Analog.inpA_Voltage_0_64
                trigger_action_debounce_time = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period * 1000
                trigger_action_threshold_low_or_high = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax
                Dim conv_factor As Double = 237.7952756 '=255/1.072 ; max out of the 10 bit analog input (Arduino Board) / max input voltage ; (Vcc-Chassis = 12V-2V-2V)*18K/(82K+18K) = 1,072 Volts
                ' Departure is the shutter voltage divided by conv_factor and negated, kept to
                ' four decimals: 12 V gives -12 / 237.7952756 = -0.0505. The invariant culture
                ' keeps a point as the decimal separator sent to the card.
                trigger_action_departure = ((-1 * My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup")) / conv_factor).ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture) 'Volts Battery (Under Voltaguze) - Lock-On
                ' The voltage text is parsed a second time. A parsed value of exactly 0 skips the
                ' command even when the checkbox is ticked, so no battery entry reaches the card.
                If My_CDbl(Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text, "TempDecimal", "TempGroup") <> 0.0 Then
                    cmd_Text_local = ArduinoLibrary.Arduino.Command_ToString(cmd_Set_SafeMode_Action,
                                                                     input_pin_type, pin_input_analog, trigger_action_debounce_time,
                                                                     trigger_action_threshold_low_or_high, trigger_action_departure)

                    .execute(.arduinodevice, ArduinoLibrary.Arduino.Boards.master, cmd_Text_local)

                End If

            End If

            ''''''/////

            .DisConnect(.arduinodevice, .last_command_Error_Status)
            ' Runs only after DisConnect has released this method's own connection, so the main
            ' form's reconnect does not meet a connection still held here.
            If MiveViaMainForm IsNot Nothing Then Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top) 'Run the application if "False"

        End With
    End Sub


    Private Sub Send_Settings_To_Card_Simulator()
    End Sub

    'Save the In Memory Settings to the Disk and the Card
    Public Sub SaveSettings()
        ' Writes the control values into My.Settings, saves them to disk, then signals the
        ' thermometer object and writes the registry profile. The type of the existing setting
        ' with the same name as the control decides how a text is converted.
        Dim val As String = ""

        ' Only GroupBox children of each tab are visited. A control placed directly on a tab page,
        ' or nested one level deeper, is neither saved nor loaded.
        For Each v As Control In ConfigTabs.Controls 'Every Settings Tab "v" [Shutter 1, etc]
            For Each e As Control In v.Controls 'Every Group-Box "e" for one Tab "v" (Shutter 1: Open; Close, etc.)
                If TypeOf (e) Is GroupBox Then
                    For Each c As Control In e.Controls 'Every Control/Widget ("c")  [TextBox, Checkbox, etc.] in every Group-Box "e" in one Tab "v" 

                        ' The Try wraps one control at a time. A control with no matching setting,
                        ' or a text that will not convert, shows one "Error for" message naming
                        ' it, and the loop moves on to the next control.
                        Try
                            Dim R As Boolean = TypeOf (c) Is TextBox
                            Dim Rm As Boolean = TypeOf (c) Is MaskedTextBox
                            Dim Rc As Boolean = TypeOf (c) Is ComboBox
                            Dim Rb As Boolean = TypeOf (c) Is CheckBox
                            Dim Rp As Boolean = TypeOf (c) Is PWM
                            val = c.Name
                            If R Or Rc Or Rm Then
                                Dim newValue As Object = Nothing

                                Select Case My.Settings.Item(val).GetType.FullName
                                    Case "System.String"
                                        newValue = c.Text
                                    Case "System.Integer"
                                        ' Numeric texts are parsed to Double by My_CDbl first and
                                        ' then narrowed. A Double converts to an integer type by
                                        ' rounding half to even, so "2.5" stores 2 and "3.7"
                                        ' stores 4.
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Integer)
                                    Case "System.Int32"
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Int32)
                                    Case "System.Int64"
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Int64)
                                    Case "System.Long"
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Long)
                                    Case "System.Double"
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Double)
                                    Case "System.Date"
                                        newValue = CType(c.Text, Date)
                                    Case "System.Boolean"
                                        ' A Double converted to Boolean is True for any nonzero
                                        ' number. "0" stores False, and "1" or "-3" store True.
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Boolean)
                                    Case "System.Byte"
                                        newValue = CType(My_CDbl(c.Text, "TempDecimal", "TempGroup"), Byte)
                                    Case Else
                                        My_Msg_Box("Save Settings - Unhandled settings type", MsgBoxStyle.Information, "")
                                End Select

                                My.Settings.Item(val) = newValue
                                ' Any setting whose name contains "Password", in any letter case,
                                ' is logged as "***" instead of its value.
                                log.Debug_On_Console(" i:  name: " & val & " | Value: " & If(val.IndexOf("Password", StringComparison.OrdinalIgnoreCase) >= 0, "***", newValue))
                            End If
                            If Rb Then
                                Dim cA As CheckBox = CType(c, CheckBox)
                                ' Checkboxes are stored directly as Boolean, without going through
                                ' My_CDbl.
                                My.Settings.Item(val) = cA.Checked
                            End If
                            If Rp Then
                                Dim cA As PWM = CType(c, PWM)
                                ' PWM controls store their PWM_Value, not their Text.
                                My.Settings.Item(val) = cA.PWM_Value
                            End If


                        Catch ex As Exception
                            My_Msg_Box("Error for " & val, MsgBoxStyle.Information, "Save Settings Error")
                        End Try

                    Next
                End If
            Next
        Next

        ' Called once, after every control has been written, so a failure on one control does not
        ' stop the others from being saved.
        My.Settings.Save() 'Save the setting on disk on the local PC

        th.Command = Class_Thermometers.st_Command.save_settings
        ' The registry profile is written after My.Settings has been saved to disk, so it is
        ' written from the values just stored.
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

    End Sub

    ''' <summary>
    ''' Writes every supported control as a line of the form Name = "value". The lines are sorted
    ''' and written under an [SC] section that follows a [header] section. Settings_Load_From_File
    ''' reads the [SC] section back by the same control names.
    ''' </summary>
    Public Sub Settings_Save_To_File(ByVal FileName As String)
        Dim list_buffer As New List(Of String)
        Dim listOutputFile As String = ""
        Dim value As String = ""

        For Each v As Control In ConfigTabs.Controls 'Every Settings Tab "v" [Shutter 1, etc]
            For Each e As Control In v.Controls 'Every Group-Box "e" for one Tab "v" (Shutter 1: Open; Close, etc.)
                If TypeOf (e) Is GroupBox Then
                    For Each c As Control In e.Controls 'Every Control/Widget ("c")  [TextBox, Checkbox, etc.] in every Group-Box "e" in one Tab "v" 


                        Dim R As Boolean = TypeOf (c) Is TextBox
                        Dim Rm As Boolean = TypeOf (c) Is MaskedTextBox
                        Dim Rc As Boolean = TypeOf (c) Is ComboBox
                        Dim Rb As Boolean = TypeOf (c) Is CheckBox
                        Dim Rp As Boolean = TypeOf (c) Is PWM
                        Dim name As String = c.Name
                        Dim value_ctrl As String = ""


                        If R Or Rc Or Rm Then
                            value_ctrl = c.Text
                        End If

                        If Rb Then
                            Dim cA As CheckBox = CType(c, CheckBox)
                            ' Assigning the Boolean to a String gives "True" or "False". These are
                            ' the exact texts that Settings_Load_From_File tests for.
                            value_ctrl = cA.Checked
                        End If

                        If Rp Then
                            Dim cA As PWM = CType(c, PWM)
                            value_ctrl = cA.PWM_Value
                        End If

                        If R Or Rc Or Rm Or Rb Or Rp Then
                            ' The value is wrapped in double quotes and the line ends with
                            ' vbNewLine. Quotes inside the value are written as they are.
                            value = name & " = """ & value_ctrl & """" & vbNewLine
                            list_buffer.Add(value)
                        End If

                    Next

                End If

            Next

        Next

        ' Sort the list
        list_buffer.Sort()


        ' Write the 'header' part or the file
        My.Computer.FileSystem.WriteAllText(FileName, "[header]" & vbNewLine, False)
        ' The first write, with append False, creates or truncates the file. This write and every
        ' later one append to it.
        My.Computer.FileSystem.WriteAllText(FileName, "programm_name = """ & "MiveVia Driver" & """" & vbNewLine, True)
        ' The version text comes from getVersionNumber at the time of writing.
        My.Computer.FileSystem.WriteAllText(FileName, "programm_version = """ & getVersionNumber() & """" & vbNewLine, True)
        My.Computer.FileSystem.WriteAllText(FileName, "file_name = """ & FileName & """" & vbNewLine, True)
        My.Computer.FileSystem.WriteAllText(FileName, "file_format_version = """ & "ver. 1.0" & """" & vbNewLine & vbNewLine, True)

        'write settings file
        My.Computer.FileSystem.WriteAllText(FileName, "[SC]" & vbNewLine, True)
        ' Every buffered line already carries its own vbNewLine, so lines are appended without
        ' adding a separator.
        For Each listOutputFile In list_buffer
            My.Computer.FileSystem.WriteAllText(FileName, listOutputFile, True)
        Next



    End Sub


    ''' <summary>
    ''' Fills the controls from the [SC] section of the file, looking each one up by its Name. Only
    ''' the controls change. My.Settings, the disk and the card are untouched until SaveSettings or
    ''' the card send is called.
    ''' </summary>
    Public Sub Settings_Load_From_File(ByVal FileName As String)
        ' Read settings from config file
        Dim list_buffer As New List(Of String)
        Dim listOutputFile As String = ""
        Dim value As String = ""

        For Each v As Control In ConfigTabs.Controls 'Every Settings Tab "v" [Shutter 1, etc]
            For Each e As Control In v.Controls 'Every Group-Box "e" for one Tab "v" (Shutter 1: Open; Close, etc.)
                If TypeOf (e) Is GroupBox Then
                    For Each c As Control In e.Controls 'Every Control/Widget ("c")  [TextBox, Checkbox, etc.] in every Group-Box "e" in one Tab "v" 

                        Dim R As Boolean = TypeOf (c) Is TextBox
                        Dim Rm As Boolean = TypeOf (c) Is MaskedTextBox
                        Dim Rc As Boolean = TypeOf (c) Is ComboBox
                        Dim Rb As Boolean = TypeOf (c) Is CheckBox
                        Dim Rp As Boolean = TypeOf (c) Is PWM
                        Dim name As String = c.Name
                        Dim value_ctrl As String = ""

                        If R Or Rc Or Rm Or Rb Or Rp Then
                            ' ReadINI is asked for the control's own Name as the key, so only
                            ' entries written under matching control names are picked up.
                            value_ctrl = m_Weather.ReadINI("SC", name, FileName)
                            ' A result of "None" leaves the control as it was. Any other text is
                            ' applied, including an empty one.
                            If value_ctrl <> "None" Then
                                If R Or Rc Or Rm Then
                                    c.Text = value_ctrl
                                End If
                                If Rb Then
                                    Dim cA As CheckBox = CType(c, CheckBox)
                                    ' Only the exact text "True" ticks the box. "true", "1" or any
                                    ' other text clears it.
                                    cA.Checked = (value_ctrl = "True")
                                End If
                                If Rp Then
                                    Dim cA As PWM = CType(c, PWM)
                                    ' CInt accepts numeric text such as "128", or "127.6", which
                                    ' rounds to 128. There is no Try here, so a non-numeric text
                                    ' throws and the controls after it in the walk stay unchanged.
                                    cA.PWM_Value = CInt(value_ctrl)
                                End If
                            End If
                        End If

                    Next

                End If

            Next

        Next

    End Sub


    ''' <summary>
    ''' The reverse of SaveSettings: each supported control is filled from the My.Settings item with
    ''' its own Name. Afterwards the thermometer object is signalled and the DomeWay counter text is
    ''' recomputed.
    ''' </summary>
    Public Sub LoadSettings()
        For Each v As Control In ConfigTabs.Controls 'Every Settings Tab "v" [Shutter 1, etc]
            For Each e As Control In v.Controls 'Every Group-Box "e" for one Tab "v" (Shutter 1: Open; Close, etc.)
                If TypeOf (e) Is GroupBox Then
                    For Each c As Control In e.Controls 'Every Control/Widget ("c")  [TextBox, Checkbox, etc.] in every Group-Box "e" in one Tab "v" 
                        Dim R As Boolean = TypeOf (c) Is TextBox
                        Dim Rm As Boolean = TypeOf (c) Is MaskedTextBox
                        Dim Rc As Boolean = TypeOf (c) Is ComboBox
                        Dim Rb As Boolean = TypeOf (c) Is CheckBox
                        Dim Rp As Boolean = TypeOf (c) Is PWM
                        Dim val As String = c.Name
                        If R Or Rc Or Rm Then
                            ' The setting is assigned to Text by implicit conversion to String. A
                            ' control whose name has no matching setting throws, because this walk
                            ' has no Try.
                            c.Text = My.Settings.Item(val)
                            log.Debug_On_Console(" i:  name: " & val & " | Value: " & If(val.IndexOf("Password", StringComparison.OrdinalIgnoreCase) >= 0, "***", My.Settings.Item(val)))
                        End If
                        If Rb Then
                            Dim cA As CheckBox = CType(c, CheckBox)
                            ' The stored value is converted to Boolean before Checked is set.
                            cA.Checked = CType(My.Settings.Item(val), Boolean)
                        End If
                        If Rp Then
                            Dim cA As PWM = CType(c, PWM)
                            cA.PWM_Value = My.Settings.Item(val)
                        End If
                    Next
                End If
            Next
        Next

        ' The load command is given only when th exists, so LoadSettings can run before th is
        ' created.
        If th IsNot Nothing Then th.Command = Class_Thermometers.st_Command.load_Settings

        'Ortung
        DomeWay_Counter.Text = Math.Round(CDbl(DomeAzCounter_DomeWay) / CInt(Def_DomeAzCounterFor360.Text), 1)

        ' Cleared at the end of every load, after all the controls and DomeWay_Counter have been
        ' filled.
        zn_DefUpdated = False

    End Sub

End Class
