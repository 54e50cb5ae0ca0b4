' Drives a DCMClass_3_0 USB card that runs an observatory dome: rotation relays, two shutters,
' accessory relays, sensors, thermostats and power monitoring. CardOpen, through CardInit, opens
' the device and then sends counter, home, debounce, auto-close, shutter and thermostat settings
' from My.Settings to the card. CardState_Current reads one 64-bit digital snapshot and copies its
' bits into the cached Inp and Out arrays. The dome and shutter state getters and
' setStateOutDigitalChannel read only that cache, so it must be polled before they can be relied
' on. Card calls pass the shared mydome.CardError.ErrorNum, and later steps test it to fall back
' to cached values or to treat the card as absent.
Imports System
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Math
Imports System.Convert
Imports System.Collections

Imports DCMlib_3_0
Imports CardIo

Public Class MiveViaCard_v201

    ''' <summary>
    ''' Index 0 holds an empty name. CardInit and CardState_Current only touch indexes 1 to 13 for
    ''' inputs and 1 to 18 for outputs, so slot 0 is never read by those loops.
    ''' </summary>
    Public DefInputName As String() = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open",
                                "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor",
                                "Rain Sensor", "Scope At Home", "Free Input",
                                "Shutter 2 Open", "Shutter 2 Close"}

    Public DefOutputName As String() = {"", "Rotate CCW", "Rotate CW", "Shutter Open",
                                        "Shutter Close", "Telescope", "CCD", "Light",
                                        "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4",
                                        "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}

    Public CardType As TCardTypes = TCardTypes.stMiveViaUSBCard_v201
    ''' <summary>
    ''' Cached CheckState per input and output slot, indexed by the role enum value. CardInit clears
    ''' them and CardState_Current refills them from the card snapshot. Every getter that reports
    ''' dome, shutter or relay state reads these arrays rather than the card.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Arrays are reference types, so this field and DefInputName point at the same array. A write
    ''' through InputName therefore also changes the matching DefInputName entry. mOutputName shares
    ''' DefOutputName in the same way.
    ''' </summary>
    Private mInputName() As String = DefInputName

    Private mOutputName() As String = DefOutputName

    ''' <summary>
    ''' mInpRole tells GetInput which physical bit each input slot reads. mOutRole holds, per output
    ''' role, the channel number that CardSetDigitalChannel and CardClearDigitalChannel send to the
    ''' card.
    ''' </summary>
    Private mInpRole(13) As TInpRole
    Private mOutRole(18) As TOutRole

    Private Card As DCMClass_3_0 = New DCMClass_3_0
    ''' <summary>
    ''' Holds 0 while no device is open and 1 after a successful open. It is compared with numbers
    ''' throughout the class, and CardExists, CardStateTxt and FTDIDeviceName all branch on it.
    ''' </summary>
    Private CardCounts As Object = 0
    Private CardList(63)() As Byte

    ''' <summary>
    ''' CardState is the last 64-bit digital snapshot, which the Inp and Out bit getters decode.
    ''' CardStateOld is the fallback used when a snapshot read fails; it changes only through
    ''' CardState_Old.
    ''' </summary>
    Private CardState As UInt64 = 0, CardStateCurrent As UInt64 = 0, CardStateOld As UInt64 = 0

    Private CardActionCurrent As TAction
    Private CardActionOld As TAction

    ''' <summary>
    ''' The DomeState getter overwrites Dome_State on every read, and DomeStateTxt reports whatever
    ''' value that getter last left here.
    ''' </summary>
    Private Dome_State As TDomeState = TDomeState.DomeStop
    Private Dome_Command As TDomeState = TDomeState.DomeStop
    Private Dome_Command_Old As TDomeState = TDomeState.DomeStop

    Dim m_Shutter_1_State As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim m_Shutter_2_State As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Last azimuth count produced by CardReadCounter. It is already wrapped into the positive
    ''' range, and it is reused when a later counter read fails.
    ''' </summary>
    Dim m_CounterAz As Int64 = 0

    Dim mSavePosition As Boolean = True
    Dim m_CardRotateCounter As Int64 = 0
    ''' <summary>
    ''' Written only by Input_PowerFailure and returned by Inp12. The PowerFailure input therefore
    ''' reflects the last explicit power query, not the digital snapshot.
    ''' </summary>
    Dim m_PowerFailure = CheckState.Unchecked

    ''' <summary>
    ''' The starting shutter positions come from settings. Later they are replaced by encoder reads,
    ''' or stepped by one on each Shutter_N_Counter read when there is no encoder.
    ''' </summary>
    Dim m_shutter_1_counter As Int64 = My.Settings.Def_Shutter_1_Counter ' value obtain from encoder
    Dim m_shutter_2_counter As Int64 = My.Settings.Def_Shutter_2_Counter ' value obtain from encoder
    ''' <summary>
    ''' The fully-open count for each shutter. The Shutter_N_Counter getters raise it whenever the
    ''' running count exceeds it and write it back to settings. The degree properties divide by it.
    ''' </summary>
    Dim m_shutter_1_Counter_MaxValue As Int64 = My.Settings.Def_Shutter_1_Counter_MaxValue

    Dim m_shutter_2_Counter_MaxValue As Int64 = My.Settings.Def_Shutter_2_Counter_MaxValue
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

    ''' <summary>
    ''' Only the first fourteen output names come from settings. Shift, Scope Sync, Wind Sync and
    ''' Weather Protect get fixed literal names.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        Me.OutputName(TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        Me.OutputName(TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        Me.OutputName(TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        Me.OutputName(TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        Me.OutputName(TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        Me.OutputName(TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        Me.OutputName(TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        Me.OutputName(TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        Me.OutputName(TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        Me.OutputName(TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        Me.OutputName(TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        Me.OutputName(TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        Me.OutputName(TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        Me.OutputName(TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14

        Me.OutputName(TOutRole.Shift) = "Shift"
        Me.OutputName(TOutRole.ScopeSync) = "Scope Sync"
        Me.OutputName(TOutRole.WindSync) = "Wind Sync"
        Me.OutputName(TOutRole.WeatherProtect) = "Weather Protect"
    End Sub

    ''' <summary>
    ''' Only seven input names are loaded from settings. Every other input slot keeps the name it
    ''' already holds in the shared DefInputName array.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()

        Me.InputName(TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        Me.InputName(TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        Me.InputName(TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        Me.InputName(TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        Me.InputName(TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        Me.InputName(TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        Me.InputName(TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub

    ''' <summary>
    ''' Each value here becomes the channel number sent to the card for that role, through
    ''' OutRoleToOutput. The last four roles use fixed numbers instead of settings.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        Me.OutRole(TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        Me.OutRole(TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW
        Me.OutRole(TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        Me.OutRole(TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close
        Me.OutRole(TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        Me.OutRole(TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        Me.OutRole(TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        Me.OutRole(TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off
        Me.OutRole(TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        Me.OutRole(TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        Me.OutRole(TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        Me.OutRole(TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4
        Me.OutRole(TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        Me.OutRole(TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close

        Me.OutRole(TOutRole.Shift) = 29
        Me.OutRole(TOutRole.ScopeSync) = 30
        Me.OutRole(TOutRole.WindSync) = 31
        Me.OutRole(TOutRole.WeatherProtect) = 32
    End Sub

    ''' <summary>
    ''' These role assignments drive GetInput. Assigning a slot another role's value makes that slot
    ''' read the other role's physical bit.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        Me.InpRole(TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        Me.InpRole(TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        Me.InpRole(TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home

        Me.InpRole(TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        Me.InpRole(TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close
        Me.InpRole(TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        Me.InpRole(TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close

        Me.InpRole(TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home
        Me.InpRole(TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        Me.InpRole(TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor
        Me.InpRole(TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        Me.InpRole(TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure
        Me.InpRole(TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input
    End Sub

    ''' <summary>
    ''' Clears both caches and loads roles and names before touching the hardware, so a failed open
    ''' still leaves defined, all-Unchecked state.
    ''' </summary>
    Private Function CardInit() As Object
        Dim i As Integer

        'Set inputs to false
        For i = 1 To 13
            Me.Inp(i) = CheckState.Unchecked
        Next

        'Set outputs to false
        For i = 1 To 18
            Me.Out(i) = CheckState.Unchecked
        Next

        Me.GetInputRoleFromDefSettings()
        Me.GetOutRoleFromDefSettings()
        Me.GetOutputNamesFromDefSettings()
        Me.GetInputNamesFromDefSettings()

        ' The device is opened only while no device is counted, which keeps a second CardInit call
        ' from reopening it. OpenDevice reports its result through the shared error number.
        If Me.CardCounts = 0 Then
            Me.Card.OpenDevice(mydome.CardError.ErrorNum)
        End If

        ' A zero error number marks success and sets the count to 1. On any other error the count
        ' keeps its previous value, which is 0 on the first open.
        If mydome.CardError.ErrorNum = 0 Then
            CardCounts = 1
        End If

        Return CardCounts

    End Function

    ''' <summary>
    ''' Pulses per full dome turn, stored on the card itself rather than in this class. The getter
    ''' reads it back from the card each time.
    ''' </summary>
    Public Property DomeAzCounterFor360 As UInteger
        Get
            Return Me.Card.GetImpPerTurn(mydome.CardError.ErrorNum)
        End Get
        Set(value As UInteger)
            Me.Card.SetImpPerTurn(value, mydome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' CardOpen opens the card if needed and then pushes the full configuration. It returns 1 on
    ''' success and 0 otherwise, and a 0 result always leaves error number 100 behind.
    ''' </summary>
    Public Function CardOpen() As Object
        Dim tmp As UInteger

        If Me.CardCounts = 0 Then
            Me.CardInit()
        End If

        If Me.CardCounts > 0 Then

            ' Configuration is sent only when the open step left no error. Otherwise the card is
            ' counted but left unconfigured.
            If mydome.CardError.ErrorNum = 0 Then

                ' Set maximum counter 
                Me.Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, mydome.CardError.ErrorNum)
                Me.Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, mydome.CardError.ErrorNum)

                Me.DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360

                Me.Card.SetStopTime(My.Settings.Def_DomeStopPause, mydome.CardError.ErrorNum)

                ' Converts the home angle in degrees to pulses and measures it back from a full
                ' turn. With 1000 pulses per turn and home at 90 degrees, 360/1000 = 0.36, 90/0.36
                ' = 250, and tmp = 1000 - 250 = 750.
                tmp = My.Settings.Def_DomeAzCounterFor360 - (My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))

                ' Clamps the value to Short.MaxValue before CShort, so a large pulse count yields
                ' 32767 instead of an overflow in the conversion.
                Me.Card.SetHomeSensorPosition(CShort(Min(tmp, CUInt(Short.MaxValue))), mydome.CardError.ErrorNum)

                ' The Shutters_Config setter ignores the value it is given and rebuilds the byte
                ' from settings. Assigning 0 here just triggers that send.
                Me.Shutters_Config = 0
                Me.Shutters_Set_Auto_Close_Order()

                Me.Thermostats_Set_Settings_In_Card()

                Me.CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                Me.CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)

                ' Auto-close time is five times the configured power-fail counter maximum. A
                ' maximum of 12 gives 60.
                tmp = (My.Settings.Def_GoToPowerFail_Counter_Max * 5)
                Me.Card.SetAutoCloseTime(tmp, mydome.CardError.ErrorNum)

                Me.Low_Battery_Treshold_Dome = My.Settings.Def_Low_Battery_Treshold_Dome
                Me.Low_Battery_Treshold_Shutter = My.Settings.Def_Low_Battery_Treshold_Shutter

                ' Reading this property pulls the card's auto-close event bits back into the
                ' settings flags. It can only switch flags on; a clear bit leaves a flag that is
                ' already True unchanged.
                tmp = Me.Shutter_AutoClose_Events

                ' The card receives 1 for a negated home sensor and 0 for a normal one.
                If My.Settings.Def_Card_NegHomeSensor = True Then
                    Me.Card.NegHomeSensorActiveState(1, mydome.CardError.ErrorNum)
                Else
                    Me.Card.NegHomeSensorActiveState(0, mydome.CardError.ErrorNum)
                End If

                ' Issues a stop once configuration is sent, so the session starts from a stop
                ' command on the card.
                Me.Card.Stop(mydome.CardError.ErrorNum)

                ' The low-level log path comes from mydome.log.GetLogFileName, given both a full
                ' default path and a bare file name. Logging is switched on or off from settings.
                Me.Card.LoggingPath = mydome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt")
                Me.Card.LoggingEnable = My.Settings.Def_Log_Enable

            End If

        Else
            Me.CardCounts = 0
        End If

        ' Error 100 marks "no card" and is one of the codes CardCriticalErrors treats as critical,
        ' so CardExists turns False.
        If (Me.CardCounts = 0) Then
            mydome.CardError.ErrorNum = 100
        End If

        CardOpen = Me.CardCounts

    End Function

    ''' <summary>
    ''' CardClose closes the device only when one is counted and the error number is not 20.
    ''' Resetting the count lets the next CardOpen run CardInit again and reopen the device.
    ''' </summary>
    Sub CardClose()

        If (Me.CardCounts > 0) And Not (myDome.CardError.ErrorNum = 20) Then
            Me.Card.CloseDevice(mydome.CardError.ErrorNum)
            Me.CardCounts = 0
        End If
    End Sub
    '-----------------------------------------------------------------------------
    Private ReadOnly Property GetInput(i As TInpRole) As CheckState
        Get

            ' Role seen by user
            Select Case Me.InpRole(i)

                'Normal
                Case TInpRole.AzCounter
                    ' Dispatches on the role configured for slot i, not on i itself. If
                    ' InpRole(AtHome) held Shutter_1_Open, slot AtHome would read Inp4, which is
                    ' bit 14. A role with no case leaves the result at its zero value, Unchecked.
                    GetInput = Me.Inp1
                Case TInpRole.RotateCCW
                    GetInput = Me.Inp2
                Case TInpRole.AtHome
                    GetInput = Me.Inp3
                Case TInpRole.Shutter_1_Open
                    GetInput = Me.Inp4
                Case TInpRole.Shutter_1_Close
                    GetInput = Me.Inp5
                Case TInpRole.Shutter_2_Open
                    GetInput = Me.Inp6

                Case TInpRole.Shutter_2_Close
                    GetInput = Me.Inp7
                Case TInpRole.ScopeAthome
                    GetInput = Me.Inp8
                Case TInpRole.RainSensor
                    GetInput = Me.Inp9
                Case TInpRole.CloudSensor
                    GetInput = Me.Inp10
                Case TInpRole.ObservatorySafe
                    GetInput = Me.Inp11
                Case TInpRole.PowerFailure
                    GetInput = Me.Inp12
                Case TInpRole.FreeInput
                    GetInput = Me.Inp13


            End Select
        End Get
    End Property

    Private ReadOnly Property GetOutput(i As TOutRole) As CheckState
        Get

            ' Unlike GetInput, this selects on i directly, so each cached output slot always
            ' decodes the same snapshot bit whatever OutRole holds.
            Select Case i
                Case TOutRole.RotateCCW
                    GetOutput = Me.Out1
                Case TOutRole.RotateCW
                    GetOutput = Me.Out2
                Case TOutRole.Shutter_1_Open
                    GetOutput = Me.Out3
                Case TOutRole.Shutter_1_Close
                    GetOutput = Me.Out4
                Case TOutRole.TelescopeOnOff
                    GetOutput = Me.Out5
                Case TOutRole.CCDOnOff
                    GetOutput = Me.Out6
                Case TOutRole.LightOnOff
                    GetOutput = Me.Out7
                Case TOutRole.FanOnOff
                    GetOutput = Me.Out8
                Case TOutRole.Rel1
                    GetOutput = Me.Out9
                Case TOutRole.Rel2
                    GetOutput = Me.Out10
                Case TOutRole.Rel3
                    GetOutput = Me.Out11
                Case TOutRole.Rel4
                    GetOutput = Me.Out12
                Case TOutRole.Shutter_2_Open
                    GetOutput = Me.Out13
                Case TOutRole.Shutter_2_Close
                    GetOutput = Me.Out14

                Case TOutRole.Shift
                    GetOutput = Me.Out15
                Case TOutRole.ScopeSync
                    GetOutput = Me.Out16
                Case TOutRole.WindSync
                    GetOutput = Me.Out17
                Case TOutRole.WeatherProtect
                    GetOutput = Me.Out18

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Turns a role into the channel number the card expects, by looking it up in the configurable
    ''' OutRole table.
    ''' </summary>
    Private Function OutRoleToOutput(i As TOutRole) As TOutRole
        Return OutRole(i)
    End Function

    ''' <summary>
    ''' Input bits in the snapshot are 12 to 19, 26, 27 and 32. Output bits are 0 to 7, 20 to 25 and
    ''' 28 to 31. Each InpN and OutN getter decodes exactly one of these bits.
    ''' </summary>
    Private ReadOnly Property Inp1 As CheckState
        Get
            Return getBit(CardState, 12)
        End Get
    End Property

    Private ReadOnly Property Inp2 As CheckState
        Get
            ' Always Unchecked. Any slot mapped to the RotateCCW input role reads nothing from the
            ' card.
            Return 0
        End Get
    End Property

    Private ReadOnly Property Inp3 As CheckState
        Get
            Return getBit(CardState, 13)
        End Get
    End Property

    Private ReadOnly Property Inp4 As CheckState
        Get
            Return getBit(CardState, 14)
        End Get
    End Property

    Private ReadOnly Property Inp5 As CheckState
        Get
            Return getBit(CardState, 15)
        End Get
    End Property

    Private ReadOnly Property Inp6 As CheckState
        Get
            Return getBit(CardState, 26)
        End Get
    End Property

    Private ReadOnly Property Inp7 As CheckState
        Get
            Return getBit(CardState, 27)
        End Get
    End Property

    Private ReadOnly Property Inp8 As CheckState
        Get
            Return getBit(CardState, 17)
        End Get
    End Property

    Private ReadOnly Property Inp9 As CheckState
        Get
            Return getBit(CardState, 32)
        End Get
    End Property


    Private ReadOnly Property Inp10 As CheckState
        Get
            Return getBit(CardState, 19)
        End Get
    End Property

    Private ReadOnly Property Inp11 As CheckState
        Get
            Return getBit(CardState, 18)
        End Get
    End Property

    Private ReadOnly Property Inp12 As CheckState
        Get
            ' Returns the value last stored by Input_PowerFailure. It stays Unchecked until that
            ' property has been read at least once.
            Return m_PowerFailure
        End Get
    End Property

    Private ReadOnly Property Inp13 As CheckState
        Get
            Return getBit(CardState, 16)
        End Get
    End Property

    Private ReadOnly Property Out1 As CheckState
        Get
            ' Out1 to Out4 take bits 0 to 3 in order.
            Return getBit(CardState, 0)
        End Get
    End Property

    Private ReadOnly Property Out2 As CheckState
        Get
            Return getBit(CardState, 1)
        End Get
    End Property
    Private ReadOnly Property Out3 As CheckState
        Get
            Return getBit(CardState, 2)
        End Get
    End Property

    Private ReadOnly Property Out4 As CheckState
        Get
            Return getBit(CardState, 3)
        End Get
    End Property

    Private ReadOnly Property Out5 As CheckState
        Get
            ' Out5 to Out8 take bits 7 down to 4, so the telescope output is bit 7 and the fan
            ' output is bit 4.
            Return getBit(CardState, 7)
        End Get
    End Property

    Private ReadOnly Property Out6 As CheckState
        Get
            Return getBit(CardState, 6)
        End Get
    End Property

    Private ReadOnly Property Out7 As CheckState
        Get
            Return getBit(CardState, 5)
        End Get
    End Property

    Private ReadOnly Property Out8 As CheckState
        Get
            Return getBit(CardState, 4)
        End Get
    End Property

    Private ReadOnly Property Out9 As CheckState
        Get
            ' Out9 to Out14 take bits 20 to 25, and Out15 to Out18 take bits 28 to 31. That leaves
            ' bits 26 and 27 for the shutter 2 sensors.
            Return getBit(CardState, 20)
        End Get
    End Property

    Private ReadOnly Property Out10 As CheckState
        Get
            Return getBit(CardState, 21)
        End Get
    End Property

    Private ReadOnly Property Out11 As CheckState
        Get
            Return getBit(CardState, 22)
        End Get
    End Property

    Private ReadOnly Property Out12 As CheckState
        Get
            Return getBit(CardState, 23)
        End Get
    End Property

    Private ReadOnly Property Out13 As CheckState
        Get
            Return getBit(CardState, 24)
        End Get
    End Property

    Private ReadOnly Property Out14 As CheckState
        Get
            Return getBit(CardState, 25)
        End Get
    End Property

    Private ReadOnly Property Out15 As CheckState
        Get
            Return getBit(CardState, 28)
        End Get
    End Property

    Private ReadOnly Property Out16 As CheckState
        Get
            Return getBit(CardState, 29)
        End Get
    End Property
    Private ReadOnly Property Out17 As CheckState
        Get
            Return getBit(CardState, 30)
        End Get
    End Property
    Private ReadOnly Property Out18 As CheckState
        Get
            Return getBit(CardState, 31)
        End Get
    End Property

    Public ReadOnly Property CardName As Object
        Get
            ' Fixed card label that prefixes the text returned by FTDIDeviceName and CardStateTxt.
            CardName = "MiveViaUSBCard v2.01"
        End Get
    End Property

    Public ReadOnly Property FTDIDeviceName As String
        Get
            If Me.CardCounts > 0 Then
                ' Asks the card for its COM port only when a device is counted. With no device it
                ' builds the text without calling the card.
                FTDIDeviceName = Me.CardName & " at port: " & Me.Card.GetPortCom(mydome.CardError.ErrorNum)
            Else
                FTDIDeviceName = Me.CardName & "not found (no FTDI)"
            End If
        End Get
    End Property


    '*******************************************************************
    Public Property Inp(i As TInpRole) As CheckState
        Get
            ' A plain array lookup. Any role value outside 0 to 13 raises
            ' IndexOutOfRangeException, and the same bound of 18 applies to Out.
            Inp = Me.mInp(i)
        End Get
        Set(value As CheckState)
            Me.mInp(i) = value
        End Set
    End Property

    Public Property Out(i As TOutRole) As CheckState
        Get
            Out = Me.mOut(i)
        End Get
        Set(value As CheckState)
            Me.mOut(i) = value

        End Set
    End Property

    Public Property InputName(i As TInpRole) As String

        Get
            ' The getter and setter read and write the array shared with DefInputName, so renaming
            ' an input here also alters the default list.
            Return Me.mInputName(i)
        End Get
        Set(value As String)
            Me.mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(i As TOutRole) As String

        Get
            Return Me.mOutputName(i)
        End Get
        Set(value As String)

            Me.mOutputName(i) = value
        End Set
    End Property

    Public Property InpRole(i As TInpRole) As TInpRole
        Get
            Return Me.mInpRole(i)
        End Get
        Set(value As TInpRole)
            Me.mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(i As TOutRole) As TOutRole
        Get
            Return Me.mOutRole(i)
        End Get
        Set(value As TOutRole)
            Me.mOutRole(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads roles and names exactly as CardInit does, but leaves the device and the cached input
    ''' and output states alone.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        Me.GetInputRoleFromDefSettings()
        Me.GetOutRoleFromDefSettings()
        Me.GetOutputNamesFromDefSettings()
        Me.GetInputNamesFromDefSettings()
    End Sub


    '*******************************************************************
    Public ReadOnly Property CardStateTxt As String
        '*******************************************************************

        Get
            ' Depends only on whether a device was counted. A card with a critical error still
            ' reads as connected here, while CardExists reports False.
            If Me.CardCounts = 0 Then
                CardStateTxt = Me.CardName & " not found"
            Else
                CardStateTxt = Me.CardName & " connected"
            End If

        End Get
    End Property

    ''' <summary>
    ''' CardCriticalErrors treats error numbers 1, 2, 3 and 100 as critical. CardExists uses this to
    ''' stop snapshot reads.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        If myDome.CardError.ErrorNum = 1 _
                    Or myDome.CardError.ErrorNum = 2 _
                    Or myDome.CardError.ErrorNum = 3 _
                    Or myDome.CardError.ErrorNum = 100 Then
            Return True
        End If
        Return False
    End Function

    Public ReadOnly Property CardExists As Boolean
        Get

            ' CardExists starts as False, the Boolean default. It becomes True only when a device
            ' is counted and the error number is not critical.
            If Me.CardCounts > 0 Then
                CardExists = True
                If Me.CardCriticalErrors Then
                    CardExists = False
                End If
            End If
            CardExists = CardExists

        End Get
    End Property

    Public Property GetInputName(i As Byte) As String
        Get
            ' The Byte index is converted to TInpRole, so it follows the same bounds as InputName.
            Return Me.InputName(i)
        End Get
        Set(value As String)
            Me.InputName(i) = value
        End Set
    End Property

    Public Property GetOutputName(i As Byte) As String

        Get
            Return Me.OutputName(i)
        End Get
        Set(value As String)

            Me.OutputName(i) = value
        End Set
    End Property
    '*******************************************************************
    Public Shared Function getBit(ByVal value As Int64,
                                  ByVal BitNumber As Integer) As CheckState
        '*******************************************************************
        ' returns the state of a bit whithin a variable
        ' BitNumber: 0 ... 7 ...
        Dim a As New BitArray(BitConverter.GetBytes(value))
        ' BitConverter.GetBytes gives 8 bytes, so a holds 64 bits, with bit 0 as the lowest bit of
        ' the value on a little-endian machine. getBit(5, 2) sees binary 101 and returns Checked.
        ' When the length test fails, the function ends without a Return and yields Unchecked, the
        ' zero value of CheckState.
        If a.Length >= BitNumber Then
            If a(BitNumber) Then
                Return CheckState.Checked
            Else
                Return CheckState.Unchecked
            End If


        End If
    End Function

    '*******************************************************************
    Public Property CardState_Old As UInt64
        '*******************************************************************
        Get
            ' CardState_Current only reads this fallback snapshot and never writes it, so it holds
            ' whatever was last assigned through this property.
            Return CardStateOld

        End Get
        Set(value As UInt64)
            CardStateOld = value

        End Set
    End Property


    '*******************************************************************
    Public ReadOnly Property CardState_Current As UInt64
        '*******************************************************************

        Get
            ' Starts from 0, so with no usable card the property returns 0 and leaves the Inp and
            ' Out caches as they were.
            Me.CardState = 0
            If Me.CardExists() Then

                ' Fetches all digital inputs and outputs as one packed value, which the bit
                ' getters then decode.
                Me.CardState = Me.Card.GetAllDigitalExt(mydome.CardError.ErrorNum)
                If mydome.CardError.ErrorNum <> 0 Then
                    ' After a failed read, the stored fallback snapshot stands in for the card
                    ' state and the poll pauses for 100 before continuing. The caches are then
                    ' rebuilt from the fallback.
                    Me.CardState = Me.CardStateOld
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If

                Dim i As Integer

                ' Rebuilds every cached output and input slot from the fresh snapshot. The dome
                ' and shutter getters are only as current as the last call to this property.
                For i = 1 To 18
                    Me.Out(i) = Me.GetOutput(i)
                Next

                For i = 1 To 13
                    Me.Inp(i) = Me.GetInput(i)
                Next


            End If
            CardState_Current = Me.CardState
        End Get

    End Property

    Public Property DomeCommand As TDomeState
        Get
            ' DomeCommand is stored and returned only. DomeState consults it solely to report a
            ' RotateTo command.
            DomeCommand = Me.Dome_Command
        End Get
        Set(value As TDomeState)
            Me.Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld As TDomeState
        Get
            DomeCommandOld = Me.Dome_Command_Old
        End Get
        Set(value As TDomeState)
            Me.Dome_Command_Old = value
        End Set
    End Property

    Public ReadOnly Property DomeState As TDomeState
        Get

            ' Later checks override earlier ones. With both rotation relays off, DomeStop is
            ' Checked, so a RotateTo command still reports DomeStop. With both relays on, none of
            ' the relay checks fire, so the result is DomeUnknown unless the command is RotateTo.
            Dome_State = TDomeState.DomeUnknown

            If Me.DomeCommand = TDomeState.DomeRotateTo Then
                Dome_State = TDomeState.DomeRotateTo
            End If

            If Me.DomeRotateCCW = CheckState.Checked Then
                Dome_State = TDomeState.DomeRotateCCW
            End If

            If Me.DomeRotateCW = CheckState.Checked Then
                Dome_State = TDomeState.DomeRotateCW
            End If

            If Me.DomeStop = CheckState.Checked Then
                Dome_State = TDomeState.DomeStop
            End If

            ' Error number 112 overrides everything else and reports standby.
            If mydome.CardError.ErrorNum = 112 Then
                Dome_State = TDomeState.DomeOnStanBy
            End If

            DomeState = Dome_State

        End Get
    End Property

    Public ReadOnly Property DomeStateTxt As String
        '*******************************************************************
        Get
            DomeStateTxt = ""
            ' Reads the field, not the DomeState property, so it describes the state computed by
            ' the most recent DomeState read. DomeUnknown reads as "Card Error".
            Select Case Me.Dome_State
                Case TDomeState.DomeStop
                    DomeStateTxt = "Stop"
                Case TDomeState.DomeRotateCW
                    DomeStateTxt = "Rotate CW"
                Case TDomeState.DomeRotateCCW
                    DomeStateTxt = "Rotate CCW"
                Case TDomeState.DomeRotateTo
                    DomeStateTxt = "Rotate To"
                Case TDomeState.DomeOnStanBy
                    DomeStateTxt = "StandBy"
                Case TDomeState.DomeFindHome
                    DomeStateTxt = "FindHome"
                Case TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"

            End Select
        End Get
    End Property

    Public Sub FindHome()
        ' Starts the card's own home search and returns at once; nothing here waits for it to
        ' finish.
        Me.Card.FindHome(mydome.CardError.ErrorNum)
    End Sub


    '*******************************************************************
    Public Property DomeRotateCCW As CheckState
        '*******************************************************************
        Get
            ' Reports CCW only when the CCW relay is on and the CW relay is off in the cache, so
            ' both relays on counts as neither direction.
            DomeRotateCCW = CheckState.Unchecked

            If Me.Out(TOutRole.RotateCCW) = CheckState.Checked And Me.Out(TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeRotateCCW = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            ' Switches the relay through setStateOutDigitalChannel, which writes to the card only
            ' if the cached state differs.
            Me.setStateOutDigitalChannel(TOutRole.RotateCCW, value)

        End Set
    End Property

    Public Property DomeRotateCW As CheckState
        '*******************************************************************
        Get
            DomeRotateCW = CheckState.Unchecked

            If Me.Out(TOutRole.RotateCW) = CheckState.Checked And Me.Out(TOutRole.RotateCCW) = CheckState.Unchecked Then
                DomeRotateCW = CheckState.Checked

            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.RotateCW, value)

        End Set
    End Property


    Public Property DomeStop As CheckState
        '*******************************************************************
        Get
            DomeStop = CheckState.Unchecked

            ' Stopped means both rotation relays are off in the cache.
            If Me.Out(TOutRole.RotateCCW) = CheckState.Unchecked And Me.Out(TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeStop = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)

            ' Any assigned value stops the card. The value itself is never examined.
            Me.Card.Stop(mydome.CardError.ErrorNum)

        End Set
    End Property
    '
    Public Sub DomeRotate(ByVal direction As TDomeState, ByVal DeltaAzCounter As Int64)
        'deltaAzCounter is number of pulses

        If DeltaAzCounter > UShort.MaxValue Then
            ' The pulse count is clamped to 0 through 65535: 70000 becomes 65535 and -5 becomes 0.
            DeltaAzCounter = UShort.MaxValue
        End If

        If DeltaAzCounter < 0 Then
            DeltaAzCounter = 0
        End If

        ' After clamping, the UInt16 conversion cannot overflow, and the result is stored back
        ' into the Int64 parameter.
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' Only the two rotate directions send a command. Any other TDomeState value does nothing.
        Select Case direction
            Case TDomeState.DomeRotateCCW
                Me.Card.CCWRotation(DeltaAzCounter, mydome.CardError.ErrorNum)

            Case TDomeState.DomeRotateCW
                Me.Card.CWRotation(DeltaAzCounter, mydome.CardError.ErrorNum)

        End Select

    End Sub


    '*******************************************************************
    Public Property Shutter_1_Command As TShutterState
        '*******************************************************************
        Get
            ' Shutter commands are plain stored values. No card call happens when they change.
            Return m_Shutter_1_Command
        End Get

        Set(value As TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld As TShutterState
        '*******************************************************************
        Get
            Return m_Shutter_1_Command_Old
        End Get

        Set(value As TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property


    '*******************************************************************
    Public ReadOnly Property Shutter_1_State As TShutterState
        '*******************************************************************
        Get
            ' Later checks override earlier ones. Both relays off with the open sensor on gives
            ' IsOpen. The close relay alone on gives IsClosing whatever the sensors show. Both
            ' relays on with no sensor active leaves Unknown.
            m_Shutter_1_State = TShutterState.ShutterUnknown

            If Me.Shutter_1_Stop <> CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterStop
            If Me.Inp(TInpRole.Shutter_1_Open) <> CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterIsOpen
            If Me.Inp(TInpRole.Shutter_1_Close) <> CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterIsClose
            If Me.Shutter_1_Close <> CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterIsClosing
            If Me.Shutter_1_Open <> CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterIsOpening

            Shutter_1_State = m_Shutter_1_State

        End Get
    End Property

    Public ReadOnly Property Shutter_1_StateTxt As String
        '*******************************************************************
        Get
            Shutter_1_StateTxt = "Shutter Error"
            ' Describes the state field last set by Shutter_1_State, so read that property first
            ' for current text.
            Select Case m_Shutter_1_State
                Case TShutterState.ShutterIsOpen
                    Shutter_1_StateTxt = "Open"
                Case TShutterState.ShutterIsClose
                    Shutter_1_StateTxt = "Close"
                Case TShutterState.ShutterStop
                    Shutter_1_StateTxt = "Stopped"
                Case TShutterState.ShutterIsClosing
                    Shutter_1_StateTxt = "Closing Now"
                Case TShutterState.ShutterIsOpening
                    Shutter_1_StateTxt = "Opening Now"
                Case TShutterState.ShutterUnknown
                    Shutter_1_StateTxt = "Shutter Error"
            End Select
            Shutter_1_StateTxt = Shutter_1_StateTxt
        End Get
    End Property


    '*******************************************************************
    Public Property Shutter_1_Open As CheckState
        '*******************************************************************
        Get
            ' Opening counts only when the open relay is on and the close relay is off in the
            ' cache.
            Shutter_1_Open = CheckState.Unchecked
            If Me.Out(TOutRole.Shutter_1_Open) = CheckState.Checked And Me.Out(TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Open = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Shutter_1_Open, value)

        End Set
    End Property

    Public Property Shutter_1_Close As CheckState
        '*******************************************************************
        Get
            Shutter_1_Close = CheckState.Unchecked

            If Me.Out(TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Close = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Shutter_1_Close, value)

        End Set
    End Property

    Public Property Shutter_1_Stop As CheckState
        '*******************************************************************
        Get
            Shutter_1_Stop = CheckState.Unchecked

            If Me.Out(TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            ' Clears both shutter 1 relays and then issues a card-wide stop. The assigned value is
            ' ignored.
            Me.setStateOutDigitalChannel(TOutRole.Shutter_1_Close, CheckState.Unchecked)
            Me.setStateOutDigitalChannel(TOutRole.Shutter_1_Open, CheckState.Unchecked)

            Me.Card.Stop(mydome.CardError.ErrorNum)

        End Set
    End Property
    '################################################################################
    '*******************************************************************
    Public Property Shutter_2_Command As TShutterState
        '*******************************************************************
        Get
            Return m_Shutter_2_Command
        End Get

        Set(value As TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld As TShutterState
        '*******************************************************************
        Get
            Return m_Shutter_2_Command_Old
        End Get

        Set(value As TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property


    '*******************************************************************
    Public ReadOnly Property Shutter_2_State As TShutterState
        '*******************************************************************
        Get
            ' Same priority as shutter 1, using the shutter 2 sensors on bits 26 and 27 and the
            ' shutter 2 relays.
            m_Shutter_2_State = TShutterState.ShutterUnknown

            If Me.Shutter_2_Stop <> CheckState.Unchecked Then m_Shutter_2_State = TShutterState.ShutterStop
            If Me.Inp(TInpRole.Shutter_2_Open) <> CheckState.Unchecked Then m_Shutter_2_State = TShutterState.ShutterIsOpen
            If Me.Inp(TInpRole.Shutter_2_Close) <> CheckState.Unchecked Then m_Shutter_2_State = TShutterState.ShutterIsClose
            If Me.Shutter_2_Close <> CheckState.Unchecked Then m_Shutter_2_State = TShutterState.ShutterIsClosing
            If Me.Shutter_2_Open <> CheckState.Unchecked Then m_Shutter_2_State = TShutterState.ShutterIsOpening

            Shutter_2_State = m_Shutter_2_State

        End Get
    End Property

    Public ReadOnly Property Shutter_2_StateTxt As String
        '*******************************************************************
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"
                Case TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
            End Select
            Shutter_2_StateTxt = Shutter_2_StateTxt
        End Get
    End Property


    '*******************************************************************
    Public Property Shutter_2_Open As CheckState
        '*******************************************************************
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Me.Out(TOutRole.Shutter_2_Open) = CheckState.Checked And Me.Out(TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Shutter_2_Open, value)

        End Set
    End Property

    Public Property Shutter_2_Close As CheckState
        '*******************************************************************
        Get
            Shutter_2_Close = CheckState.Unchecked

            If Me.Out(TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(TOutRole.Shutter_2_Close) = CheckState.Checked Then
                Shutter_2_Close = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Shutter_2_Close, value)

        End Set
    End Property

    Public Property Shutter_2_Stop As CheckState
        '*******************************************************************
        Get
            Shutter_2_Stop = CheckState.Unchecked

            If Me.Out(TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            ' Clears both shutter 2 channels directly, without comparing against the cache and
            ' without a card-wide stop. The assigned value is ignored.
            Me.CardClearDigitalChannel(TOutRole.Shutter_2_Open)
            Me.CardClearDigitalChannel(TOutRole.Shutter_2_Close)

        End Set
    End Property

    '*******************************************************************
    Public Property TelescopeOnOff As CheckState
        '*******************************************************************
        Get
            TelescopeOnOff = CheckState.Unchecked
            ' Reads the cached output only. An Indeterminate cached value reports as Unchecked.
            If Me.Out(TOutRole.TelescopeOnOff) = CheckState.Checked Then
                TelescopeOnOff = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            ' Like the other accessory relays, the write goes through setStateOutDigitalChannel,
            ' so nothing reaches the card when the cache already shows the requested state.
            Me.setStateOutDigitalChannel(TOutRole.TelescopeOnOff, value)

        End Set
    End Property


    '*******************************************************************
    Public Property CCDOnOff As CheckState
        '*******************************************************************
        Get
            CCDOnOff = CheckState.Unchecked
            If Me.Out(TOutRole.CCDOnOff) = CheckState.Checked Then
                CCDOnOff = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.CCDOnOff, value)

        End Set
    End Property
    '*******************************************************************
    Public Property LightOnOff As CheckState
        '*******************************************************************
        Get
            LightOnOff = CheckState.Unchecked
            If Me.Out(TOutRole.LightOnOff) = CheckState.Checked Then
                LightOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.LightOnOff, value)

        End Set
    End Property
    '*******************************************************************
    Public Property FanOnOff As CheckState
        '*******************************************************************
        Get
            FanOnOff = CheckState.Unchecked
            If Me.Out(TOutRole.FanOnOff) = CheckState.Checked Then
                FanOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.FanOnOff, value)

        End Set
    End Property
    '**********************************************************************************
    Public Property REL1_OnOff As CheckState
        '*******************************************************************
        Get
            REL1_OnOff = CheckState.Unchecked
            If Me.Out(TOutRole.Rel1) = CheckState.Checked Then
                REL1_OnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Rel1, value)

        End Set
    End Property
    '*******************************************************************
    Public Property REL2_OnOff As CheckState
        '*******************************************************************
        Get
            REL2_OnOff = CheckState.Unchecked
            If Me.Out(TOutRole.Rel2) = CheckState.Checked Then
                REL2_OnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Rel2, value)

        End Set
    End Property
    '*******************************************************************
    Public Property REL3_OnOff As CheckState
        '*******************************************************************
        Get
            REL3_OnOff = CheckState.Unchecked
            If Me.Out(TOutRole.Rel3) = CheckState.Checked Then
                REL3_OnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Rel3, value)

        End Set
    End Property
    '*******************************************************************
    Public Property REL4_OnOff As CheckState
        '*******************************************************************
        Get
            REL4_OnOff = CheckState.Unchecked
            If Me.Out(TOutRole.Rel4) = CheckState.Checked Then
                REL4_OnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Rel4, value)

        End Set
    End Property
    '*******************************************************************
    Public Property Shift As CheckState
        '*******************************************************************
        Get
            Shift = CheckState.Unchecked
            ' Shift, ScopeSync, WindSync and WeatherProtect work like the relay properties, using
            ' the fixed channel numbers set in GetOutRoleFromDefSettings.
            If Me.Out(TOutRole.Shift) = CheckState.Checked Then
                Shift = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.Shift, value)

        End Set
    End Property
    Public Property ScopeSync As CheckState
        '*******************************************************************
        Get
            ScopeSync = CheckState.Unchecked
            If Me.Out(TOutRole.ScopeSync) = CheckState.Checked Then
                ScopeSync = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.ScopeSync, value)

        End Set
    End Property
    Public Property WindSync As CheckState
        '*******************************************************************
        Get
            WindSync = CheckState.Unchecked
            If Me.Out(TOutRole.WindSync) = CheckState.Checked Then
                WindSync = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.WindSync, value)

        End Set
    End Property
    Public Property WeatherProtect As CheckState
        '*******************************************************************
        Get
            WeatherProtect = CheckState.Unchecked
            If Me.Out(TOutRole.WeatherProtect) = CheckState.Checked Then
                WeatherProtect = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Me.setStateOutDigitalChannel(TOutRole.WeatherProtect, value)

        End Set
    End Property

    '*******************************************************************
    Sub CardSetDebounceTime_Counter(DebounceTime As Integer)
        '*******************************************************************
        Me.Card.SetCounterDebounceTimeExt(DebounceTime, mydome.CardError.ErrorNum)
    End Sub

    '*******************************************************************
    Sub CardSetDebounceTime_Sensors(DebounceTime As Integer)
        '*******************************************************************
        Me.Card.SetDebounceTimeInputs(DebounceTime, mydome.CardError.ErrorNum)
    End Sub

    '*******************************************************************
    Sub CardClearAllDigital()
        '*******************************************************************

        Me.Card.ClearAllDigital(mydome.CardError.ErrorNum)

    End Sub

    '*******************************************************************
    Sub CardSetDigitalChannel(Channel As TOutRole)
        '*******************************************************************
        Me.Card.SetDigitalChannel(OutRoleToOutput(Channel), mydome.CardError.ErrorNum)

    End Sub
    '*******************************************************************
    Sub CardClearDigitalChannel(Channel As TOutRole)
        '*******************************************************************

        Me.Card.ClearDigitalChannel(OutRoleToOutput(Channel), mydome.CardError.ErrorNum)

    End Sub

    '*******************************************************************
    Sub setStateOutDigitalChannel(Channel As TOutRole, state As CheckState)
        '*******************************************************************
        If Me.Out(Channel) <> state Then
            ' Writes to the card only when the cached state differs from the request. If the cache
            ' is stale because CardState_Current has not run since, a needed switch can be
            ' skipped. Indeterminate requests send nothing.
            Select Case state
                Case CheckState.Unchecked
                    Me.CardClearDigitalChannel(Channel)

                Case CheckState.Checked
                    Me.CardSetDigitalChannel(Channel)

            End Select
        End If
    End Sub


    '0 = counter
    '******************************************************************
    Sub CardResetCounter(CounterNr As Integer)
        '*******************************************************************
        Me.Card.ResetCounter(mydome.CardError.ErrorNum)

    End Sub

    Public ReadOnly Property CounterAz As Int64
        Get
            ' Returns the cached count without touching the card. It changes only when
            ' CardReadCounter runs.
            Return Me.m_CounterAz
        End Get

    End Property

    '******************************************************************
    Function CardReadCounter(CounterNr As Integer, ByVal direction As TDomeState) As Integer
        '*******************************************************************

        CardReadCounter = Me.Card.GetCounter(mydome.CardError.ErrorNum)

        ' On a failed read the last cached count is reused, and the call pauses for 100.
        If mydome.CardError.ErrorNum <> 0 Then
            CardReadCounter = Me.CounterAz
            Dome_TopLevel_Command.Pause_Soft(100)
        End If

        ' Negative counts wrap into the positive range by adding pulses per turn. With 1000 pulses
        ' per turn, -20 becomes 980.
        If CardReadCounter < 0 Then

            CardReadCounter = (My.Settings.Def_DomeAzCounterFor360 + CardReadCounter)

        End If

        ' Caches the wrapped count for CounterAz and for the fallback on the next failed read.
        Me.m_CounterAz = CardReadCounter

    End Function
    '*****************************************************************
    Property OnOffAllState As CheckState
        '*******************************************************************
        Get
            ' OnOffAllState is only stored here; setting it does not touch the card.
            Return Me.mOnOfAllState
        End Get
        Set(value As CheckState)

            Me.mOnOfAllState = value

        End Set
    End Property


    '*******************************************************************
    Public ReadOnly Property CardVersionFirmware As String
        '*******************************************************************
        Get
            ' Returned straight from the card. SavePosition compares this value against
            ' mydome.mNewFirmvareVersion.
            Return Me.Card.GetVersionFirmware(mydome.CardError.ErrorNum)
        End Get
    End Property
    '*******************************************************************
    Public ReadOnly Property CardVersionFirmwareRotary As String
        '*******************************************************************
        Get
            Return Me.Card.GetVersionFirmwareRotary(mydome.CardError.ErrorNum)
        End Get
    End Property
    '*******************************************************************
    Public ReadOnly Property CardVersionDll As String
        '*******************************************************************
        Get
            Return Me.Card.DllVersion
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    Public Property Shutter_AutoClose_Events As Integer

        Get
            Dim tmp As Byte

            ' Each bit read from the card sets one settings flag, with bits 0 to 6 matching the
            ' weights listed in the setter. Flags are only set to True, never cleared.
            tmp = Me.Card.GetAutoCloseEvents(mydome.CardError.ErrorNum)
            If Me.getBit(tmp, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If

            If getBit(tmp, 1) = CheckState.Checked Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If

            If getBit(tmp, 2) = CheckState.Checked Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If

            If getBit(tmp, 3) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If

            If getBit(tmp, 4) = CheckState.Checked Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If

            If getBit(tmp, 5) = CheckState.Checked Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If

            If getBit(tmp, 6) = CheckState.Checked Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If

            ' The card byte comes back widened to Integer.
            Return tmp
        End Get

        Set(value As Integer)

            'Returns value between 0 ... 255
            '           128 = reserved
            '            64 =   low battery main
            '            32 = Input 13 (free input)
            '            16 = Input 11 (PC link)
            '             8 = Low Rotory Voltage (low battery Shutter)
            '             4 = No Power
            '             2 = Cloud  Sensor 
            '             1 = Rain (external input)

            value = 0

            ' The incoming value is discarded and rebuilt from settings flags. Rain sensor plus
            ' no-power gives 1 + 4 = 5, and all seven flags give 127, so CByte cannot overflow.
            If My.Settings.Def_Use_Card_Rain_Sensor Then
                value = value + 1
            End If

            If My.Settings.Def_Use_Card_Cloud_Sensor Then
                value = value + 2
            End If

            If My.Settings.Def_Use_Card_NoPower_Sensor Then
                value = value + 4
            End If

            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                value = value + 8
            End If

            If My.Settings.Def_Use_Card_PCLink_Sensor Then
                value = value + 16
            End If

            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                value = value + 32
            End If

            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                value = value + 64
            End If

            Me.Card.SetAutoCloseEvents(CByte(value), mydome.CardError.ErrorNum)

        End Set


    End Property

    Property SavePosition As Boolean
        '*******************************************************************
        Get
            Return Me.mSavePosition
        End Get
        Set(value As Boolean)

            ' The position-save command is sent only when the card firmware compares greater than
            ' mydome.mNewFirmvareVersion. Otherwise the request is ignored and SavePosition keeps
            ' its previous value.
            If Me.CardVersionFirmware > mydome.mNewFirmvareVersion Then
                If value = True Then
                    Me.Card.EnablePosSave(mydome.CardError.ErrorNum)
                    Me.mSavePosition = True
                Else
                    Me.Card.DisablePosSave(mydome.CardError.ErrorNum)
                    Me.mSavePosition = False
                End If
            End If

        End Set
    End Property

    Public ReadOnly Property CardRotateCounter_Read As Int64
        Get
            Dim card_Temp_Counter As Int64

            ' The extended counter is read once. Success refreshes the cache. Failure returns the
            ' previous cached value and pauses for 100.
            card_Temp_Counter = Me.Card.GetCounterExt(mydome.CardError.ErrorNum)

            If mydome.CardError.ErrorNum = 0 Then
                CardRotateCounter_Read = card_Temp_Counter
                Me.m_CardRotateCounter = card_Temp_Counter
            Else
                CardRotateCounter_Read = Me.m_CardRotateCounter
                Dome_TopLevel_Command.Pause_Soft(100)
            End If


        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get As Int64
        Get

            ' Returns the last value stored by CardRotateCounter_Read without contacting the card.
            Return Me.m_CardRotateCounter

        End Get
    End Property

    Public Sub CardRotateCounter_Reset()
        Me.Card.ResetCounterExt(mydome.CardError.ErrorNum)
    End Sub


    Public ReadOnly Property ErrorNumStr As String
        Get

            ' Exposes the card object's own ErrorNum, returned as the property's String type; it
            ' is separate from mydome.CardError.ErrorNum.
            Return Me.Card.ErrorNum
        End Get
    End Property

    Public ReadOnly Property ErrorInfo
        Get
            Return Me.Card.ErrorInfo
        End Get
    End Property


    ' 0 = 12V are on
    ' 1 = StandBy is on
    Public Property PowerOnOff As CheckState
        '*******************************************************************

        Get
            Dim tmp As Byte
            PowerOnOff = CheckState.Unchecked
            ' Power state 0 reads as Checked and 1 as Unchecked. Any other value falls back to
            ' Unchecked.
            tmp = Me.Card.GetPowerState(mydome.CardError.ErrorNum)
            Select Case tmp
                Case 0
                    PowerOnOff = CheckState.Checked
                Case 1
                    PowerOnOff = CheckState.Unchecked
            End Select

        End Get
        Set(value As CheckState)

            ' Checked turns standby off and Unchecked turns it on. Indeterminate sends nothing.
            Select Case value
                Case CheckState.Checked
                    Me.Card.StandByOff(mydome.CardError.ErrorNum)

                Case CheckState.Unchecked
                    Me.Card.StandByOn(mydome.CardError.ErrorNum)
            End Select

        End Set
    End Property

    Public Sub SafeCommunication_Start()
        ' Safe communication is started and stopped only on explicit calls to these two methods.
        Me.Card.StartSafeCommunication(mydome.CardError.ErrorNum)
    End Sub

    Public Sub SafeCommunication_Stop()
        Me.Card.StopSafeCommunication(mydome.CardError.ErrorNum)
    End Sub

    Public ReadOnly Property Multimeter_LinkStrength
        Get
            Multimeter_LinkStrength = Me.Card.GetLinkStrength(mydome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_In
        Get
            ' Each temperature reading adds its own offset from settings. The humidity and
            ' pressure readings are returned as the card gives them.
            Multimeter_Temperature_In = Me.Card.GetTempIn(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out
        Get
            Multimeter_Temperature_Out = Me.Card.GetTempOut(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor
        Get
            Multimeter_Temperature_HumiditySensor = Me.Card.GetTempHum(mydome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity
        Get
            Multimeter_Humidity = Me.Card.GetHum(mydome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure
        Get
            Multimeter_Preassure = Me.Card.GetPressure(mydome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main
        Get
            ' Main supply readings come from the Main analog channels (2 for internal, 1 for
            ' battery). The shutter readings use the plain analog channels with the same
            ' numbering.
            Multimeter_PowerSource12V_Internal_Main = Me.Card.GetMainAnalog2(mydome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter
        Get
            Multimeter_PowerSource12V_Internal_Shutter = Me.Card.GetAnalog2(mydome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main
        Get
            Multimeter_PowerSource12V_Battery_Main = Me.Card.GetMainAnalog1(mydome.CardError.ErrorNum)
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter
        Get
            Multimeter_PowerSource12V_Battery_Shutter = Me.Card.GetAnalog1(mydome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property Input_PowerFailure As CheckState
        Get
            'store power failure for other uses

            If Me.Card.Get230(mydome.CardError.ErrorNum) = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked
            End If

            Return m_PowerFailure
        End Get
    End Property

    Public ReadOnly Property Input_ObservatorySafe As CheckState
        Get
            ' The Input_ properties read the cached inputs, so they reflect the last
            ' CardState_Current call.
            Input_ObservatorySafe = Me.Inp(TInpRole.ObservatorySafe)
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor As CheckState
        Get
            Input_RainSensor = Me.Inp(TInpRole.RainSensor)
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor As CheckState
        Get
            Input_CloudSensor = Me.Inp(TInpRole.CloudSensor)
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor As CheckState
        Get
            Input_ScopeAtHomeSensor = Me.Inp(TInpRole.ScopeAthome)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor As CheckState
        Get
            Input_FreeInputSensor = Me.Inp(TInpRole.FreeInput)
        End Get
    End Property

    Public Property Low_Battery_Treshold_Shutter As Single
        Get
            ' Both thresholds live on the card. The getters read it back, and CardOpen sets both
            ' from settings.
            Low_Battery_Treshold_Shutter = Me.Card.GetLowVoltageRotary(mydome.CardError.ErrorNum)
        End Get
        Set(value As Single)
            Me.Card.SetLowVoltageRotary(value, mydome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Low_Battery_Treshold_Dome As Single
        Get
            Low_Battery_Treshold_Dome = Me.Card.GetLowVoltageMain(mydome.CardError.ErrorNum)
        End Get
        Set(value As Single)
            Me.Card.SetLowVoltageMain(value, mydome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Relay numbers the card uses for thermostat outputs; 0 means no relay.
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

    Public Function Thermostate_RelayName_To_RelayNumber(RelayName) As Byte
        'RelayName = "Telescope", "CCD", "Light", "FAN", REL1..4
        Thermostate_RelayName_To_RelayNumber = 0


        ' Converts a relay name to a card relay number, ignoring case. An unrecognised name,
        ' including "NONE", returns the initial 0, which is none. The parameter is untyped, so
        ' ToUpper is resolved at run time.
        Select Case RelayName.ToUpper

            Case "TELESCOPE"
                Return Relays_Number_For_Thermostate.r_scope

            Case "CCD"
                Return Relays_Number_For_Thermostate.r_ccd

            Case "LIGHT"
                Return Relays_Number_For_Thermostate.r_light

            Case "FAN"
                Return Relays_Number_For_Thermostate.r_fan
            Case "REL1"
                Return Relays_Number_For_Thermostate.r_1
            Case "REL2"
                Return Relays_Number_For_Thermostate.r_2
            Case "REL3"
                Return Relays_Number_For_Thermostate.r_3
            Case "REL4"
                Return Relays_Number_For_Thermostate.r_4

            Case "REL_SHUTTER_1_OPEN"
                Return Relays_Number_For_Thermostate.r_open1
            Case "REL_SHUTTER_1_CLOSE"
                Return Relays_Number_For_Thermostate.r_close1
            Case "REL_SHUTTER_2_OPEN"
                Return Relays_Number_For_Thermostate.r_open2
            Case "REL_SHUTTER_2_CLOSE"
                Return Relays_Number_For_Thermostate.r_close2

        End Select
    End Function

    Public Function Thermostate_RelayNumber_To_RelayName(ThermostateNumber) As String

        Dim RelayName As String = "NONE"

        ' The reverse mapping to a relay name. Unmatched numbers, including 0, give "NONE", which
        ' maps back to 0 on the way in.
        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope
                RelayName = "TELESCOPE"

            Case Relays_Number_For_Thermostate.r_ccd
                RelayName = "CCD"

            Case Relays_Number_For_Thermostate.r_light
                RelayName = "LIGHT"

            Case Relays_Number_For_Thermostate.r_fan
                RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1
                RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2
                RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3
                RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4
                RelayName = "REL4"

            Case Relays_Number_For_Thermostate.r_open1
                RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1
                RelayName = "REL_SHUTTER_1_CLOSE"

            Case Relays_Number_For_Thermostate.r_open2
                RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2
                RelayName = "REL_SHUTTER_2_CLOSE"

        End Select

        Return RelayName
    End Function

    Public Function Thermostate_Mode_To_HeatingMode(mode) As String
        Thermostate_Mode_To_HeatingMode = "None"

        ' Card modes 0, 1 and 2 map to "None", "Lower" and "Biger". Any other value keeps the
        ' initial "None".
        Select Case mode
            Case 0
                Return "None"
            Case 1
                Return "Lower"
            Case 2
                Return "Biger"
        End Select
    End Function

    Public Function Thermostate_HeatingMode_To_Mode(CstrMode As String) As Byte
        ' Matching ignores case. An unrecognised string reaches the end of the function without a
        ' Return and yields 0, the same as "NONE".
        Select Case CstrMode.ToUpper
            Case "LOWER"
                Return 1
            Case "BIGER"
                Return 2
            Case "NONE"
                Return 0
        End Select
    End Function

    Public Sub Thermostats_Get_Settings_From_Card()
        ' Overwrites the thermostat settings with the values stored on the card. Relay numbers and
        ' modes are turned into names through the mapping functions.
        My.Settings.Def_Temp_In_Treshold = Me.Card.GetTherm1Val(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Me.Card.GetTherm2Val(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Me.Card.GetTherm3Val(mydome.CardError.ErrorNum)

        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm1Out1(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm2Out1(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm3Out1(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm1Out2(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm2Out2(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Me.Card.GetTherm3Out2(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Me.Card.GetTherm1Mode(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Me.Card.GetTherm2Mode(mydome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Me.Card.GetTherm3Mode(mydome.CardError.ErrorNum))

        My.Settings.Def_Temp_In_Hist = Me.Card.GetTherm1Hist(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Me.Card.GetTherm2Hist(mydome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Me.Card.GetTherm3Hist(mydome.CardError.ErrorNum)

    End Sub

    Public Sub Thermostats_Set_Settings_In_Card()
        ' Sends all three thermostats' thresholds, relays, modes and hysteresis from settings.
        ' CardOpen calls this during configuration.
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

    Public Property Shutter_1_Counter As Long
        Get

            ' With an encoder, the card's rotary counter replaces the stored count.
            If My.Settings.Def_Shutter_1_Have_Encoder Then
                Me.m_shutter_1_counter = Me.Card.GetRotaryCounter1(mydome.CardError.ErrorNum)

            Else
                ' Without an encoder, each read while opening adds 1 and each read while closing
                ' subtracts 1. The estimate therefore depends on how often this property is
                ' polled.
                If Me.Shutter_1_State = TShutterState.ShutterIsOpening Then
                    Me.m_shutter_1_counter = Me.m_shutter_1_counter + 1
                End If
                If Me.Shutter_1_State = TShutterState.ShutterIsClosing Then
                    Me.m_shutter_1_counter = Me.m_shutter_1_counter - 1
                End If
            End If

            ' A count above the known maximum becomes the new maximum and is saved to settings.
            If Me.m_shutter_1_counter > Me.m_shutter_1_Counter_MaxValue Then
                Me.m_shutter_1_Counter_MaxValue = Me.m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = Me.m_shutter_1_Counter_MaxValue
            End If

            ' closed
            If Me.Shutter_1_State = TShutterState.ShutterIsClose Then
                ' The closed sensor zeroes both the stored count and the card's rotary counter, so
                ' position restarts from 0 every time the shutter closes.
                Me.m_shutter_1_counter = 0
                Me.Card.ResetRotaryCounter1(mydome.CardError.ErrorNum)
            End If

            ' open
            If Me.Shutter_1_State = TShutterState.ShutterIsOpen Then
                ' The open sensor forces the count to the maximum. With a maximum of 500, reading
                ' while open returns 500.
                Me.m_shutter_1_counter = m_shutter_1_Counter_MaxValue

            End If

            Return Me.m_shutter_1_counter

        End Get
        Set(value As Long)
            ' Assigning 0 also resets the card's rotary counter; other values change only the
            ' stored count.
            Me.m_shutter_1_counter = value
            If value = 0 Then
                Me.Card.ResetRotaryCounter1(mydome.CardError.ErrorNum)
            End If
        End Set
    End Property

    Public Property Shutter_2_Counter As Long
        Get

            ' Shutter 2 follows the same rules as shutter 1, using its own encoder setting, rotary
            ' counter and maximum.
            If My.Settings.Def_Shutter_2_Have_Encoder Then
                Me.m_shutter_2_counter = Me.Card.GetRotaryCounter2(mydome.CardError.ErrorNum)

            Else
                If Me.Shutter_2_State = TShutterState.ShutterIsOpening Then
                    Me.m_shutter_2_counter = Me.m_shutter_2_counter + 1
                End If
                If Me.Shutter_2_State = TShutterState.ShutterIsClosing Then
                    Me.m_shutter_2_counter = Me.m_shutter_2_counter - 1
                End If
            End If


            If Me.m_shutter_2_counter > Me.m_shutter_2_Counter_MaxValue Then
                Me.m_shutter_2_Counter_MaxValue = Me.m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = Me.m_shutter_2_Counter_MaxValue
            End If

            ' closed
            If Me.Shutter_2_State = TShutterState.ShutterIsClose Then
                Me.m_shutter_2_counter = 0
                Me.Card.ResetRotaryCounter2(mydome.CardError.ErrorNum)
            End If

            ' open
            If Me.Shutter_2_State = TShutterState.ShutterIsOpen Then
                Me.m_shutter_2_counter = m_shutter_2_Counter_MaxValue

            End If

            Return Me.m_shutter_2_counter

        End Get
        Set(value As Long)
            Me.m_shutter_2_counter = value
            If value = 0 Then
                Me.Card.ResetRotaryCounter2(mydome.CardError.ErrorNum)
            End If
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Counter_Get As Long
        '*******************************************************************
        Get
            ' Returns the stored count without stepping it or touching the card, unlike
            ' Shutter_1_Counter.
            Return Me.m_shutter_1_counter
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get As Long
        '*******************************************************************
        Get
            Return Me.m_shutter_2_counter
        End Get
    End Property

    Public Property Shutter_1_Counter_MaxValue As Long
        '*******************************************************************
        Get
            Return Me.m_shutter_1_Counter_MaxValue
        End Get
        Set(value As Long)
            ' A maximum of 0 is stored as 1, so the degree properties never divide by zero through
            ' this setter.
            If value = 0 Then value = 1
            Me.m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue As Long
        '*******************************************************************
        Get
            Return Me.m_shutter_2_Counter_MaxValue
        End Get
        Set(value As Long)
            If value = 0 Then value = 1
            Me.m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Degrees_Position As Double
        '*******************************************************************
        Get
            If Me.m_shutter_1_Counter_MaxValue = 0 Then
                Return 0
            Else
                ' Scales the count linearly to degrees. With a 90-degree maximum opening, count
                ' 250 and maximum 500, the result is 45.
                Return Me.m_shutter_1_MaxOpening_Degree * (Me.m_shutter_1_counter / Me.m_shutter_1_Counter_MaxValue)
            End If
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position As Double
        '*******************************************************************
        Get
            If Me.m_shutter_2_Counter_MaxValue = 0 Then
                Return 0
            Else
                Return Me.m_shutter_2_MaxOpening_Degree * (Me.m_shutter_2_counter / Me.m_shutter_2_Counter_MaxValue)
            End If
        End Get
    End Property


    Public Property Shutters_Config As Byte
        '*******************************************************************
        'use two shutters
        'Shutter powered by its own cable instead of being powered by output
        Get
            Dim tmp As Byte
            ' Bit 0 of the card byte sets the two-shutter flag. Bit 1 set means the shutters are
            ' not cable-powered. Both flags are written either way.
            tmp = Me.Card.GetShutterConfig(mydome.CardError.ErrorNum)

            If Me.getBit(tmp, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False
            End If

            If Me.getBit(tmp, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True
            End If

            Return tmp
        End Get
        Set(value As Byte)

            ' bit0 = useTwoShutters 
            ' bit 1 = shutter are not powered by cable

            value = 0
            ' The incoming value is discarded and rebuilt from settings. Two shutters that are not
            ' cable-powered give 1 + 2 = 3.
            If My.Settings.Def_Use_Two_Shutters Then
                value = value + 1
            End If

            If My.Settings.Def_Shutter_Powered_By_Cable = False Then
                value = value + 2
            End If

            Me.Card.SetShutterConfig(value, mydome.CardError.ErrorNum)

        End Set

    End Property

    Public Sub Shutters_Set_Auto_Close_Order()
        Dim tmp As Byte = 0

        ' Maps the two close-sequence settings to an order code from 0 to 3. "1" then "2" gives 2,
        ' "2" then "1" gives 3, and any pair not listed keeps 0.
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then tmp = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then tmp = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then tmp = 1


        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then tmp = 0
        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then tmp = 1
        If My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then tmp = 2

        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none" Then tmp = 1
        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1" Then tmp = 3
        If My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2" Then tmp = 3

        Me.Card.SetAutoCloseOrder(tmp, mydome.CardError.ErrorNum)
    End Sub

    Public Sub FullSystemCal()
        Dim AzCounter As UInteger
        Dim Status As Single

        ' Starts calibration on the card, then blocks while polling the card status until it reads
        ' 0.
        Me.Card.FullSystemCal(mydome.CardError.ErrorNum)

        Do

            ' Status starts at 0, so the first poll runs at once. Each later poll waits 200 first.
            If Status <> 0 Then
                Dome_TopLevel_Command.Pause_Soft(200)
            End If

            Status = Me.Card.GetStatus(mydome.CardError.ErrorNum)

        Loop Until Status = 0

        ' Shows the calibrated pulses per turn. On OK, the value is read from the card again and
        ' saved to settings; Cancel leaves the settings unchanged.
        AzCounter = Me.Card.GetImpPerTurn(mydome.CardError.ErrorNum)
        If MsgBox("Calibration Done" & vbNewLine _
                  & "Do you want to save new Az Counter for 360° value=" & AzCounter.ToString, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            My.Settings.Def_DomeAzCounterFor360 = Me.Card.GetImpPerTurn(mydome.CardError.ErrorNum)

        End If

    End Sub

    Public ReadOnly Property IsFullSystemCalReq As Boolean
        Get
            ' Passes the card's answer through unchanged. Nothing here starts calibration when it
            ' is True.
            Return Me.Card.IsFullSystemCalReq(mydome.CardError.ErrorNum)
        End Get
    End Property

End Class
