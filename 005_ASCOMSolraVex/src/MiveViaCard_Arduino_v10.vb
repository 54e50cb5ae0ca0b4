Option Explicit On
Option Strict Off
''MiveViaCard_Arduino_v10 is specific deifinitions for communication with card MiveViaCard_Arduino_v10 see card manual

Public Class MiveViaCard_Arduino_v10

    '---------------------------------------------------
    'standard variables should be implemented in every Card
    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v21
    ''' <summary>
    ''' Index 0 is an empty placeholder so that positions 1..13 line up with the role values used as
    ''' indexes. DefOutputName follows the same layout with 1..18.
    ''' </summary>
    Public DefInputName() As String = {"", _
                                    "AzCounter", _
                                    "RotateCCW", _
                                    "AtHome", _
                                    "Shutter 1 Open", _
                                    "Shutter 1 Close", _
                                    "PowerFailure", _
                                    "Observatory Safe", _
                                    "Cloud Sensor", _
                                    "Rain Sensor", _
                                    "Scope At Home", _
                                    "Free Input", _
                                    "Shutter 2 Open", _
                                    "Shutter 2 Close"}

    Public DefOutputName() As String = {"", _
                                    "Rotate CCW", _
                                    "Rotate CW", _
                                    "Shutter Open", _
                                    "Shutter Close", _
                                    "Telescope", _
                                    "CCD", _
                                    "Light", _
                                    "FAN", _
                                    "Relase 1", _
                                    "Relase 2", _
                                    "Relase 3", _
                                    "Relase 4", _
                                    "Shutter 2 Open", _
                                    "Shutter 2 Close", _
                                    "Shift", _
                                    "Scope Sync", _
                                    "Wind Sync", _
                                    "Weather Protect"}

    ''' <summary>
    ''' The bounds 13 and 18 make indexes 0..13 and 0..18; slot 0 is never used by the loops.
    ''' </summary>
    Private mInp(13) As CheckState  ' All Inputs
    Private mOut(18) As CheckState
    ''' <summary>
    ''' The assignment shares the array rather than copying it, so setting InputName also changes
    ''' DefInputName. The same holds for OutputName and DefOutputName.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName
    Private mInpRole(13) As CardIo.TInpRole ' Role of Input
    Private mOutRole(18) As CardIo.TOutRole ' Role of Output

    Private Card As New DCMlib_3_51.DCMClass_3_51
    Private CardCounts = 0
    Private CardList(63)() As Byte

    Private CardState As ULong = 0UL
    Private CardStateCurrent As ULong = 0UL
    Private CardStateOld As ULong = 0UL

    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction

    '---------------------------------------------------   
    'Dome Only functions and variables
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    '---------------------------------------------------   
    'Shutter Only functions and variables
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    '---------------------------------------------------   
    'Universal functions and variables
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    'Counters variables
    Private m_CounterAz As Long = 0
    Private mSavePosition As Boolean = True
    Private m_CardRotateCounter As Long = 0

    '---------------------------------------------------   
    'Input Only functions and variables
    Private m_PowerFailure = CheckState.Unchecked


    Private Sub GetOutputNamesFromDefSettings()
        OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02

        OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04

        OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08

        OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12

        OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14

        OutputName(CardIo.TOutRole.Shift) = "Shift"
        OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub

    Private Sub GetInputNamesFromDefSettings()
        InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03

        InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05

        InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07


    End Sub

    Private Sub GetOutRoleFromDefSettings()

        OutRole(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        OutRole(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW

        OutRole(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        OutRole(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close

        OutRole(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        OutRole(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        OutRole(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        OutRole(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off

        OutRole(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        OutRole(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        OutRole(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        OutRole(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4

        OutRole(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        OutRole(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close

        ' These four roles use fixed card channel numbers rather than settings. The four names
        ' above are also fixed.
        OutRole(CardIo.TOutRole.Shift) = 29
        OutRole(CardIo.TOutRole.ScopeSync) = 30
        OutRole(CardIo.TOutRole.WindSync) = 31
        OutRole(CardIo.TOutRole.WeatherProtect) = 32

    End Sub

    Private Sub GetInputRoleFromDefSettings()
        InpRole(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        InpRole(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        InpRole(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home

        InpRole(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        InpRole(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close

        InpRole(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        InpRole(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close

        InpRole(CardIo.TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home

        InpRole(CardIo.TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        InpRole(CardIo.TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor

        InpRole(CardIo.TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        InpRole(CardIo.TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure
        InpRole(CardIo.TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input
    End Sub


    ''' <summary>
    ''' Clears the cached inputs and outputs and loads roles and names from the settings before
    ''' trying to open the card. It returns 1 when the card opened and 0 otherwise.
    ''' </summary>
    Private Function CardInit()
        Dim i As Integer

        For i = 1 To 13
            Inp(i) = CheckState.Unchecked
        Next i

        For i = 1 To 18
            Out(i) = CheckState.Unchecked
        Next i

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()

        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' OpenDevice runs only on the first open. The error check below still runs, so a leftover
        ' non-zero ErrorNum keeps CardCounts at 0.
        If CardCounts = 0 Then
            Card.OpenDevice(mydome.CardError.ErrorNum)
        End If

        If (mydome.CardError.ErrorNum = 0) Then
            CardCounts = 1
        End If

        Return CardCounts

    End Function

    ''' <summary>
    ''' Opens the card if needed, then pushes the whole configuration from the settings to it:
    ''' counter limits, home position, shutter setup, auto-close order, thermostats, debounce times,
    ''' auto-close time, battery thresholds and home sensor polarity. It then stops all motion. It
    ''' returns the number of open cards, 0 or 1.
    ''' </summary>
    Public Function CardOpen()

        If CardCounts = 0 Then
            CardInit()
        End If

        If CardCounts > 0 Then

            ' Configuration is sent only if opening left no error. Each later call overwrites
            ' ErrorNum, so only the last call's result survives.
            If (mydome.CardError.ErrorNum = 0) Then
                Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, mydome.CardError.ErrorNum)  'Sets Maximum Counter value, after that Az Counter set to 0
                Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, mydome.CardError.ErrorNum)  'Sets Zero Position for Az Counter

                Card.SetImpPerTurn(My.Settings.Def_DomeAzCounterFor360, mydome.CardError.ErrorNum)  'Sets new value for 360 degree in impulses 
                Card.SetStopTime(My.Settings.Def_DomeStopPause, mydome.CardError.ErrorNum)     'Sets New Time Period between Rotation Commands for Stable Rotation Counters Values

                Dim HomePosit As UInteger
                ' Def_DomeHomePosition is in degrees and is turned into impulses counted back from
                ' a full turn. For example, with 1000 impulses per 360° and home at 90°: each
                ' impulse is 0.36°, 90 / 0.36 = 250, and 1000 - 250 = 750 is sent to the card.
                ' CUInt rounds the result, and it throws if the result falls outside UInteger, for
                ' instance when the home angle is above 360°.
                HomePosit = CUInt(My.Settings.Def_DomeAzCounterFor360 - My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))
                Card.SetHomeSensorPosition(HomePosit, mydome.CardError.ErrorNum) 'Sets New Home Position

                ' The setter ignores the assigned 0 and rebuilds the byte from the driver
                ' settings. The assignment is only a way to push the current settings to the card.
                Shutters_Config = 0    'Reset Card Shutter Configuration that it can be defined only with current driver settings 

                Shutters_Set_Auto_Close_Order() ' set order how shuter will close 

                Thermostats_Set_Settings_In_Card()    'set all Thermostate data from  driver settings to hardwarec card

                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)


                ' The auto-close time sent is five times the power-fail counter setting. For
                ' example, a setting of 12 sends 60.
                Dim AutoCloseTime As Integer = 5 * My.Settings.Def_GoToPowerFail_Counter_Max

                Card.SetAutoCloseTime(AutoCloseTime, mydome.CardError.ErrorNum)   'Set Time When Shutter Starts Automatic Closing Due to Power Failure

                Low_Battery_Treshold_Dome = My.Settings.Def_Low_Battery_Treshold_Dome
                Low_Battery_Treshold_Shutter = My.Settings.Def_Low_Battery_Treshold_Shutter

                ' Reading the property copies the card's enabled auto-close bits into the settings
                ' and returns them. It only turns flags on and never clears a flag the card
                ' has off.
                Dim Auto_Close_Events As Integer = Shutter_AutoClose_Events 'Here You Can Set What will How Shutter AutoClose Code

                ' The card receives 1 for an inverted home sensor and 0 for a normal one.
                If My.Settings.Def_Card_NegHomeSensor = True Then
                    Card.NegHomeSensorActiveState(1, mydome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(0, mydome.CardError.ErrorNum)
                End If

                ' Stop comes after all settings have been written, so the card starts idle under
                ' the new configuration.
                Card.Stop(mydome.CardError.ErrorNum)     'after connecting the Driver stops all activities

                'use only for debugging ---------------
                Card.LoggingPath = CStr(mydome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt"))
                Card.LoggingEnable = My.Settings.Def_Log_Enable

                '---------------------------------------

            End If

        Else
            CardCounts = 0
        End If

        ' Error 100 marks "no card" and is one of the errors CardCriticalErrors treats as
        ' critical.
        If CardCounts = 0 Then
            mydome.CardError.ErrorNum = 100
        End If

        Return CardCounts

    End Function

    Public Sub CardClose()

        'if power failure detected and automatic dome and shutter closing has occured,
        'do not send a close command because this will cause a USB error which will not let the driver continue to run

        If CardCounts > 0 And mydome.CardError.ErrorNum <> 20 Then
            Card.CloseDevice(mydome.CardError.ErrorNum)
            CardCounts = 0
        End If

    End Sub

    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get

            ' The lookup goes through InpRole(i), so the role assigned to slot i in settings
            ' decides which hardware input bit is reported. A role outside the listed cases leaves
            ' the result at its default, Unchecked.
            Select Case InpRole(i)
                Case CardIo.TInpRole.AzCounter
                    GetInput = Inp1
                Case CardIo.TInpRole.RotateCCW
                    GetInput = Inp2
                Case CardIo.TInpRole.AtHome
                    GetInput = Inp3
                Case CardIo.TInpRole.Shutter_1_Open
                    GetInput = Inp4
                Case CardIo.TInpRole.Shutter_1_Close
                    GetInput = Inp5
                Case CardIo.TInpRole.Shutter_2_Open
                    GetInput = Inp6
                Case CardIo.TInpRole.Shutter_2_Close
                    GetInput = Inp7
                Case CardIo.TInpRole.ScopeAthome
                    GetInput = Inp8
                Case CardIo.TInpRole.RainSensor
                    GetInput = Inp9
                Case CardIo.TInpRole.CloudSensor
                    GetInput = Inp10
                Case CardIo.TInpRole.ObservatorySafe
                    GetInput = Inp11
                Case CardIo.TInpRole.PowerFailure
                    GetInput = Inp12
                Case CardIo.TInpRole.FreeInput
                    GetInput = Inp13
            End Select
        End Get
    End Property

    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get

            ' Unlike GetInput, outputs are picked by the role value directly. The OutRole mapping
            ' is applied only when writing to the card.
            Select Case i
                Case CardIo.TOutRole.RotateCCW
                    GetOutput = Out1
                Case CardIo.TOutRole.RotateCW
                    GetOutput = Out2
                Case CardIo.TOutRole.Shutter_1_Open
                    GetOutput = Out3
                Case CardIo.TOutRole.Shutter_1_Close
                    GetOutput = Out4
                Case CardIo.TOutRole.TelescopeOnOff
                    GetOutput = Out5
                Case CardIo.TOutRole.CCDOnOff
                    GetOutput = Out6
                Case CardIo.TOutRole.LightOnOff
                    GetOutput = Out7
                Case CardIo.TOutRole.FanOnOff
                    GetOutput = Out8
                Case CardIo.TOutRole.Rel1
                    GetOutput = Out9
                Case CardIo.TOutRole.Rel2
                    GetOutput = Out10
                Case CardIo.TOutRole.Rel3
                    GetOutput = Out11
                Case CardIo.TOutRole.Rel4
                    GetOutput = Out12
                Case CardIo.TOutRole.Shutter_2_Open
                    GetOutput = Out13
                Case CardIo.TOutRole.Shutter_2_Close
                    GetOutput = Out14
                Case CardIo.TOutRole.Shift
                    GetOutput = Out15
                Case CardIo.TOutRole.ScopeSync
                    GetOutput = Out16
                Case CardIo.TOutRole.WindSync
                    GetOutput = Out17
                Case CardIo.TOutRole.WeatherProtect
                    GetOutput = Out18
            End Select
        End Get

    End Property

    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        OutRoleToOutput = OutRole(i)
    End Function

    Private ReadOnly Property Inp1() As CheckState
        Get
            Inp1 = getBit(CardState, 12)
        End Get
    End Property

    Private ReadOnly Property Inp2() As CheckState 'MiveVia does not have CCW ROTATION SENSOR
        Get
            Inp2 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Inp3 = getBit(CardState, 13)
        End Get
    End Property

    Private ReadOnly Property Inp4() As CheckState
        Get
            Inp4 = getBit(CardState, 14)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Inp5 = getBit(CardState, 15)
        End Get
    End Property

    Private ReadOnly Property Inp6() As CheckState
        Get
            Inp6 = getBit(CardState, 26)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Inp7 = getBit(CardState, 27)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Inp8 = getBit(CardState, 17)
        End Get
    End Property


    Private ReadOnly Property Inp9() As CheckState
        Get
            Inp9 = getBit(CardState, 32)
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = getBit(CardState, 19)
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = getBit(CardState, 18)
        End Get
    End Property

    Private ReadOnly Property Inp12() As CheckState
        Get
            ' Inp12 does not come from CardState. It returns the value last stored by
            ' Input_PowerFailure, so it changes only after that property has been read.
            Inp12 = m_PowerFailure
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = getBit(CardState, 16)
        End Get
    End Property

    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = getBit(CardState, 0)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = getBit(CardState, 1)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = getBit(CardState, 2)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get

            Out4 = getBit(CardState, 3)
        End Get
    End Property

    Private ReadOnly Property Out5() As CheckState
        Get

            Out5 = getBit(CardState, 7)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get

            Out6 = getBit(CardState, 6)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get

            Out7 = getBit(CardState, 5)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get

            Out8 = getBit(CardState, 4)
        End Get
    End Property

    Private ReadOnly Property Out9() As CheckState
        Get

            Out9 = getBit(CardState, 20)
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = getBit(CardState, 21)
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = getBit(CardState, 22)
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = getBit(CardState, 23)
        End Get
    End Property

    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = getBit(CardState, 24)
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = getBit(CardState, 25)
        End Get
    End Property

    Private ReadOnly Property Out15() As CheckState
        Get
            Out15 = getBit(CardState, 28)
        End Get
    End Property

    Private ReadOnly Property Out16() As CheckState
        Get
            Out16 = getBit(CardState, 29)
        End Get
    End Property

    Private ReadOnly Property Out17() As CheckState
        Get
            Out17 = getBit(CardState, 30)
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Out18 = getBit(CardState, 31)
        End Get
    End Property

    Public ReadOnly Property CardName() As Object
        Get
            CardName = "MiveViaUSBCard v2.1"
        End Get
    End Property

    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                ' The port is asked from the card on every read, and this overwrites ErrorNum.
                Dim n As String = CardName & " at port: " & Card.GetPortCom(mydome.CardError.ErrorNum)
                FTDIDeviceName = n
            Else
                FTDIDeviceName = CardName & " not found"
            End If
        End Get
    End Property

    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState 'This is Property for inputs
        Get
            Inp = mInp(i)
        End Get
        Set(ByVal Value As CheckState)
            mInp(i) = Value
        End Set
    End Property

    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal Value As CheckState)
            mOut(i) = Value
        End Set
    End Property

    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        'This is Property for Input Name
        'if you need to show some other information like counters max or min values
        'you can use this procedure
        'text exported in this function will be shown automaticaly in "Sensors View"
        Get
            InputName = mInputName(i)
        End Get
        Set(ByVal Value As String)
            mInputName(i) = Value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        'This is Property for Output Name
        'if you need to show some other information like counters max or min values
        'you can use this procedure
        'text exported in this function will be shown automaticaly in "Sensors View"
        Get
            OutputName = mOutputName(i)
        End Get
        Set(ByVal Value As String)
            mOutputName(i) = Value
        End Set

    End Property

    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            InpRole = mInpRole(i)
        End Get
        Set(ByVal Value As CardIo.TInpRole)
            mInpRole(i) = Value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            OutRole = mOutRole(i)
        End Get
        Set(ByVal Value As CardIo.TOutRole)
            mOutRole(i) = Value
        End Set

    End Property

    ''' <summary>
    ''' This reloads roles and names from the settings without touching the card or the cached
    ''' states.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()

        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

    End Sub


    Public ReadOnly Property CardStateTxt() As String
        'this function return string wich is displayed in Setup Form on Card Info Panel
        Get
            If CardCounts = 0 Then
                CardStateTxt = "MiveViaUSB Card ver. 2.1 not found"
            Else
                CardStateTxt = "MiveViaUSB Card ver. 2.1 connected"
            End If

        End Get
    End Property

    Public Function CardCriticalErrors() As Boolean
        'in this function should be defined the errors which are critical for correct work if the event hapend
        'you can add more errors if  they  are  critical    
        CardCriticalErrors = False
        ' Errors 1, 2, 3 and 100 count as critical, and CardOpen sets 100 when no card was opened.
        ' Any of them makes CardExists report False.
        If (mydome.CardError.ErrorNum = 1 Or mydome.CardError.ErrorNum = 2 Or mydome.CardError.ErrorNum = 3 Or mydome.CardError.ErrorNum = 100) Then
            CardCriticalErrors = True
        End If
    End Function

    Public ReadOnly Property CardExists() As Boolean
        'this property set if card is detected comnected to computer
        'if true, the function which comunicate with card is visible enabled
        Get
            ' True requires both an opened card and no critical error in the shared error number.
            ' When no card is open, the property keeps its default of False.
            If CardCounts > 0 Then
                CardExists = True
                If (CardCriticalErrors()) Then
                    CardExists = False
                End If
            End If

            CardExists = CardExists
        End Get
    End Property


    ' variables used for definition in ascom compatible part 
    Public Property GetInputName(ByVal i As Byte) As String ' this property need if i2C card is used on code part which is compatible with ASCOM dome specification 

        Get
            GetInputName = InputName(i)
        End Get
        Set(ByVal Value As String)
            InputName(i) = Value
        End Set

    End Property


    Public Property GetOutputName(ByVal i As Byte) As String ' this property need if i2C card is used on code part which is compatible with ASCOM dome specification 

        Get
            GetOutputName = OutputName(i)
        End Get
        Set(ByVal Value As String)
            OutputName(i) = Value
        End Set

    End Property

    ''' <summary>
    ''' These values are the card's thermostat relay numbers, not the output roles. The pairs are
    ''' deliberately crossed, for example r_2 = 1 and r_1 = 2, so convert only through this enum.
    ''' </summary>
    Public Enum Relays_Number_For_Thermostate As Byte
        none = 0
        r_2 = 1
        r_1 = 2
        r_4 = 3
        r_3 = 4
        r_fan = 5
        r_scope = 6
        r_ccd = 7
        r_cw = 8
        r_ccw = 9
        r_light = 10
        r_open1 = 11
        r_open2 = 12
        r_close1 = 13
        r_close2 = 14
    End Enum

    ''' <summary>
    ''' Bits are numbered from the least significant bit of the 8 little-endian bytes. For example,
    ''' value 5 gives bits 0 and 2 as Checked. If the bounds test fails, the function returns the
    ''' default, Unchecked.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        ' Function will return bit value according to BitNumber

        Dim bArr As New BitArray(BitConverter.GetBytes(value))
        If bArr.Length >= BitNumber Then
            If bArr(BitNumber) = True Then
                getBit = CheckState.Checked
            Else
                getBit = CheckState.Unchecked
            End If
        End If
    End Function

#Region "General"
    ' Some Variables Used For Dome and Shutter

    Public Property CardState_Old() As ULong
        Get
            CardState_Old = CardStateOld
        End Get
        Set(ByVal Value As ULong)
            CardStateOld = Value
        End Set
    End Property

    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' When no usable card exists, this returns 0 and leaves Out() and Inp() at their
            ' earlier values.
            CardState = 0UL

            If CardExists Then
                CardState = Card.GetAllDigitalExt(mydome.CardError.ErrorNum)

                ' On a read error the previous state stored in CardState_Old is reused, followed
                ' by a 100 pause, so the caches do not drop to all-off for one poll.
                If mydome.CardError.ErrorNum <> 0 Then
                    CardState = CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If

                ' Out() and Inp() are refreshed only here. Every getter that reads them
                ' (DomeState, the shutter states, the relay properties, setStateOutDigitalChannel)
                ' sees the state as of the last read of this property.
                For i As Integer = 1 To 18
                    Out(i) = GetOutput(i)
                Next i

                For i As Integer = 1 To 13
                    Inp(i) = GetInput(i)
                Next i
            End If

            CardState_Current = CardState
        End Get
    End Property
#End Region

#Region "Dome"
    '-------------------------------------------------------------------------
    'Variables and Function specificly defined for Dome operations
    '-------------------------------------------------------------------------

    'Variables and Function should be defined for dome commands
    Property DomeCommand() As CardIo.TDomeState
        ' dome commnad is defined in top level command procedure to hardware control code what should be done with dome
        'external dome software will handle key words which are recognised in ascom driver 
        'in this way the confirmation for sucessfull proccessing incomed command will be send the right way 
        'in other way remains state that command is in proccessing 
        Get
            DomeCommand = Dome_Command
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command = Value
        End Set
    End Property

    Property DomeCommandOld() As CardIo.TDomeState
        ' dome commnad is defined in top level command procedure to hardware control code what should be done with dome
        'external dome software will handle key words which are recognised in ascom driver 
        'in this way the confirmation for sucessfull proccessing incomed command will be send the right way 
        'in other way remains state that command is in proccessing 
        Get
            DomeCommandOld = Dome_Command_Old
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command_Old = Value
        End Set
    End Property

    'dome motor states: hardware should check are digital outputs for sure is clocwise rotate motor on or ccw rotate motor on
    ReadOnly Property DomeState() As CardIo.TDomeState
        ' hardware control code should define how function will compile hardware signal which indicate different rotation states
        'if more hardware signal indicate the same state, then priority should be used for the right information about the state
        Get
            ' The checks run in order and each later match overwrites the earlier one. A rotate-to
            ' command is replaced by the actual relay state, a stop reading wins over rotation,
            ' and error 112 (card on standby) wins over everything.
            Dome_State = CardIo.TDomeState.DomeUnknown

            'Check for soft stop and all other states first: three are shown on home panel and three are not 
            '-----------------------------------------
            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                Dome_State = CardIo.TDomeState.DomeRotateTo
            End If
            If Me.DomeRotateCCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If
            If (Me.DomeRotateCW = CheckState.Checked) Then
                Dome_State = CardIo.TDomeState.DomeRotateCW
            End If
            If (Me.DomeStop = CheckState.Checked) Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If

            If mydome.CardError.ErrorNum = 112 Then  ' card st standby
                Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If

            DomeState = Dome_State
        End Get
    End Property

    'dome motor statest displayied on driver info and debuging
    ReadOnly Property DomeStateTxt() As String
        Get
            ' This reads Dome_State as stored by the last DomeState read, so read DomeState first
            ' to get current text.
            DomeStateTxt = ""
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    DomeStateTxt = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    DomeStateTxt = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    DomeStateTxt = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    DomeStateTxt = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy  ' card is on stanby mode
                    DomeStateTxt = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    DomeStateTxt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"
            End Select
        End Get
    End Property

    Public Sub FindHome()
        Card.FindHome(mydome.CardError.ErrorNum)
    End Sub

    ' set counterclockwise bits or rotates motor
    'in case of bipolar motor, should be impleimeted protector that this two bits could not be on in the same time
    Property DomeRotateCCW() As CheckState '
        Get
            DomeRotateCCW = CheckState.Unchecked
            ' Rotation reads as CCW only when CCW is on and CW is off. With both relays on, the
            ' dome reads as neither CCW, CW nor stopped.
            If Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeRotateCCW = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, Value)

        End Set
    End Property

    Property DomeRotateCW() As CheckState ' sets or clears output for clockwise rotation of Bipolar Motor
        Get
            DomeRotateCW = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                DomeRotateCW = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, Value)

        End Set
    End Property

    Property DomeStop() As CheckState
        'set dome motor off state
        ' returns all bits and speed off-position,
        ' Sets all bits zero==>Stop, not handled speed bits,
        ' disables timers for motor movement and stops movement
        Get
            DomeStop = CheckState.Unchecked
            ' Stop is reported only when both rotation relays are off.
            If (Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked) Then
                DomeStop = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)

            ' The value is ignored; any assignment sends Stop to the card.
            Card.Stop(mydome.CardError.ErrorNum)

        End Set
    End Property

    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        ' function provides dome movement depending on parameters and selected dome type
        ' starts the rotate function on card and sets clockwise rotation bit  if bipolar, else rotate bit
        ' or set only rotate bit ,dome timer is always set
        If DeltaAzCounter > 65535 Then
            DeltaAzCounter = 65535
        End If

        If DeltaAzCounter < 0 Then
            DeltaAzCounter = 0
        End If

        ' The value is assigned back to the Long parameter, so it stays a Long holding 0..65535
        ' when it is passed to the card.
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' Any direction other than CW or CCW sends nothing to the card and leaves ErrorNum as it
        ' was.
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(DeltaAzCounter, mydome.CardError.ErrorNum)

            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(DeltaAzCounter, mydome.CardError.ErrorNum)
        End Select

    End Sub

#End Region

#Region "Shutter"

    '---------------------------------------
    'Variables and Function specificly defined for Shutter operations
    '---------------------------------------
    ''shutter commnad is defined in top level command 
    Property Shutter_1_Command() As CardIo.TShutterState
        ' shutter commnad is defined in top level command procedure to hardware control code what should be done with dome 
        'shutter command is defined in levels abowe
        'in this way the confirmation for sucessfull proccessing incomed command will be send the right way 
        'in other way remains state that command is in proccessing 
        Get
            Shutter_1_Command = m_Shutter_1_Command
        End Get

        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command = Value
        End Set

    End Property

    Property Shutter_1_CommandOld() As CardIo.TShutterState
        'command to shutter done before actual command already activated
        Get
            Shutter_1_CommandOld = m_Shutter_1_Command_Old
        End Get

        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = Value
        End Set

    End Property

    'Variables and Function should be defined for shutter state 1
    ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        ' hardware control code should define how function will compile hardware signal which indicate different shutters state
        'shutter state depends of the hardware sensors which indicate shutter  open, closed and stop position      
        'if the shutter is not in open or close position or stop then function will return information about shutter action
        Get
            ' Later checks override earlier ones: a running relay (opening or closing) wins over
            ' the end sensors, and opening wins over closing. Unknown remains only if no relay
            ' pattern and no sensor matches.
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown


            'stop sensor         
            If Shutter_1_Stop Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If
            'open sensor
            If Me.Inp(CardIo.TInpRole.Shutter_1_Open) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If
            'close sensor
            If Me.Inp(CardIo.TInpRole.Shutter_1_Close) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If

            'close relay state
            If Shutter_1_Close Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            'open relay state
            If Shutter_1_Open Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If

            Shutter_1_State = m_Shutter_1_State
        End Get

    End Property

    'shutter motor statest displayied on driver info and debuging
    ReadOnly Property Shutter_1_StateTxt() As String
        Get
            ' The text comes from the state stored by the last Shutter_1_State read, not from a
            ' fresh evaluation.
            Shutter_1_StateTxt = "Shutter Error"
            Select Case m_Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_1_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_1_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_1_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_1_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_1_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_1_StateTxt = "Shutter Error"
            End Select


            Shutter_1_StateTxt = Shutter_1_StateTxt
        End Get
    End Property

    Property Shutter_1_Open() As CheckState
        'return state of output responsible for open command
        'returns 1 if relay is on
        'returns 0 if relay is off
        Get
            Shutter_1_Open = CheckState.Unchecked
            ' Open reads as Checked only while the close relay is off, so both relays on reads as
            ' neither opening nor closing.
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Open = CheckState.Checked
            End If
        End Get

        'set shutter open state
        'set or clear shutter open output bit
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, Value)

        End Set
    End Property

    Property Shutter_1_Close() As CheckState
        'return state of output responsible for close command
        'returns 1 if relay is on
        'returns 0 if relay is off
        Get
            Shutter_1_Close = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Close = CheckState.Checked
            End If
        End Get

        'set shutter close state
        'set or clear shutter close output bit
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, Value)

        End Set
    End Property


    Property Shutter_1_Stop() As CheckState
        'set shutter 1 stop state
        'clear shutter open and close output bits and stop the card
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)


            ' The value is ignored. Both shutter 1 relays are cleared, close first, and then Stop
            ' is sent to the whole card.
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)


            Card.Stop(mydome.CardError.ErrorNum)


        End Set

    End Property

    'Variables and Function should be defined for shutter state 2
    Property Shutter_2_Command() As CardIo.TShutterState
        ' shutter commnad is defined in top level command procedure to hardware control code what should be done with dome 
        'shutter command is defined in levels abowe
        'in this way the confirmation for sucessfull proccessing incomed command will be send the right way 
        'in other way remains state that command is in proccessing 
        Get
            Shutter_2_Command = m_Shutter_2_Command
        End Get

        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command = Value
        End Set

    End Property


    Property Shutter_2_CommandOld() As CardIo.TShutterState
        'command to shutter done before actual command already activated
        Get
            Shutter_2_CommandOld = m_Shutter_2_Command_Old
        End Get

        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = Value
        End Set

    End Property


    ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        ' hardware control code should define how function will compile hardware signal which indicate different shutters state
        'shutter state depends of the hardware sensors which indicate shutter  open, closed and stop position      
        'if the shutter is not in open or close position or stop then function will return information about shutter action
        Get
            ' Uses the same priority as Shutter_1_State: stop, then the sensors, then the closing
            ' relay, then the opening relay.
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown


            'stop sensor         
            If Shutter_2_Stop Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If
            'open sensor
            If Me.Inp(CardIo.TInpRole.Shutter_2_Open) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If
            'close sensor
            If Me.Inp(CardIo.TInpRole.Shutter_2_Close) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If

            'close relay state
            If Shutter_2_Close Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            'open relay state
            If Shutter_2_Open Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If

            Shutter_2_State = m_Shutter_2_State
        End Get

    End Property

    'shutter motor statest displayied on driver info and debuging
    ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
            End Select


            Shutter_2_StateTxt = Shutter_2_StateTxt
        End Get
    End Property


    Property Shutter_2_Open() As CheckState
        'return state of output responsible for open command
        'returns 1 if relay is on
        'returns 0 if relay is off
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If
        End Get

        'set shutter open state
        'set or clear shutter open output bit
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, Value)

        End Set
    End Property

    Property Shutter_2_Close() As CheckState
        'return state of output responsible for close command
        'returns 1 if relay is on
        'returns 0 if relay is off
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then
                Shutter_2_Close = CheckState.Checked
            End If
        End Get

        'set shutter close state
        'set or clear shutter close output bit
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, Value)

        End Set
    End Property

    Property Shutter_2_Stop() As CheckState
        'set shutter 2 stop state
        'clear shutter open and close output bits

        Get
            Shutter_2_Stop = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)

            ' The value is ignored. Only the two shutter 2 relays are cleared, and unlike
            ' Shutter_1_Stop, Card.Stop is not called.
            Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)


        End Set
    End Property
#End Region


    'Variables and Function specific for Relays 1 - 8 and for all relays

    Public Property TelescopeOnOff() As CheckState 'This is Property for Telescope Power Relay
        ' returns the state of the telescope power relay
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                TelescopeOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set telescope on or off

            Me.setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, Value)

        End Set
    End Property

    Public Property CCDOnOff() As CheckState 'This is Property for CCD Power Relay
        ' returns the state of the ccd power relay
        Get
            CCDOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then
                CCDOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set Device on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, Value)

        End Set
    End Property

    Public Property LightOnOff() As CheckState 'This is Property for Light Power Relay
        ' returns the state of the light power relay
        Get
            LightOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then
                LightOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set Light on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, Value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState 'This is Property for Fan Power Relay
        ' returns the state of the Fan power relay
        Get
            FanOnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then
                FanOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set Fan on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, Value)

        End Set
    End Property

    Public Property REL1_OnOff() As CheckState 'This is Property for Free Power Relay 1
        ' returns the state of the free power relay
        Get
            REL1_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then
                REL1_OnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set relay on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel1, Value)

        End Set
    End Property

    Public Property REL2_OnOff() As CheckState 'This is Property for Free Power Relay 2
        ' returns the state of the free power relay
        Get
            REL2_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then
                REL2_OnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set relay on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel2, Value)

        End Set
    End Property

    Public Property REL3_OnOff() As CheckState 'This is Property for Free Power Relay 3
        ' returns the state of the free power relay
        Get
            REL3_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then
                REL3_OnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set relay on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel3, Value)

        End Set
    End Property

    Public Property REL4_OnOff() As CheckState 'This is Property for Free Power Relay 4
        ' returns the state of the free power relay
        Get
            REL4_OnOff = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then
                REL4_OnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set relay on or off
            Me.setStateOutDigitalChannel(CardIo.TOutRole.Rel4, Value)

        End Set
    End Property

    Public Property Shift() As CheckState 'This is Property for Shift
        ' returns the state of the Shift State
        Get
            Shift = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shift) = CheckState.Checked Then
                Shift = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set Shift on or off

            Me.setStateOutDigitalChannel(CardIo.TOutRole.Shift, Value)

        End Set

    End Property

    Public Property ScopeSync() As CheckState 'This is Property for Scope Sync
        ' returns the state of the scope sync State
        Get
            ScopeSync = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then
                ScopeSync = CheckState.Checked
            End If
        End Get
        Set(ByVal Value As CheckState)
            'set ScopeSync on or off

            Me.setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, Value)

        End Set
    End Property

    Public Property WindSync() As CheckState 'This is Property for Wind Sync
        'return state
        Get
            WindSync = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then
                WindSync = CheckState.Checked
            End If
        End Get

        'set
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.WindSync, Value)

        End Set
    End Property

    Public Property WeatherProtect() As CheckState 'This is Property Weather Protect
        'return state
        Get
            WeatherProtect = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then
                WeatherProtect = CheckState.Checked
            End If
        End Get

        'set
        Set(ByVal Value As CheckState)

            Me.setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, Value)
        End Set
    End Property

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTimeExt(DebounceTime, mydome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(DebounceTime, mydome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(mydome.CardError.ErrorNum)
    End Sub


    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)

        ' The channel passes through OutRole, so the card receives the channel number configured
        ' for that role, not the role's own enum value.
        Card.SetDigitalChannel(OutRoleToOutput(Channel), mydome.CardError.ErrorNum)
    End Sub


    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(OutRoleToOutput(Channel), mydome.CardError.ErrorNum)

    End Sub

    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        ' The comparison uses the cached Out() value, which is refreshed only when
        ' CardState_Current is read. A request that matches the cache sends nothing, even if the
        ' relay has changed since the last refresh. A state other than Checked or Unchecked is
        ' ignored.
        If (Me.Out(Channel) <> state) Then
            Select Case state
                Case CheckState.Unchecked
                    Me.CardClearDigitalChannel(Channel)

                Case CheckState.Checked
                    Me.CardSetDigitalChannel(Channel)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Resets the card's az counter; the cached m_CounterAz keeps its value until the next
    ''' CardReadCounter.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(mydome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property CounterAz() As Long
        ' Returns the last Az counter value read from the card

        Get
            CounterAz = m_CounterAz
        End Get

    End Property

    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        'function read counter value from card 
        'in this function is defined how will counter work
        'counter value is checked for read error and for back to zero error
        'if reading from card generated error, the last success read counter value will be returned (to avoid jump of counter value on display and accompanied variables)

        CardReadCounter = Card.GetCounter(mydome.CardError.ErrorNum)


        ' After a read error, the last good value is returned and the loop is paused 100, so the
        ' displayed position does not jump.
        If mydome.CardError.ErrorNum <> 0 Then
            CardReadCounter = m_CounterAz
            Dome_TopLevel_Command.Pause_Soft(100)
        End If

        ' A negative reading from the card is folded into one turn by adding the impulses per
        ' 360°. For example, -10 with 1000 per turn becomes 990. Only one wrap is applied, so a
        ' reading below minus one full turn stays negative.
        If CardReadCounter < 0 Then
            CardReadCounter = (My.Settings.Def_DomeAzCounterFor360 + CardReadCounter)
        End If

        m_CounterAz = CardReadCounter

    End Function

    ''' <summary>
    ''' Stored only in the driver; reading or setting it sends nothing to the card.
    ''' </summary>
    Public Property OnOffAllState() As CheckState ' sets the state of the OnOff state of the other 6 relays
        Get
            OnOffAllState = Me.mOnOfAllState
        End Get

        'set
        Set(ByVal Value As CheckState)
            Me.mOnOfAllState = Value
        End Set
    End Property

    ReadOnly Property CardVersionFirmware() As String
        Get
            CardVersionFirmware = Card.GetVersionFirmware(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            CardVersionFirmwareRotary = Card.GetVersionFirmwareRotary(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property CardVersionDll() As String
        Get
            CardVersionDll = Card.DllVersion
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    Public Property Shutter_AutoClose_Events() As Integer 'This is Property for shutter auto close events
        'return state
        Get
            Dim AutoCloseEvents As Byte = Card.GetAutoCloseEvents(mydome.CardError.ErrorNum)
            Shutter_AutoClose_Events = AutoCloseEvents

            ' Bit 0 rain, 1 cloud, 2 no power, 3 low shutter battery, 4 PC link, 5 free input, 6
            ' low dome battery. These are the same weights the setter adds.
            If (getBit(AutoCloseEvents, 0)) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If

            If (getBit(AutoCloseEvents, 1)) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If

            If (getBit(AutoCloseEvents, 2)) = CheckState.Checked Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If

            If (getBit(AutoCloseEvents, 3)) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If

            If (getBit(AutoCloseEvents, 4)) = CheckState.Checked Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If

            If (getBit(AutoCloseEvents, 5)) = CheckState.Checked Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If

            If (getBit(AutoCloseEvents, 6)) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If
            ' last bit is always free for alarm status

        End Get

        'set
        Set(ByVal Value As Integer)

            ' The byte is built from the settings only; the assigned value is ignored. For
            ' example, rain plus no-power gives 1 + 4 = 5. Bit 7 (128) is never set here.
            Dim AutoCloseEvents As Integer = 0

            If My.Settings.Def_Use_Card_Rain_Sensor = True Then
                AutoCloseEvents = AutoCloseEvents + 1
            End If

            If My.Settings.Def_Use_Card_Cloud_Sensor = True Then
                AutoCloseEvents = AutoCloseEvents + 2
            End If

            If My.Settings.Def_Use_Card_NoPower_Sensor = True Then
                AutoCloseEvents = AutoCloseEvents + 4
            End If

            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True Then
                AutoCloseEvents = AutoCloseEvents + 8
            End If

            If My.Settings.Def_Use_Card_PCLink_Sensor = True Then
                AutoCloseEvents = AutoCloseEvents + 16
            End If

            If My.Settings.Def_Use_Card_FreeInput_Sensor = True Then
                AutoCloseEvents = AutoCloseEvents + 32
            End If

            If My.Settings.Def_Use_Low_Dome_Battery_Treshold = True Then
                AutoCloseEvents = AutoCloseEvents + 64
            End If

            'last is always free and can be used on card side

            Card.SetAutoCloseEvents(AutoCloseEvents, mydome.CardError.ErrorNum)

        End Set

    End Property

    ' Value handler for change if  save position function is enabledd/disabled
    Public Property SavePosition() As Boolean
        Get
            SavePosition = mSavePosition
        End Get
        Set(ByVal Value As Boolean)

            ' Only firmware newer than mydome.mNewFirmvareVersion accepts the change. On older
            ' firmware, neither the card nor mSavePosition is touched, and the getter keeps
            ' returning the earlier value.
            If CardVersionFirmware() > mydome.mNewFirmvareVersion Then
                If Value = True Then
                    Card.EnablePosSave(mydome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DisablePosSave(mydome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            ' The cached value is replaced only by an error-free read. On error, the previous
            ' value is returned with a 100 pause.
            Dim ttt As Long = Card.GetCounterExt(mydome.CardError.ErrorNum)
            If mydome.CardError.ErrorNum = 0 Then
                CardRotateCounter_Read = ttt
                m_CardRotateCounter = ttt
            Else
                CardRotateCounter_Read = m_CardRotateCounter
                Dome_TopLevel_Command.Pause_Soft(100)   ' hope it will just wait, skip commands and set old card state to current
            End If

        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            ' No card access; this is the value stored by the last CardRotateCounter_Read.
            CardRotateCounter_Get = m_CardRotateCounter     ' this value is readed from card only when read counter is called 
        End Get
    End Property

    ''' <summary>
    ''' Clears the card's extended counter only. CardRotateCounter_Get keeps returning the old
    ''' cached value until CardRotateCounter_Read runs.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        'reset rotate counter
        Card.ResetCounterExt(mydome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property ErrorNumStr() As String
        Get
            ErrorNumStr = Card.ErrorNum
        End Get
    End Property

    Public ReadOnly Property ErrorInfo()
        Get
            ErrorInfo = Card.ErrorInfo
        End Get
    End Property

    Public Property PowerOnOff() As CheckState
        Get
            Dim PowerState As Byte = Card.GetPowerState(mydome.CardError.ErrorNum)

            ' Power state 0 reads as Checked (on) and 1 as Unchecked. Any other byte falls through
            ' to the default, Unchecked.
            Select Case PowerState
                Case 0
                    PowerOnOff = CheckState.Checked
                Case 1
                    PowerOnOff = CheckState.Unchecked
            End Select
        End Get

        Set(ByVal Value As CheckState)
            ' Unchecked puts the card into standby, and Checked takes it out. Other states send
            ' nothing.
            Select Case Value
                Case CheckState.Unchecked
                    Card.StandByOn(mydome.CardError.ErrorNum)
                Case CheckState.Checked
                    Card.StandByOff(mydome.CardError.ErrorNum)
            End Select
        End Set

    End Property



    Public Sub SafeCommunication_Start()
        Card.StartSafeCommunication(mydome.CardError.ErrorNum)
    End Sub

    Public Sub SafeCommunication_Stop()
        Card.StopSafeCommunication(mydome.CardError.ErrorNum)
    End Sub

    ReadOnly Property Multimeter_LinkStrength()
        Get
            Multimeter_LinkStrength = Card.GetLinkStrength(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_Temperature_In()
        Get
            ' The settings offsets are added to the raw card readings. The humidity value itself
            ' gets no offset.
            Multimeter_Temperature_In = Card.GetTempIn(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    ReadOnly Property Multimeter_Temperature_Out()
        Get
            Multimeter_Temperature_Out = Card.GetTempOut(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Multimeter_Temperature_HumiditySensor = Card.GetTempHum(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity
        End Get
    End Property

    ReadOnly Property Multimeter_Humidity()
        Get
            Multimeter_Humidity = Card.GetHum(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_Preassure()
        Get
            Multimeter_Preassure = Card.GetPressure(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        ' returns voltage of  voltage source 12V 
        Get
            Multimeter_PowerSource12V_Internal_Main = Card.GetMainAnalog2(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        ' returns voltage of   source 12V from Internal port 
        Get
            Multimeter_PowerSource12V_Internal_Shutter = Card.GetAnalog2(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        ' returns voltage of actual voltage source 12V
        Get
            Multimeter_PowerSource12V_Battery_Main = Card.GetMainAnalog1(mydome.CardError.ErrorNum)
        End Get
    End Property

    ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        ' returns voltage of  source 12V
        Get
            Multimeter_PowerSource12V_Battery_Shutter = Card.GetAnalog1(mydome.CardError.ErrorNum)
        End Get
    End Property


    Public ReadOnly Property Input_PowerFailure() As CheckState ' reads the state of the power failure input

        Get
            Dim i As Boolean = Card.Get230(mydome.CardError.ErrorNum)

            ' In VB, True converts to -1, so -i is 1 for True and 0 for False. Checked therefore
            ' means Get230 returned True.
            If -i = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If

            Input_PowerFailure = m_PowerFailure
        End Get

    End Property

    Public ReadOnly Property Input_ObservatorySafe() As CheckState ' reads the state of the observatory safe input

        Get

            Input_ObservatorySafe = Me.Inp(CardIo.TInpRole.ObservatorySafe)
        End Get

    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState ' reads the state of the rain sensor input

        Get
            Input_RainSensor = Me.Inp(CardIo.TInpRole.RainSensor)
        End Get

    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState ' reads the state of the cloud sensor input

        Get
            Input_CloudSensor = Me.Inp(CardIo.TInpRole.CloudSensor)
        End Get

    End Property


    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState ' reads the state of the scope at home input

        Get
            Input_ScopeAtHomeSensor = Me.Inp(CardIo.TInpRole.ScopeAthome)
        End Get

    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState ' reads the state of the free input

        Get
            Input_FreeInputSensor = Me.Inp(CardIo.TInpRole.FreeInput)
        End Get

    End Property

    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            ' The "Rotary" low-voltage value is the shutter threshold, and "Main" below is the
            ' dome threshold. Both read and write straight to the card.
            Low_Battery_Treshold_Shutter = Card.GetLowVoltageRotary(mydome.CardError.ErrorNum)
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageRotary(Value, mydome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Low_Battery_Treshold_Dome = Card.GetLowVoltageMain(mydome.CardError.ErrorNum)
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageMain(Value, mydome.CardError.ErrorNum)
        End Set
    End Property

    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        Thermostate_RelayName_To_RelayNumber = 0

        ' Names are matched without regard to case, and any unknown name maps to 0 (none). Calling
        ' ToUpper on a Nothing setting raises an exception instead of returning 0.
        Select Case RelayName.ToUpper
            Case "TELESCOPE"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_scope
            Case "CCD"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_ccd
            Case "LIGHT"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_light
            Case "FAN"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_fan
            Case "REL1"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_1
            Case "REL2"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_2
            Case "REL3"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_3
            Case "REL4"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_4
            Case "REL_SHUTTER_1_OPEN"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_open1
            Case "REL_SHUTTER_1_CLOSE"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_close1
            Case "REL_SHUTTER_2_OPEN"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_open2
            Case "REL_SHUTTER_2_CLOSE"
                Thermostate_RelayName_To_RelayNumber = Relays_Number_For_Thermostate.r_close2

        End Select

    End Function

    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        ' Relay 0 and any number that is not listed both map to "NONE", which the reverse mapping
        ' turns back into 0.
        Thermostate_RelayNumber_To_RelayName = "NONE"

        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope
                Thermostate_RelayNumber_To_RelayName = "TELESCOPE"
            Case Relays_Number_For_Thermostate.r_ccd
                Thermostate_RelayNumber_To_RelayName = "CCD"
            Case Relays_Number_For_Thermostate.r_light
                Thermostate_RelayNumber_To_RelayName = "LIGHT"
            Case Relays_Number_For_Thermostate.r_fan
                Thermostate_RelayNumber_To_RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1
                Thermostate_RelayNumber_To_RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2
                Thermostate_RelayNumber_To_RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3
                Thermostate_RelayNumber_To_RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4
                Thermostate_RelayNumber_To_RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2
                Thermostate_RelayNumber_To_RelayName = "REL_SHUTTER_2_CLOSE"
        End Select
    End Function
    ' converts thermostat mode number to heating mode name
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        ' Mode 1 and mode 2 map to "Lower" and "Biger", spelled exactly as
        ' Thermostate_HeatingMode_To_Mode expects. Any other number reads as "None".
        Thermostate_Mode_To_HeatingMode = "None"

        Select Case mode
            Case 0
                Thermostate_Mode_To_HeatingMode = "None"
            Case 1
                Thermostate_Mode_To_HeatingMode = "Lower"
            Case 2
                Thermostate_Mode_To_HeatingMode = "Biger"
        End Select
    End Function

    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        Thermostate_HeatingMode_To_Mode = 0
        ' Matching ignores case, and any text that is not listed gives 0.
        Select Case CstrMode.ToUpper
            Case "LOWER"
                Thermostate_HeatingMode_To_Mode = 1
            Case "BIGER"
                Thermostate_HeatingMode_To_Mode = 2
            Case "NONE"
                Thermostate_HeatingMode_To_Mode = 0
        End Select
    End Function

    ''' <summary>
    ''' This overwrites all thermostat settings with the card's values: three thresholds, two relays
    ''' each, modes and hysteresis. Relay and mode numbers are turned into the same text the set
    ''' path parses back.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        'This function reads card thermostat settings and assign it to driver settings
        ' it is not used in case that driver uses  its own settings 
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(mydome.CardError.ErrorNum)

        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out1(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out1(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out1(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out2(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out2(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out2(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1Mode(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2Mode(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3Mode(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(mydome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Mirror of Thermostats_Get_Settings_From_Card. Text settings are turned into card numbers,
    ''' and unknown text goes out as 0.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()
        ' Set into card all settings related to thermostat data from driver settings
        Card.SetTherm1Val(My.Settings.Def_Temp_In_Treshold, mydome.CardError.ErrorNum)
        Card.SetTherm2Val(My.Settings.Def_Temp_Out_Treshold, mydome.CardError.ErrorNum)
        Card.SetTherm3Val(My.Settings.Def_Temp_Hum_Treshold, mydome.CardError.ErrorNum)

        Card.SetTherm1Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), mydome.CardError.ErrorNum)
        Card.SetTherm2Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), mydome.CardError.ErrorNum)
        Card.SetTherm3Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), mydome.CardError.ErrorNum)

        Card.SetTherm1Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), mydome.CardError.ErrorNum)
        Card.SetTherm2Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), mydome.CardError.ErrorNum)
        Card.SetTherm3Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), mydome.CardError.ErrorNum)

        Card.SetTherm1Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), mydome.CardError.ErrorNum)
        Card.SetTherm2Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), mydome.CardError.ErrorNum)
        Card.SetTherm3Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), mydome.CardError.ErrorNum)

        Card.SetTherm1Hist(My.Settings.Def_Temp_In_Hist, mydome.CardError.ErrorNum)
        Card.SetTherm2Hist(My.Settings.Def_Temp_Out_Hist, mydome.CardError.ErrorNum)
        Card.SetTherm3Hist(My.Settings.Def_Temp_Hum_Hist, mydome.CardError.ErrorNum)

    End Sub

    Public Property Shutter_1_Counter() As Long
        ' Returns the Current counter value for shutter 1
        'shutter counter is calculate by several ways
        'depends on sensor type , movement type , user request if oncoming shutter is 
        ' 1 - absolute - connected to counter on rotary encoder like dome shutter 
        '2 - semi absolute - incoming shutters only have zero pos and end pos on state for and have on some way integer counter  because of errors on card counter is semi absolute
        'compensation should bedone  by reset counter on zeropos compensate or on end pos compensation  
        'for example roof shutter. the compensate of the counter could not be done with classic relay sensor control but by chaid shape sensor wich has 2 pulses on eatch zero and end position
        '3 - predifined counter - incoming shutter do not have sensors for intermediate positions , positions are for zero, end and intermediate naither checking in some way 
        'this is oldest and most error prone method  and needs too moch steps to calculate correct counter in same time provide defined software comunication beetvin hard software and control code

        Get
            ' With an encoder, the card's rotary counter is used. Without one, the counter moves
            ' by one on each read of this property while a relay runs, so its scale depends on how
            ' often the property is polled.
            If My.Settings.Def_Shutter_1_Have_Encoder = True Then
                m_shutter_1_counter = Card.GetRotaryCounter1(mydome.CardError.ErrorNum)
            Else
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter = m_shutter_1_counter + 1
                End If
                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter = m_shutter_1_counter - 1
                End If
            End If
            ' The maximum only ever grows here, and each increase is written into the settings so
            ' that it persists. One stray high reading raises it until it is set again.
            If (m_shutter_1_counter > m_shutter_1_Counter_MaxValue) Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter    'just correction if some error on FTDI port
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' Reaching the closed sensor zeroes both the local count and the card's rotary
            ' counter. This is the only automatic re-zeroing.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
                Call Card.ResetRotaryCounter1(mydome.CardError.ErrorNum)
            End If

            ' At the open sensor, the count is forced to the learned maximum, so a fully open
            ' shutter always maps to the maximum opening angle.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Shutter_1_Counter = m_shutter_1_counter
        End Get

        Set(ByVal Value As Long)

            ' Setting 0 also clears the card's rotary counter. Other values change only the local
            ' count and are replaced by the card value on the next read when an encoder is used.
            m_shutter_1_counter = Value
            If Value = 0 Then
                Card.ResetRotaryCounter1(mydome.CardError.ErrorNum)
            End If

        End Set
    End Property

    Public Property Shutter_2_Counter() As Long
        'same in same way in this time for shutter 2
        Get
            ' Works like Shutter_1_Counter, but uses rotary counter 2, the shutter 2 states and
            ' the shutter 2 settings.
            If My.Settings.Def_Shutter_2_Have_Encoder = True Then
                m_shutter_2_counter = Card.GetRotaryCounter2(mydome.CardError.ErrorNum)
            Else
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter = m_shutter_2_counter + 1
                End If
                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter = m_shutter_2_counter - 1
                End If
            End If
            If (m_shutter_2_counter > m_shutter_2_Counter_MaxValue) Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter 'just correction if some error on FTDI port
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0
                Call Card.ResetRotaryCounter2(mydome.CardError.ErrorNum)
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Shutter_2_Counter = m_shutter_2_counter
        End Get

        Set(ByVal Value As Long)

            m_shutter_2_counter = Value
            If Value = 0 Then
                Card.ResetRotaryCounter2(mydome.CardError.ErrorNum)
            End If

        End Set
    End Property

    ReadOnly Property Shutter_1_Counter_Get() As Long
        'value last readed from card 
        Get
            ' Returns the value from the last Shutter_1_Counter read or set without reading the
            ' card.
            Shutter_1_Counter_Get = m_shutter_1_counter     ' this value is readed from card only when read counter is called 
        End Get

    End Property

    ReadOnly Property Shutter_2_Counter_Get() As Long
        'value last readed from card 
        Get
            Shutter_2_Counter_Get = m_shutter_2_counter     ' this value is readed from card only when read counter is called 
        End Get

    End Property


    Public Property Shutter_1_Counter_MaxValue() As Long

        Get
            Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
        End Get


        Set(ByVal Value As Long)
            ' Zero is turned into 1 so that later divisions by the maximum stay defined. Negative
            ' values are stored as given.
            If Value = 0 Then Value = 1
            m_shutter_1_Counter_MaxValue = Value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long

        Get
            Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
        End Get


        Set(ByVal Value As Long)
            If Value = 0 Then Value = 1
            m_shutter_2_Counter_MaxValue = Value
        End Set
    End Property

    'Degree opening of shutter position angle   if shutter is roof type
    ' counter used when incomed format is not used for compatibility 
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    ''' <summary>
    ''' These initializers run when the instance is created, before any constructor code, so they
    ''' take the saved settings from that moment, not later changes.
    ''' </summary>
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter

    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        ' convert counter value into angle degree position if enclosure type is like roof 
        'Soft only ASCom driver solution

        Get

            ' For example, a maximum opening of 90°, a counter of 50 and a maximum of 200 give 90
            ' * 50 / 200 = 22.5°. A zero maximum, which can still come from the settings at
            ' construction, gives 0 instead of dividing by zero.
            If m_shutter_1_Counter_MaxValue = 0 Then
                Shutter_1_Degrees_Position = 0
            Else
                Shutter_1_Degrees_Position = (m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue))
            End If

        End Get

    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        ' convert counter value into angle degree position if enclosure type is like roof 
        'Soft only ASCom driver solution

        Get
            If m_shutter_2_Counter_MaxValue = 0 Then
                Shutter_2_Degrees_Position = 0
            Else
                Shutter_2_Degrees_Position = (m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue))
            End If
        End Get

    End Property

    Public Property Shutters_Config() As Byte 'Used to define how sensors outputs is connected to card and conters impules is counted
        Get
            Dim res As Byte
            res = Card.GetShutterConfig(mydome.CardError.ErrorNum)

            ' This decodes the same bits the setter writes. Bit 1 is inverted: when it is set,
            ' Def_Shutter_Powered_By_Cable becomes False. Both settings are overwritten from the
            ' card on every read.
            If getBit(res, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False
            End If

            If getBit(res, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True
            End If

            Shutters_Config = res
        End Get


        Set(ByVal Value As Byte)

            ' Bit 0 means two shutters. Bit 1 is set when the shutter is not cable-powered. For
            ' example, two shutters on battery gives 1 + 2 = 3. The assigned value itself is not
            ' used.
            Dim res As Byte = 0

            If My.Settings.Def_Use_Two_Shutters = True Then
                res = res + 1
            End If

            If My.Settings.Def_Shutter_Powered_By_Cable = False Then
                res = res + 2
            End If

            Card.SetShutterConfig(res, mydome.CardError.ErrorNum)


        End Set

    End Property

    Public Sub Shutters_Set_Auto_Close_Order()

        ' The two settings map to the card code as follows: none/none 0, none/1 0, none/2 1,
        ' 1/none 0, 1/1 1, 1/2 2, 2/none 1, 2/1 3, 2/2 3. Any other text, including "None" in a
        ' different case, leaves 0, because the comparisons are exact.
        Dim res As Byte = 0

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            res = 0
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            res = 0
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            res = 1
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            res = 0
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            res = 1
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            res = 2
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then
            res = 1
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then
            res = 3
        End If

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then
            res = 3
        End If

        Card.SetAutoCloseOrder(res, mydome.CardError.ErrorNum)

    End Sub

    Public Sub FullSystemCal()  ' calibration or dome an shutters
        Card.FullSystemCal(mydome.CardError.ErrorNum)
        ' The call blocks the calling thread, polling every 200 until the card reports status 0.
        While (Card.GetStatus(mydome.CardError.ErrorNum) <> 0)
            Dome_TopLevel_Command.Pause_Soft(200)
        End While

        Dim t As UInteger = Card.GetImpPerTurn(mydome.CardError.ErrorNum)
        If (MsgBox("Calibration Done" & Chr(13) & Chr(10) & "Do you want to save new Az Counter for 360° value=" & t.ToString, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok) Then
            ' The stored value is read from the card again after OK, not taken from t. Cancel
            ' leaves the setting unchanged.
            My.Settings.Def_DomeAzCounterFor360 = Card.GetImpPerTurn(mydome.CardError.ErrorNum)
        End If
    End Sub

    ReadOnly Property IsFullSystemCalReq() As Boolean  ' Request or not request system calibration (dome)
        Get
            IsFullSystemCalReq = Card.IsFullSystemCalReq(mydome.CardError.ErrorNum)
        End Get
    End Property

End Class
