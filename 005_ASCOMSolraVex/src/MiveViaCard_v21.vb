' Drives one USB dome-control card through a library object: CardOpen opens the device and pushes
' saved settings into it, and the other members then send commands and read values. Reading
' CardState_Current fetches the card's packed digital word into CardState and decodes it into the
' mInp and mOut caches. The dome, shutter and relay properties read those caches, so their answers
' are only as fresh as the last CardState_Current call. Card calls pass myDome.CardError.ErrorNum,
' which the code then checks to fall back on cached values or to treat the card as missing.
' Several members copy settings between the card and My.Settings in either direction.
Option Strict Off

Imports System.Windows.Forms

Public Class MiveViaCard_v21


    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v21

    ''' <summary>
    ''' Default label for each input, indexed by TInpRole value, with index 0 left empty; mInputName
    ''' starts out as this very array.
    ''' </summary>
    Public DefInputName As String() = New String() {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}

    ''' <summary>
    ''' Default relay and function labels, 19 entries with index 0 empty, indexed by TOutRole value
    ''' through OutputName.
    ''' </summary>
    Public DefOutputName As String() = New String() {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}


    ''' <summary>
    ''' Cached inputs and outputs decoded from CardState. CardInit and CardState_Current fill
    ''' indexes 1..13 and 1..18, so index 0 keeps its default, Unchecked.
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Arrays are reference types, so these fields share the Def arrays rather than copying them. A
    ''' name written through InputName or OutputName, including by the name-loading methods below,
    ''' also shows up in DefInputName or DefOutputName.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName
    ''' <summary>
    ''' Per-role tables loaded from settings. mInpRole picks which hardware input bit backs a role
    ''' in GetInput, and mOutRole gives the channel number sent to the card for a role.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole


    Private Card As New DCMlib_3_51.DCMClass_3_51
    ''' <summary>
    ''' Held as Object and used as a count of 0 or 1. CardInit sets it to 1 after a successful open,
    ''' CardOpen and CardClose put it back to 0, and 0 is what CardStateTxt, FTDIDeviceName and
    ''' CardExists treat as no card.
    ''' </summary>
    Private CardCounts As Object = 0 '                                  found how many cards
    Private CardList(63)() As Byte

    ''' <summary>
    ''' Last packed digital word from the card. The Inp and Out bit properties below decode it, so
    ''' they reflect the most recent CardState_Current read, or the CardStateOld value copied in
    ''' when that read failed.
    ''' </summary>
    Private CardState As UInt64 = 0
    Private CardStateCurrent As UInt64 = 0
    Private CardStateOld As UInt64 = 0

    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction

    ''' <summary>
    ''' Dome_State and the shutter State fields keep the result of the last DomeState or
    ''' Shutter_N_State evaluation, and the matching StateTxt properties read them without
    ''' recomputing. The Command fields hold what callers store; DomeState also consults
    ''' Dome_Command.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop


    ' flags for Cancel / OnOfAllRelay'no Cancel / OnOfRelayAtPowerOn 
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Last azimuth count from CardReadCounter, returned again when a card read fails and exposed
    ''' through CounterAz.
    ''' </summary>
    Private m_CounterAz As Long = 0 ' CurrentAz
    Private mSavePosition As Boolean = True
    ''' <summary>
    ''' Last good value from CardRotateCounter_Read, reused on a failed read and returned by
    ''' CardRotateCounter_Get.
    ''' </summary>
    Private m_CardRotateCounter As Long = 0 ' CurrentAz
    ''' <summary>
    ''' Written only by Input_PowerFailure and returned by Inp12, so the cached power-failure input
    ''' changes only after Input_PowerFailure has been read.
    ''' </summary>
    Private m_PowerFailure = CheckState.Unchecked
    ''' <summary>
    ''' Shutter positions in counter units; they start from saved settings and are moved by the
    ''' Shutter_N_Counter getters.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter

    ''' <summary>
    ''' Counter value treated as fully open. The counter getters raise it, and save it back to
    ''' settings, when they see a larger count.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    ''' <summary>
    ''' Opening angle at full travel, used by Shutter_N_Degrees_Position to turn a count into
    ''' degrees.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree


    ''' <summary>
    ''' Overwrites the labels of 14 relay roles from settings and gives the last four roles fixed
    ''' text. Because mOutputName shares the DefOutputName array, the defaults change too.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        '' Out Names
        'DefOutputName R1
        Me.OutputName(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01

        'DefOutputName R2
        Me.OutputName(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02

        'DefOutputName R3
        Me.OutputName(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03

        'DefOutputName R4
        Me.OutputName(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04

        'DefOutputName R5
        Me.OutputName(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05

        'DefOutputName R6
        Me.OutputName(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06

        'DefOutputName R7
        Me.OutputName(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07

        'DefOutputName R8
        Me.OutputName(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08

        Me.OutputName(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        Me.OutputName(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        Me.OutputName(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        Me.OutputName(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Name_12

        Me.OutputName(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        Me.OutputName(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14


        Me.OutputName(CardIo.TOutRole.Shift) = "Shift"
        Me.OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        Me.OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        Me.OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"


    End Sub
    ''' <summary>
    ''' Seven input labels come from settings; every other role keeps whatever mInputName already
    ''' holds.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        ' Inp Name
        Me.InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        Me.InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        Me.InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        Me.InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        Me.InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05

        Me.InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        Me.InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub
    ''' <summary>
    ''' Fills the role-to-channel table used by OutRoleToOutput; the value stored for a role is the
    ''' channel number passed to the card when that role is set or cleared. Shift, ScopeSync,
    ''' WindSync and WeatherProtect get fixed channels 29 to 32 instead of settings.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()
        'to zla implementacja
        Me.OutRole(CardIo.TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        Me.OutRole(CardIo.TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW
        Me.OutRole(CardIo.TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        Me.OutRole(CardIo.TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close
        Me.OutRole(CardIo.TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        Me.OutRole(CardIo.TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        Me.OutRole(CardIo.TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        Me.OutRole(CardIo.TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off

        Me.OutRole(CardIo.TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        Me.OutRole(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        Me.OutRole(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        Me.OutRole(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4

        Me.OutRole(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        Me.OutRole(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close


        Me.OutRole(CardIo.TOutRole.Shift) = 29 '29 - Shift
        Me.OutRole(CardIo.TOutRole.ScopeSync) = 30 '30 - Scope sync
        Me.OutRole(CardIo.TOutRole.WindSync) = 31 '31 - Wind sync
        Me.OutRole(CardIo.TOutRole.WeatherProtect) = 32
    End Sub

    ''' <summary>
    ''' Fills the input role table that GetInput consults; the value stored for a role decides which
    ''' InpN bit property is read for it.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        Me.InpRole(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        Me.InpRole(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        Me.InpRole(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home
        Me.InpRole(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        Me.InpRole(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close

        Me.InpRole(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        Me.InpRole(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close
        Me.InpRole(CardIo.TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home
        Me.InpRole(CardIo.TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        Me.InpRole(CardIo.TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor
        Me.InpRole(CardIo.TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        Me.InpRole(CardIo.TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure

        Me.InpRole(CardIo.TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input

    End Sub

    ''' <summary>
    ''' Clears both caches, loads roles and names, then opens the device when CardCounts is 0. It
    ''' returns CardCounts; CardOpen does not use this return value and reads CardCounts itself.
    ''' </summary>
    Private Function CardInit()


        For i = 1 To 13
            Me.Inp(i) = CheckState.Unchecked
        Next
        For i = 1 To 18
            Me.Out(i) = CheckState.Unchecked
        Next i

        '--Role
        GetInputRoleFromDefSettings()

        GetOutRoleFromDefSettings()

        ' USB Card Names
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
        ' End Persistent Data Declaration

        If Me.CardCounts = 0 Then 'Not yet been opened
            Card.OpenDevice(myDome.CardError.ErrorNum)  'indicator found that we try to open device

        End If

        ' A zero error code after the open marks the card present by setting the count to 1; a
        ' nonzero code leaves CardCounts as it was.
        If myDome.CardError.ErrorNum = 0 Then
            Me.CardCounts = 1 ' uwaga, nie bardzo to trzyma sens
        End If

        Return CardCounts

    End Function

    ''' <summary>
    ''' Impulses per full dome turn, stored in the card itself. Each get and each set is a card
    ''' call, with no copy kept here. CardOpen sets it from Def_DomeAzCounterFor360, and
    ''' FullSystemCal reads back the value the card measured.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInt32
        Get
            Return Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        End Get
        Set(ByVal value As UInt32)
            Card.SetImpPerTurn(value, myDome.CardError.ErrorNum)
        End Set
    End Property

    ''' <summary>
    ''' Opens the card if needed. Then, only when a card is counted and the shared error number is
    ''' 0, it pushes the saved configuration into the card in the order below. It ends by storing
    ''' error 100 when no card is counted, which CardCriticalErrors treats as critical, and returns
    ''' the count.
    ''' </summary>
    Public Function CardOpen()  ' returns number of connected cards
        If Me.CardCounts = 0 Then
            CardInit()
        End If
        If Me.CardCounts > 0 Then
            If myDome.CardError.ErrorNum = 0 Then
                ' The azimuth counter limits are sent before the impulses-per-turn value and the
                ' home position, both of which are derived from Def_DomeAzCounterFor360.
                Card.SetCounterMaxExt(My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMinExt(My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                Me.DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
                Card.SetStopTime(My.Settings.Def_DomeStopPause, myDome.CardError.ErrorNum)
                ' The card takes the home sensor position as an impulse count measured back from
                ' the full-turn count. With 3600 impulses per turn and home at 90°, one impulse is
                ' 0.1°, 90° is 900 impulses, and the card gets 3600 - 900 = 2700. The home angle
                ' must stay within 0..360 so the result is not negative, and the result is limited
                ' to a Short (at most 32767) for the CShort below.
                Dim HomeDome As UInt32 = My.Settings.Def_DomeAzCounterFor360 - (My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))
                Card.SetHomeSensorPosition(CShort(Math.Min(HomeDome, CUInt(Short.MaxValue))), myDome.CardError.ErrorNum)
                ' The value written here is ignored; the Shutters_Config setter builds the card's
                ' shutter configuration from My.Settings.
                Me.Shutters_Config = 0
                ' Sends the shutter close order and then the thermostat setup from settings; those
                ' methods hold the encodings.
                Shutters_Set_Auto_Close_Order()


                Thermostats_Set_Settings_In_Card()

                ' The azimuth counter input and the other sensor inputs get separate debounce
                ' times.
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)

                ' The auto-close time is five times the setting, so a setting of 12 sends 60.
                ' CByte throws OverflowException for values above 255, which any setting above 51
                ' produces.
                Dim time As Integer = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Card.SetAutoCloseTime(CByte(time), myDome.CardError.ErrorNum)

                ' Both battery thresholds go through the properties below, which write them
                ' straight to the card.
                Low_Battery_Treshold_Dome = My.Settings.Def_Low_Battery_Treshold_Dome
                Low_Battery_Treshold_Shutter = My.Settings.Def_Low_Battery_Treshold_Shutter

                ' Read for its side effect: the getter turns on each My.Settings auto-close option
                ' whose bit the card reports as set.
                Dim autoCloseEvents = Shutter_AutoClose_Events

                '' działa jeśli mam pewność, że już nie nastąpi nigdy zwarcie			
                If My.Settings.Def_Card_NegHomeSensor Then
                    ' Sends 1 or 0 as the home sensor's active level, following
                    ' Def_Card_NegHomeSensor.
                    Card.NegHomeSensorActiveState(1, myDome.CardError.ErrorNum)
                Else
                    Card.NegHomeSensorActiveState(0, myDome.CardError.ErrorNum)
                End If

                ' Stops any movement the card may be running before logging is configured and the
                ' method returns.
                Card.Stop(myDome.CardError.ErrorNum) ' to stop possible move

                ' The library logs to whatever file name myDome.log.GetLogFileName returns for
                ' these two arguments, and Def_Log_Enable switches that logging on or off.
                Card.LoggingPath = CStr(myDome.log.GetLogFileName("c:\MiveVia\MiveViaUSBCard_LowLevel_Log.txt", "MiveViaUSBCard_LowLevel_Log.txt"))
                Card.LoggingEnable = My.Settings.Def_Log_Enable
            End If

        Else
            ' Reached when CardInit did not count a card; the count is forced to 0, so the check
            ' below stores the error number.
            Me.CardCounts = 0
        End If
        If Me.CardCounts = 0 Then
            myDome.CardError.ErrorNum = 100
        End If
        Return Me.CardCounts
    End Function
    ''' <summary>
    ''' Closes the device only when a card is counted and the shared error number is not &amp;H14.
    ''' Otherwise CardCounts is left as it is.
    ''' </summary>
    Public Sub CardClose()
        If Me.CardCounts > 0 And myDome.CardError.ErrorNum <> &H14 Then
            Card.CloseDevice(myDome.CardError.ErrorNum)
            Me.CardCounts = 0
        End If

    End Sub


    ''' <summary>
    ''' Default indexer: the role stored in InpRole(i) picks which InpN bit property to read, so
    ''' reconfiguring roles moves a logical input to another hardware bit. A role outside the listed
    ''' cases returns the CheckState default, Unchecked.
    ''' </summary>
    Private Default ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Select Case Me.InpRole(i)
                Case CardIo.TInpRole.AzCounter : Return Inp1
                Case CardIo.TInpRole.RotateCCW : Return Inp2
                Case CardIo.TInpRole.AtHome : Return Inp3
                Case CardIo.TInpRole.Shutter_1_Open : Return Inp4
                Case CardIo.TInpRole.Shutter_1_Close : Return Inp5
                Case CardIo.TInpRole.Shutter_2_Open : Return Inp6
                Case CardIo.TInpRole.Shutter_2_Close : Return Inp7
                Case CardIo.TInpRole.ScopeAthome : Return Inp8
                Case CardIo.TInpRole.RainSensor : Return Inp9
                Case CardIo.TInpRole.CloudSensor : Return Inp10
                Case CardIo.TInpRole.ObservatorySafe : Return Inp11
                Case CardIo.TInpRole.PowerFailure : Return Inp12
                Case CardIo.TInpRole.FreeInput : Return Inp13
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike GetInput, the role is matched directly, with no lookup in OutRole. The bit properties
    ''' therefore fix which CardState bit reports each output, while OutRole decides only the
    ''' channel that is written.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Select Case i
                Case CardIo.TOutRole.RotateCCW : Return Out1
                Case CardIo.TOutRole.RotateCW : Return Out2
                Case CardIo.TOutRole.Shutter_1_Open : Return Out3
                Case CardIo.TOutRole.Shutter_1_Close : Return Out4
                Case CardIo.TOutRole.TelescopeOnOff : Return Out5
                Case CardIo.TOutRole.CCDOnOff : Return Out6
                Case CardIo.TOutRole.LightOnOff : Return Out7
                Case CardIo.TOutRole.FanOnOff : Return Out8
                Case CardIo.TOutRole.Rel1 : Return Out9
                Case CardIo.TOutRole.Rel2 : Return Out10
                Case CardIo.TOutRole.Rel3 : Return Out11
                Case CardIo.TOutRole.Rel4 : Return Out12

                Case CardIo.TOutRole.Shutter_2_Open : Return Out13
                Case CardIo.TOutRole.Shutter_2_Close : Return Out14
                Case CardIo.TOutRole.Shift : Return Out15
                Case CardIo.TOutRole.ScopeSync : Return Out16
                Case CardIo.TOutRole.WindSync : Return Out17
                Case CardIo.TOutRole.WeatherProtect : Return Out18
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Turns a role into the channel number sent to the card; for example, Shift gives 29 from the
    ''' table filled in GetOutRoleFromDefSettings.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Return Me.OutRole(i) 'OutRole
    End Function

#Region "obsluga bitow"
    ''' <summary>
    ''' Inputs sit in CardState bits 12 to 19, 26, 27 and 32: AzCounter is bit 12, AtHome 13,
    ''' shutter 1 open and close 14 and 15, free input 16, scope at home 17, observatory safe 18,
    ''' cloud 19, shutter 2 open and close 26 and 27, and rain 32. A state of 4096 has only bit 12
    ''' set, so Inp1 is Checked and every other bit-backed input is Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState

        Get
            Return getBit(Me.CardState, 12)
        End Get

    End Property
    Private ReadOnly Property Inp2() As CheckState

        Get
            Return CheckState.Unchecked
        End Get

    End Property
    Private ReadOnly Property Inp3() As CheckState

        Get
            Return getBit(Me.CardState, 13)
        End Get

    End Property
    Private ReadOnly Property Inp4() As CheckState

        Get
            Return getBit(Me.CardState, 14)
        End Get

    End Property
    Private ReadOnly Property Inp5() As CheckState

        Get
            Return getBit(Me.CardState, 15)
        End Get

    End Property
    Private ReadOnly Property Inp6() As CheckState

        Get
            Return getBit(Me.CardState, 26)
        End Get

    End Property
    Private ReadOnly Property Inp7() As CheckState

        Get
            Return getBit(Me.CardState, 27)
        End Get

    End Property
    Private ReadOnly Property Inp8() As CheckState

        Get
            Return getBit(Me.CardState, 17)
        End Get

    End Property
    Private ReadOnly Property Inp9() As CheckState

        Get
            Return getBit(Me.CardState, 32)
        End Get

    End Property
    Private ReadOnly Property Inp10() As CheckState

        Get
            Return getBit(Me.CardState, 19)
        End Get

    End Property
    Private ReadOnly Property Inp11() As CheckState

        Get
            Return getBit(Me.CardState, 18)
        End Get

    End Property


    ''' <summary>
    ''' Not taken from CardState; it returns the value Input_PowerFailure last stored from its own
    ''' card call.
    ''' </summary>
    Private ReadOnly Property Inp12() As CheckState 'Power 230V


        Get
            Return m_PowerFailure
        End Get

    End Property
    Private ReadOnly Property Inp13() As CheckState

        Get
            Return getBit(Me.CardState, 16)
        End Get

    End Property


    ''' <summary>
    ''' Outputs use bits 0 to 7, 20 to 25 and 28 to 31. Bits 4 to 7 run in reverse role order: fan
    ''' is bit 4, light 5, CCD 6 and telescope 7.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState

        Get
            Return getBit(Me.CardState, 0)
        End Get

    End Property
    Private ReadOnly Property Out2() As CheckState

        Get
            Return getBit(Me.CardState, 1)
        End Get

    End Property
    Private ReadOnly Property Out3() As CheckState

        Get
            Return getBit(Me.CardState, 2)
        End Get

    End Property
    Private ReadOnly Property Out4() As CheckState

        Get
            Return getBit(Me.CardState, 3)
        End Get

    End Property
    Private ReadOnly Property Out5() As CheckState

        Get
            Return getBit(Me.CardState, 7)
        End Get

    End Property
    Private ReadOnly Property Out6() As CheckState

        Get
            Return getBit(Me.CardState, 6)
        End Get

    End Property
    Private ReadOnly Property Out7() As CheckState

        Get
            Return getBit(Me.CardState, 5)
        End Get

    End Property
    Private ReadOnly Property Out8() As CheckState

        Get
            Return getBit(Me.CardState, 4)
        End Get

    End Property
    ''' <summary>
    ''' Rel1 to Rel4 are bits 20 to 23 and shutter 2 open and close are 24 and 25, then Shift,
    ''' ScopeSync, WindSync and WeatherProtect use 28 to 31.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState

        Get
            Return getBit(Me.CardState, 20)
        End Get

    End Property
    Private ReadOnly Property Out10() As CheckState

        Get
            Return getBit(Me.CardState, 21)
        End Get

    End Property
    Private ReadOnly Property Out11() As CheckState

        Get
            Return getBit(Me.CardState, 22)
        End Get

    End Property
    Private ReadOnly Property Out12() As CheckState

        Get
            Return getBit(Me.CardState, 23)
        End Get

    End Property
    Private ReadOnly Property Out13() As CheckState

        Get
            Return getBit(Me.CardState, 24)
        End Get

    End Property
    Private ReadOnly Property Out14() As CheckState

        Get
            Return getBit(Me.CardState, 25)
        End Get

    End Property
    Private ReadOnly Property Out15() As CheckState

        Get
            Return getBit(Me.CardState, 28)
        End Get

    End Property
    Private ReadOnly Property Out16() As CheckState

        Get
            Return getBit(Me.CardState, 29)
        End Get

    End Property
    Private ReadOnly Property Out17() As CheckState

        Get
            Return getBit(Me.CardState, 30)
        End Get

    End Property
    Private ReadOnly Property Out18() As CheckState

        Get
            Return getBit(Me.CardState, 31)
        End Get

    End Property
#End Region
#Region "CardStateMesage"
    Public ReadOnly Property CardName() As Object
        Get
            Return ("MiveViaUSBCard v2.1")
        End Get
    End Property
    ''' <summary>
    ''' Adds the port the library reports while a card is counted; with no card counted, no port is
    ''' queried.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If Me.CardCounts > 0 Then
                Return CardName & " at port: " & Card.GetPortCom(myDome.CardError.ErrorNum)
            Else
                Return CardName & " not found"
            End If
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Raw access to the input cache by role index. Values written here are replaced on the next
    ''' CardState_Current read and never reach the hardware.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return Me.mInp(i)
        End Get
        Set(ByVal value As CheckState)
            Me.mInp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Output cache. setStateOutDigitalChannel compares against it to decide whether a command is
    ''' sent, so how fresh it is decides what reaches the card.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return Me.mOut(i)
        End Get
        Set(ByVal value As CheckState)
            Me.mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Indexes by role value; an index past the array, above 13 for inputs or 18 for outputs,
    ''' raises IndexOutOfRangeException.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return Me.mInputName(i)
        End Get
        Set(ByVal value As String)
            Me.mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return Me.mOutputName(i)
        End Get
        Set(ByVal value As String)
            Me.mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the role tables filled from settings; GetInput and OutRoleToOutput show how each table
    ''' is used.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole 
        Get
            Return Me.mInpRole(i)
        End Get
        Set(ByVal value As CardIo.TInpRole)
            Me.mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole 
        Get
            Return Me.mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            Me.mOutRole(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads roles and names from settings without any card call. New roles take effect at the
    ''' next CardState_Current decode or channel command.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub


    ''' <summary>
    ''' Depends on CardCounts alone; unlike CardExists, it ignores the shared error number.
    ''' </summary>
    Public ReadOnly Property CardStateTxt() As String
        Get
            If Me.CardCounts = 0 Then
                Return "MiveViaUSB Card ver. 2.1 not found"
            Else
                Return "MiveViaUSB Card ver. 2.1 connected"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Codes 1, 2, 3 and &amp;H64 count as critical. &amp;H64 is 100, the value CardOpen stores
    ''' when no card is counted, so a failed open makes this return True.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean ' Check if errors like lost connection / card not connected occured
        Dim LErrors As Boolean = False
        If myDome.CardError.ErrorNum = 1 _
        Or myDome.CardError.ErrorNum = 2 _
        Or myDome.CardError.ErrorNum = 3 _
        Or myDome.CardError.ErrorNum = (&H64) Then
            LErrors = True
        End If
        Return LErrors
    End Function

    ''' <summary>
    ''' True only when a card is counted and the current error number is not critical;
    ''' CardState_Current checks this before it reads the card.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get
            CardExists = False
            If Me.CardCounts > 0 Then
                CardExists = True
                If CardCriticalErrors() = True Then ' seems that card was disconected
                    CardExists = False
                End If
            End If
            CardExists = CardExists
        End Get
    End Property

#Region "NetStandard compatibility for VBA"
    ''' <summary>
    ''' Byte-indexed forms of InputName and OutputName for callers that cannot pass the enum types;
    ''' the byte is cast straight to the role value.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return Me.InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            Me.InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property
    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return Me.OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            Me.OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Splits the value into 64 bits through BitConverter.GetBytes and BitArray, where BitArray
    ''' index n is bit n of the value on a little-endian machine. Bit numbers 0 to 63 give Checked
    ''' or Unchecked. A bit number above 64 skips the assignment, and the function returns its
    ''' default, Unchecked. Byte arguments widen to Long, so bits 8 and up read as Unchecked.
    ''' </summary>
    Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim CardStateBits As Collections.BitArray = New Collections.BitArray(BitConverter.GetBytes(value))

        If CardStateBits.Length >= BitNumber Then
            If CardStateBits.Item(BitNumber) = True Then
                getBit = CheckState.Checked
            Else
                getBit = CheckState.Unchecked
            End If
        End If
    End Function


    ' ------------ dome -------------------------------------------
    Public Property CardState_Old() As UInt64
        Get
            ' CardStateOld is the fallback word used when a digital read fails. This property is
            ' the only place in the class that writes it, so callers must set it.
            Return Me.CardStateOld
        End Get
        Set(ByVal value As UInt64)
            Me.CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' Reading this property is what refreshes the caches: it fetches the digital word, then
    ''' decodes 18 outputs and 13 inputs into mOut and mInp. When no card exists, it returns 0 and
    ''' leaves the caches untouched.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As UInt64
        Get
            Me.CardState = 0
            If Me.CardExists Then

                Me.CardState = Card.GetAllDigitalExt(myDome.CardError.ErrorNum)
                ' On a failed read, the word from CardState_Old is used instead after a
                ' Pause_Soft(100) wait, and decoding still runs on that word.
                If myDome.CardError.ErrorNum <> 0 Then
                    Me.CardState = Me.CardStateOld
                    Pause_Soft(100)
                End If

                For i = 1 To 18
                    Me.Out(i) = Me.GetOutput(i)
                Next i

                ' Inputs are decoded through the Default GetInput indexer, so each role takes its
                ' value from the bit its InpRole entry selects.
                For i = 1 To 13
                    Me.Inp(i) = Me.GetInput(i)

                Next i
            End If


            Return Me.CardState
        End Get
    End Property

    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Me.Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Me.Dome_Command = value
        End Set
    End Property
    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Me.Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Me.Dome_Command_Old = value
        End Set
    End Property
    ''' <summary>
    ''' Checks run in sequence and the last match wins. RotateTo applies when that is the command,
    ''' then CCW, CW and Stop come from the output cache, and error &amp;H70 overrides them all as
    ''' DomeOnStanBy. With both rotate outputs on, none of CCW, CW or Stop holds, so the result is
    ''' RotateTo if commanded and DomeUnknown otherwise. The result is stored for DomeStateTxt.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Me.Dome_State = CardIo.TDomeState.DomeUnknown
            If Me.DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                Me.Dome_State = CardIo.TDomeState.DomeRotateTo
            End If

            If Me.DomeRotateCCW = CheckState.Checked Then
                Me.Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If
            If Me.DomeRotateCW = CheckState.Checked Then
                Me.Dome_State = CardIo.TDomeState.DomeRotateCW
            End If
            If Me.DomeStop = CheckState.Checked Then
                Me.Dome_State = CardIo.TDomeState.DomeStop
            End If
            If myDome.CardError.ErrorNum = (&H70) Then
                Me.Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If

            Return Me.Dome_State
        End Get

    End Property

    ''' <summary>
    ''' Uses the state stored by the last DomeState read instead of evaluating it, so read DomeState
    ''' first. DomeUnknown shows as Card Error.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            Dim StateInfo As String = ""
            Select Case Me.Dome_State
                Case CardIo.TDomeState.DomeStop : StateInfo = "Stop"
                Case CardIo.TDomeState.DomeRotateCW : StateInfo = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW : StateInfo = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo : StateInfo = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy : StateInfo = "StandBy"
                Case CardIo.TDomeState.DomeFindHome : StateInfo = "FindHome"
                Case CardIo.TDomeState.DomeUnknown : StateInfo = "Card Error"
            End Select
            Return StateInfo
        End Get
    End Property
    Public Sub FindHome()
        Card.FindHome(myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Reports CCW only when that output is on and the CW output is off in the cache. Setting it
    ''' sends the change through setStateOutDigitalChannel.
    ''' </summary>
    Public Property DomeRotateCCW() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If
            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property


    Public Property DomeRotateCW() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If
            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property
    ''' <summary>
    ''' Reports Stop when neither rotate output is on. Setting any value, Unchecked included, sends
    ''' Card.Stop and leaves the cache as it is.
    ''' </summary>
    Public Property DomeStop() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get

        Set(ByVal value As System.Windows.Forms.CheckState)
            Card.Stop(myDome.CardError.ErrorNum)

        End Set
    End Property


    ''' <summary>
    ''' Clamps the distance to 0..65535 before the UInt16 conversion, so 70000 becomes 65535, -5
    ''' becomes 0, and Convert.ToUInt16 cannot overflow. Only the CW and CCW directions send a
    ''' command; any other direction does nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)


        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(DeltaAzCounter, myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(DeltaAzCounter, myDome.CardError.ErrorNum)
        End Select
    End Sub

    ' ------------ shutter -------------------------------------------
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Me.m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Me.m_Shutter_1_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Checks run in sequence and the last match wins: Stop, open sensor, closed sensor, closing
    ''' output, then opening output. A running motor therefore outranks the end sensors; with the
    ''' open output on and the open sensor set, the result is ShutterIsOpening. If nothing matches,
    ''' ShutterUnknown stays. The result is stored for Shutter_1_StateTxt.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            Me.m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown
            If Me.Shutter_1_Stop() <> CheckState.Unchecked Then Me.m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            If Me.Inp(CardIo.TInpRole.Shutter_1_Open) <> CheckState.Unchecked Then Me.m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            If Me.Inp(CardIo.TInpRole.Shutter_1_Close) <> CheckState.Unchecked Then Me.m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            If Me.Shutter_1_Close <> CheckState.Unchecked Then Me.m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            If Me.Shutter_1_Open <> CheckState.Unchecked Then Me.m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            Return Me.m_Shutter_1_State
        End Get
    End Property
    ''' <summary>
    ''' Reads the state saved by the last Shutter_1_State evaluation; a value outside the listed
    ''' cases shows Shutter Error.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Dim StateInfo As String = "Shutter Error"
            Select Case Me.m_Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen : StateInfo = "Open"
                Case CardIo.TShutterState.ShutterIsClose : StateInfo = "Close"
                Case CardIo.TShutterState.ShutterStop : StateInfo = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing : StateInfo = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening : StateInfo = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown : StateInfo = "Shutter Error"
            End Select

            Shutter_1_StateTxt = StateInfo
        End Get
    End Property


    ''' <summary>
    ''' Reports Checked only when the open output is on and the close output is off. With both
    ''' outputs on, the shutter reads as none of Open, Close or Stop.
    ''' </summary>
    Public Property Shutter_1_Open() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property
    ''' <summary>
    ''' Setting any value clears both outputs, close first, through setStateOutDigitalChannel, then
    ''' sends Card.Stop.
    ''' </summary>
    Public Property Shutter_1_Stop() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Card.Stop(myDome.CardError.ErrorNum)
        End Set
    End Property

    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Me.m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            Me.m_Shutter_2_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Same precedence and storage as Shutter_1_State, using the shutter 2 sensors and outputs.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            Me.m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown
            If Me.Shutter_2_Stop() <> CheckState.Unchecked Then Me.m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            If Me.Inp(CardIo.TInpRole.Shutter_2_Open) <> CheckState.Unchecked Then Me.m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            If Me.Inp(CardIo.TInpRole.Shutter_2_Close) <> CheckState.Unchecked Then Me.m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            If Me.Shutter_2_Close <> CheckState.Unchecked Then Me.m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            If Me.Shutter_2_Open <> CheckState.Unchecked Then Me.m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            Return Me.m_Shutter_2_State
        End Get
    End Property
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Dim StateInfo As String = "Shutter Error"
            Select Case Me.m_Shutter_2_State
                Case CardIo.TShutterState.ShutterIsOpen : StateInfo = "Open"
                Case CardIo.TShutterState.ShutterIsClose : StateInfo = "Close"
                Case CardIo.TShutterState.ShutterStop : StateInfo = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing : StateInfo = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening : StateInfo = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown : StateInfo = "Shutter Error"
            End Select

            Shutter_2_StateTxt = StateInfo
        End Get
    End Property


    Public Property Shutter_2_Open() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    Public Property Shutter_2_Close() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property
    ''' <summary>
    ''' Setting any value sends a clear for both shutter 2 channels directly. It skips the cache
    ''' comparison that setStateOutDigitalChannel does and sends no card stop.
    ''' </summary>
    Public Property Shutter_2_Stop() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property


#Region "obsluga bitow"

    ''' <summary>
    ''' The relay properties below share one pattern: get reads the output cache, and set sends a
    ''' change only through setStateOutDigitalChannel.
    ''' </summary>
    Public Property TelescopeOnOff() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property

    Public Property CCDOnOff() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property
    Public Property FanOnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property
    Public Property REL1_OnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set
    End Property

    Public Property REL2_OnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set
    End Property
    Public Property REL3_OnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set
    End Property
    Public Property REL4_OnOff() As System.Windows.Forms.CheckState

        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set
    End Property

    ''' <summary>
    ''' Shift, ScopeSync, WindSync and WeatherProtect drive channels 29 to 32, which are fixed in
    ''' GetOutRoleFromDefSettings.
    ''' </summary>
    Public Property Shift() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.Shift) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property


    Public Property ScopeSync() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property

    Public Property WindSync() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property
    Public Property WeatherProtect() As System.Windows.Forms.CheckState
        Get
            Dim result = CheckState.Unchecked
            If Me.Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property


#End Region


#Region "Service commands"

    ''' <summary>
    ''' Both debounce setters pass the value to the card unchanged; CardOpen calls them with the
    ''' saved settings.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTimeExt(DebounceTime, myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        Card.SetDebounceTimeInputs(DebounceTime, myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' The role is mapped to a channel number with OutRoleToOutput before the card call, so the
    ''' same role can drive a different relay after OutRole changes.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(OutRoleToOutput(Channel), myDome.CardError.ErrorNum)
    End Sub
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(OutRoleToOutput(Channel), myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Sends a command only when the cached output differs from the requested state; Indeterminate
    ''' matches no case and sends nothing. The cache is not updated here, so a second call before
    ''' the next CardState_Current read sends the command again.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        If Me.Out(Channel) <> state Then
            Select Case state
                Case CheckState.Unchecked : CardClearDigitalChannel(Channel)
                Case CheckState.Checked : CardSetDigitalChannel(Channel)
            End Select
        End If
    End Sub
    Public Sub CardResetCounter(ByVal CounterNr As Integer)

        Card.ResetCounter(myDome.CardError.ErrorNum)

    End Sub
    Public ReadOnly Property CounterAz() As Long
        Get
            Return Me.m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the azimuth count and reuses the last value after a Pause_Soft(100) wait if the read
    ''' fails. A negative count is wrapped by adding the impulses per turn, so -100 with 3600 per
    ''' turn becomes 3500. The result is stored for CounterAz.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        Dim tempAZ As Integer = Card.GetCounter(myDome.CardError.ErrorNum)
        If myDome.CardError.ErrorNum <> 0 Then
            tempAZ = Me.m_CounterAz
            Pause_Soft(100)
        End If
        If tempAZ < 0 Then
            tempAZ = My.Settings.Def_DomeAzCounterFor360 + tempAZ
        End If
        Me.m_CounterAz = tempAZ
        Return tempAZ
    End Function
    Public Property OnOffAllState() As System.Windows.Forms.CheckState
        Get
            Return Me.mOnOfAllState
        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            Me.mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Fetched from the card on each read; SavePosition compares this string against
    ''' myDome.mNewFirmvareVersion.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return Card.GetVersionFirmware(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return Card.GetVersionFirmwareRotary(myDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return (Card.DllVersion)
        End Get
    End Property
    Public Sub RestartUSBPort()
    End Sub
    ''' <summary>
    ''' Reading copies each event bit that is set in the card into the matching preference. Bits
    ''' that are clear in the card leave preferences untouched, so reading can only turn options on.
    ''' The card's mask is returned.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim events As Byte = Card.GetAutoCloseEvents(myDome.CardError.ErrorNum)

            If (getBit(events, 0) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_Rain_Sensor = True
            End If

            If (getBit(events, 1) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True
            End If
            If (getBit(events, 2) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True
            End If
            If (getBit(events, 3) = CheckState.Checked) Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            End If
            If (getBit(events, 4) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True
            End If
            If (getBit(events, 5) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True
            End If
            If (getBit(events, 6) = CheckState.Checked) Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            End If
            Return events
        End Get
        Set(ByVal value As Integer)
            ' The assigned value is ignored. The mask is rebuilt from seven My.Settings options,
            ' the same bits the getter reads: rain 1, cloud 2, no-power 4, low shutter battery 8,
            ' PC link 16, free input 32 and low dome battery 64. Rain and no-power alone give 1 +
            ' 4 = 5.
            Dim events As Integer
            events = 0

            If My.Settings.Def_Use_Card_Rain_Sensor Then
                events = events + 1
            End If
            If My.Settings.Def_Use_Card_Cloud_Sensor Then
                events = events + 2
            End If
            If My.Settings.Def_Use_Card_NoPower_Sensor = True Then
                events = events + 4
            End If
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                events = events + 8
            End If
            If My.Settings.Def_Use_Card_PCLink_Sensor Then
                events = events + 16
            End If
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                events = events + 32
            End If
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                events = events + 64
            End If

            Card.SetAutoCloseEvents(events, myDome.CardError.ErrorNum)


        End Set
    End Property


    ''' <summary>
    ''' The setter sends EnablePosSave or DisablePosSave, and records the choice, only when the card
    ''' firmware compares greater than myDome.mNewFirmvareVersion. Otherwise neither the card nor
    ''' the stored flag changes. The getter returns the stored flag, not a card read.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            Return Me.mSavePosition
        End Get
        Set(ByVal value As Boolean)

            If Me.CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If value = True Then
                    Card.EnablePosSave(myDome.CardError.ErrorNum)
                    Me.mSavePosition = True
                Else
                    Card.DisablePosSave(myDome.CardError.ErrorNum)
                    Me.mSavePosition = False
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Reads the extended counter. On success the value is cached; on failure the cached value is
    ''' returned after a Pause_Soft(100) wait.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Dim CounterTempR As Long

            CounterTempR = Card.GetCounterExt(myDome.CardError.ErrorNum)
            If myDome.CardError.ErrorNum = 0 Then
                CardRotateCounter_Read = CounterTempR
                m_CardRotateCounter = CounterTempR
            Else
                CardRotateCounter_Read = m_CardRotateCounter
                Pause_Soft(100)
            End If

        End Get

    End Property
    ''' <summary>
    ''' Returns the cached value without a card call.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property
    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Both properties return the library object's own error fields rather than myDome.CardError.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return Card.ErrorNum
        End Get
    End Property
    Public ReadOnly Property ErrorInfo()
        Get
            Return Card.ErrorInfo
        End Get
    End Property


    ''' <summary>
    ''' Card power state 0 reads as Checked and 1 as Unchecked; any other value falls through to the
    ''' default, Unchecked. Setting Unchecked puts the card in standby, Checked takes it out, and
    ''' Indeterminate sends nothing.
    ''' </summary>
    Public Property PowerOnOff() As System.Windows.Forms.CheckState
        Get
            Dim PowerState = Card.GetPowerState(myDome.CardError.ErrorNum)
            Select Case PowerState
                Case 0 : Return CheckState.Checked
                Case 1 : Return CheckState.Unchecked

            End Select

        End Get
        Set(ByVal value As System.Windows.Forms.CheckState)
            Select Case value
                Case CheckState.Unchecked : Card.StandByOn(myDome.CardError.ErrorNum)
                Case CheckState.Checked : Card.StandByOff(myDome.CardError.ErrorNum)
            End Select
        End Set
    End Property
    Public Sub SafeCommunication_Start()
        Card.StartSafeCommunication(myDome.CardError.ErrorNum)
    End Sub
    Public Sub SafeCommunication_Stop()
        Card.StopSafeCommunication(myDome.CardError.ErrorNum)
    End Sub


    ''' <summary>
    ''' Multimeter values are read from the card on each access and returned as Object, because
    ''' these properties declare no type.
    ''' </summary>
    Public ReadOnly Property Multimeter_LinkStrength
        Get
            Return (Card.GetLinkStrength(myDome.CardError.ErrorNum))
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_In
        Get
            ' Each temperature adds its own offset from settings, so a raw 20.5 with an offset of
            ' -1.0 reads 19.5. Humidity, pressure and voltages are returned raw.
            Return (Card.GetTempIn(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_In)
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_Out
        Get
            Return (Card.GetTempOut(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Out)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor
        Get
            Return (Card.GetTempHum(myDome.CardError.ErrorNum) + My.Settings.Def_Temp_Offset_Humidity)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity
        Get
            Return (Card.GetHum(myDome.CardError.ErrorNum))
        End Get
    End Property
    Public ReadOnly Property Multimeter_Preassure
        Get
            Return (Card.GetPressure(myDome.CardError.ErrorNum))
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main
        Get
            Return (Card.GetMainAnalog2(myDome.CardError.ErrorNum))
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter
        Get
            Return (Card.GetAnalog2(myDome.CardError.ErrorNum))
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Return (Card.GetMainAnalog1(myDome.CardError.ErrorNum))
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter
        Get
            Return (Card.GetAnalog1(myDome.CardError.ErrorNum))
        End Get
    End Property
    '===== external hardware connection ======
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            ' In VB, True converts to -1, so -(result) is 1 for True and 0 for False, and True
            ' therefore stores Checked. The stored value is also what Inp12, and so the cached
            ' PowerFailure input, reports.
            Dim result As Boolean = Card.Get230(myDome.CardError.ErrorNum)

            If -(result) = 0 Then
                m_PowerFailure = CheckState.Unchecked
            Else
                m_PowerFailure = CheckState.Checked

            End If
            Return m_PowerFailure
        End Get
    End Property
    ''' <summary>
    ''' These inputs read the cache filled by CardState_Current; no card call is made here.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe() As CheckState

        Get
            Return Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property
    Public ReadOnly Property Input_RainSensor() As CheckState

        Get
            Return Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property
    Public ReadOnly Property Input_CloudSensor() As CheckState

        Get
            Return Inp(CardIo.TInpRole.CloudSensor)
        End Get
    End Property
    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState

        Get
            Return Inp(CardIo.TInpRole.ScopeAthome)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get
            Return Inp(CardIo.TInpRole.FreeInput)

        End Get
    End Property


    ''' <summary>
    ''' Thresholds are stored in the card. The getter reads them back each time, and CardOpen sets
    ''' both from settings.
    ''' </summary>
    Public Property Low_Battery_Treshold_Shutter() As Single

        Get
            Return Card.GetLowVoltageRotary(myDome.CardError.ErrorNum)
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageRotary(CSng(Value), myDome.CardError.ErrorNum)

        End Set
    End Property
    Public Property Low_Battery_Treshold_Dome() As Single

        Get
            Return Card.GetLowVoltageMain(myDome.CardError.ErrorNum)
        End Get
        Set(ByVal Value As Single)
            Card.SetLowVoltageMain(CSng(Value), myDome.CardError.ErrorNum)

        End Set
    End Property

    ''' <summary>
    ''' Maps a relay name, in any letter case, to the card's thermostat output number, matching
    ''' Relays_Number_For_Thermostate; for example, rel1 gives 2, which is r_1. Any unlisted name,
    ''' NONE included, gives 0. The name goes through ToUpper, so RelayName must not be Nothing.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        Dim relay As Byte = 0
        Select Case RelayName.ToUpper()
            Case "TELESCOPE" : relay = 6
            Case "CCD" : relay = 7
            Case "LIGHT" : relay = 10
            Case "FAN" : relay = 5
            Case "REL1" : relay = 2
            Case "REL2" : relay = 1
            Case "REL3" : relay = 4
            Case "REL4" : relay = 3
            Case "REL_SHUTTER_1_OPEN" : relay = 11
            Case "REL_SHUTTER_1_CLOSE" : relay = 13
            Case "REL_SHUTTER_2_OPEN" : relay = 12
            Case "REL_SHUTTER_2_CLOSE" : relay = 14
        End Select
        Return relay
    End Function
    ''' <summary>
    ''' Reverse of the name mapping: 8, 9 and any unlisted number give NONE, which the forward
    ''' function maps back to 0.
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        Dim relay As String = "NONE"
        Select Case ThermostateNumber
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_scope : relay = "TELESCOPE"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_ccd : relay = "CCD"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_light : relay = "LIGHT"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_fan : relay = "FAN"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_1 : relay = "REL1"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_2 : relay = "REL2"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_3 : relay = "REL3"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_4 : relay = "REL4"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_open1 : relay = "REL_SHUTTER_1_OPEN"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_close1 : relay = "REL_SHUTTER_1_CLOSE"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_open2 : relay = "REL_SHUTTER_2_OPEN"
            Case MiveViaCard_v21.Relays_Number_For_Thermostate.r_close2 : relay = "REL_SHUTTER_2_CLOSE"
        End Select
        Return relay
    End Function

    ''' <summary>
    ''' Thermostat output numbers used by the two conversions. The pairs 1 and 2, and 3 and 4, are
    ''' crossed relative to the relay names, so REL1 is 2 and REL2 is 1.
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
    ''' Card mode 0, 1 or 2 becomes None, Lower or Biger, and any other value becomes None. The
    ''' reverse accepts those words in any letter case and returns 0 for anything else.
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        Dim ActiveCondition As String = "None"
        Select Case mode
            Case 0 : ActiveCondition = "None"
            Case 1 : ActiveCondition = "Lower"
            Case 2 : ActiveCondition = "Biger"
        End Select
        Return ActiveCondition
    End Function


    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        Dim mode As Byte = 0

        Select Case (CstrMode.ToUpper())
            Case "LOWER" : mode = 1
            Case "BIGER" : mode = 2
            Case "NONE" : mode = 0

        End Select
        Return mode
    End Function

    ''' <summary>
    ''' Copies the threshold, two output relays, mode and hysteresis of thermostats 1 to 3 from the
    ''' card into settings, where 1 feeds the In entries, 2 the Out entries and 3 the
    ''' humidity-sensor entries. Numbers become names through the conversions above.
    ''' </summary>
    Public Sub Thermostats_Get_Settings_From_Card()
        My.Settings.Def_Temp_In_Treshold = Card.GetTherm1Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Treshold = Card.GetTherm2Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Treshold = Card.GetTherm3Val(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_In_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay1 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out1(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm1Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm2Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_ActiveRelay2 = Thermostate_RelayNumber_To_RelayName(Card.GetTherm3Out2(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm1Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Out_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm2Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_Hum_Active_If_Biger_Lower = Thermostate_Mode_To_HeatingMode(Card.GetTherm3Mode(myDome.CardError.ErrorNum))
        My.Settings.Def_Temp_In_Hist = Card.GetTherm1Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Out_Hist = Card.GetTherm2Hist(myDome.CardError.ErrorNum)
        My.Settings.Def_Temp_Hum_Hist = Card.GetTherm3Hist(myDome.CardError.ErrorNum)

    End Sub
    ''' <summary>
    ''' Writes the same settings back into the card, the opposite direction; CardOpen calls this
    ''' after the shutter setup.
    ''' </summary>
    Public Sub Thermostats_Set_Settings_In_Card()
        Card.SetTherm1Val(CSng(My.Settings.Def_Temp_In_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm2Val(CSng(My.Settings.Def_Temp_Out_Treshold), myDome.CardError.ErrorNum)
        Card.SetTherm3Val(CSng(My.Settings.Def_Temp_Hum_Treshold), myDome.CardError.ErrorNum)

        Card.SetTherm1Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm2Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay1), myDome.CardError.ErrorNum)
        Card.SetTherm3Out1(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay1), myDome.CardError.ErrorNum)

        Card.SetTherm1Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_In_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm2Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Out_ActiveRelay2), myDome.CardError.ErrorNum)
        Card.SetTherm3Out2(Thermostate_RelayName_To_RelayNumber(My.Settings.Def_Temp_Hum_ActiveRelay2), myDome.CardError.ErrorNum)

        Card.SetTherm1Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_In_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm2Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Out_Active_If_Biger_Lower), myDome.CardError.ErrorNum)
        Card.SetTherm3Mode(Thermostate_HeatingMode_To_Mode(My.Settings.Def_Temp_Hum_Active_If_Biger_Lower), myDome.CardError.ErrorNum)

        Card.SetTherm1Hist(CSng(My.Settings.Def_Temp_In_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm2Hist(CSng(My.Settings.Def_Temp_Out_Hist), myDome.CardError.ErrorNum)
        Card.SetTherm3Hist(CSng(My.Settings.Def_Temp_Hum_Hist), myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' With an encoder, the card counter is read. Without one, each get while opening adds 1 and
    ''' each get while closing subtracts 1, so the count depends on how often this getter is called.
    ''' The closed sensor forces 0 and resets the card counter, and the open sensor forces the
    ''' maximum. Shutter_1_State is evaluated again at each check from the same caches.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get

            If My.Settings.Def_Shutter_1_Have_Encoder Then
                Me.m_shutter_1_counter = Card.GetRotaryCounter1(myDome.CardError.ErrorNum)
            Else 'jesli nie posiada enkodera to powinianie obliczac sobie
                If Me.Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    Me.m_shutter_1_counter = Me.m_shutter_1_counter + 1
                End If
                If Me.Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    Me.m_shutter_1_counter = Me.m_shutter_1_counter - 1
                End If
            End If

            ' Example: with a maximum of 100 and the count reaching 101, 101 becomes the new
            ' maximum in both the field and My.Settings.
            If Me.m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            If Me.Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                Me.m_shutter_1_counter = 0
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If
            If Me.Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                Me.m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If


            Return Me.m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            ' Zero also resets the card's rotary counter. Any other value changes only the local
            ' count, and the encoder branch of the getter replaces it with the card value.
            Me.m_shutter_1_counter = value
            If value = 0 Then
                Card.ResetRotaryCounter1(myDome.CardError.ErrorNum)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rules as Shutter_1_Counter, applied to shutter 2, its encoder setting and its rotary
    ''' counter.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
        Get

            If My.Settings.Def_Shutter_2_Have_Encoder Then
                Me.m_shutter_2_counter = Card.GetRotaryCounter2(myDome.CardError.ErrorNum)
            Else 'jesli nie posiada enkodera to powinianie obliczac sobie
                If Me.Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    Me.m_shutter_2_counter = Me.m_shutter_2_counter + 1
                End If
                If Me.Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    Me.m_shutter_2_counter = Me.m_shutter_2_counter - 1
                End If
            End If

            If Me.m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Me.Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                Me.m_shutter_2_counter = 0
                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If
            If Me.Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                Me.m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If
            Return Me.m_shutter_2_counter
        End Get
        Set(ByVal value As Long)
            Me.m_shutter_2_counter = value
            If value = 0 Then
                Card.ResetRotaryCounter2(myDome.CardError.ErrorNum)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Returns the last counter value without reading the card or moving the count.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get
            Return Me.m_shutter_1_counter
        End Get
    End Property
    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get
            Return Me.m_shutter_2_counter
        End Get
    End Property
    ''' <summary>
    ''' A zero maximum is stored as 1. These setters do not save the value to settings.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return Me.m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            Me.m_shutter_1_Counter_MaxValue = value
        End Set
    End Property
    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return Me.m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal value As Long)
            If value = 0 Then value = 1
            Me.m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Scales the last count to an angle: an opening of 90°, a count of 50 and a maximum of 100
    ''' give 90 × 50 / 100 = 45°. A zero maximum gives 0 instead of dividing. This uses the stored
    ''' count, so read Shutter_1_Counter first to update it.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            If m_shutter_1_Counter_MaxValue = 0 Then
                Shutter_1_Degrees_Position = 0
            Else
                Shutter_1_Degrees_Position = m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
            End If
        End Get
    End Property
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then
                Shutter_2_Degrees_Position = 0
            Else
                Shutter_2_Degrees_Position = m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reading takes the card's configuration byte and writes it into settings: bit 0 set means two
    ''' shutters, and bit 1 set means the shutter is not cable powered.
    ''' </summary>
    Public Property Shutters_Config() As Byte
        Get
            Dim cfg As Byte
            cfg = Card.GetShutterConfig(myDome.CardError.ErrorNum)
            If getBit(cfg, 0) = CheckState.Checked Then
                My.Settings.Def_Use_Two_Shutters = True
            Else
                My.Settings.Def_Use_Two_Shutters = False
            End If
            If getBit(cfg, 1) = CheckState.Checked Then
                My.Settings.Def_Shutter_Powered_By_Cable = False
            Else
                My.Settings.Def_Shutter_Powered_By_Cable = True
            End If
            Return cfg
        End Get
        Set(ByVal value As Byte)
            ' The assigned value is ignored and the byte is rebuilt from settings, so two shutters
            ' on battery give 1 + 2 = 3.
            Dim config As Byte = 0
            If My.Settings.Def_Use_Two_Shutters Then
                config = config + 1
            End If
            If Not My.Settings.Def_Shutter_Powered_By_Cable Then
                config = config + 2
            End If
            Card.SetShutterConfig(config, myDome.CardError.ErrorNum)

        End Set
    End Property


    ''' <summary>
    ''' Encodes the pair of close-sequence settings into one byte for the card. none and none, none
    ''' and 1, or 1 and none give 0. none and 2, 1 and 1, or 2 and none give 1. 1 and 2 gives 2, and
    ''' 2 and 1 or 2 and 2 give 3. Any other text leaves 0.
    ''' </summary>
    Public Sub Shutters_Set_Auto_Close_Order()
        Dim order_ As Byte = 0

        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "none") And (My.Settings.Def_Shutter_Sequence_Close_2 = "none")) Then
            order_ = 0 '-> none -> none
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "none") And (My.Settings.Def_Shutter_Sequence_Close_2 = "1")) Then
            order_ = 0 '-> none -> 1
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "none") And (My.Settings.Def_Shutter_Sequence_Close_2 = "2")) Then
            order_ = 1 '-> none -> 2
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "1") And (My.Settings.Def_Shutter_Sequence_Close_2 = "none")) Then
            order_ = 0 '-> 1 -> none 
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "1") And (My.Settings.Def_Shutter_Sequence_Close_2 = "1")) Then
            order_ = 1 '-> 1 -> 1
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "1") And (My.Settings.Def_Shutter_Sequence_Close_2 = "2")) Then
            order_ = 2 '-> 1 -> 2
        End If

        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "2") And (My.Settings.Def_Shutter_Sequence_Close_2 = "none")) Then
            order_ = 1 '-> 2 -> none  
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "2") And (My.Settings.Def_Shutter_Sequence_Close_2 = "1")) Then
            order_ = 3 '-> 2 -> 1
        End If
        If ((My.Settings.Def_Shutter_Sequence_Close_1 = "2") And (My.Settings.Def_Shutter_Sequence_Close_2 = "2")) Then
            order_ = 3 '-> 2 -> 2
        End If

        'then set in card

        Card.SetAutoCloseOrder(CByte(order_), myDome.CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Starts calibration, then blocks, polling GetStatus with Pause_Soft(200) waits until it
    ''' returns 0. It then asks the user whether to keep the measured impulses per turn. OK saves
    ''' the value read from the card into Def_DomeAzCounterFor360; nothing is sent to the card.
    ''' </summary>
    Public Sub FullSystemCal()
        Card.FullSystemCal(myDome.CardError.ErrorNum)
        While Card.GetStatus(myDome.CardError.ErrorNum) <> 0
            Pause_Soft(200)
        End While

        Dim period As UInt32 = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        If (MsgBox("Calibration Done" & vbCrLf & "Do you want to save new Az Counter for 360° value=" & period.ToString(), MsgBoxStyle.OkCancel) = vbOK) Then
            My.Settings.Def_DomeAzCounterFor360 = Card.GetImpPerTurn(myDome.CardError.ErrorNum)
        End If
    End Sub
    ''' <summary>
    ''' Asks the card on each read whether a full calibration is needed; FullSystemCal carries it
    ''' out.
    ''' </summary>
    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get
            Return Card.IsFullSystemCalReq(myDome.CardError.ErrorNum)
        End Get
    End Property


#End Region

End Class
