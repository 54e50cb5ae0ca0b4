' Wraps a USB relay and sensor card driven through DCMClass_1_0, and exposes it to the dome
' controller as roles: dome rotation, two shutters, power switches and sensor inputs. CardOpen
' runs CardInit when no device has been counted yet, then opens the first listed device. After
' that, CardState_Current is the polling entry: it reads all digital lines into CardState and
' refreshes the cached Out and Inp tables through fixed-bit extractors. The dome and shutter state
' getters decode those cached tables, while setters switch card channels through
' setStateOutDigitalChannel, which maps each role to a physical channel via the OutRole table.
' Every library call reports into the shared myDome.CardError.ErrorNum, which CardExists,
' CardCriticalErrors and DomeState read back.
Option Strict Off
Option Explicit On

Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Imports DCMlib_1_0.DCMClass_1_0


Public Class MiveViaCard_v10

#Region "Card Declaration"

    ''' <summary>
    ''' Index 0 is an empty placeholder, so entries 1 to 13 line up with the input loops, which
    ''' start at 1. mInputName is initialised to this same array object, so renaming an input
    ''' through InputName also changes the entry seen here.
    ''' </summary>
    Public DefInputName As String() = _
                New String() {"", "AzCounter", _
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

    ''' <summary>
    ''' Nineteen entries, with index 0 empty, matching the 0 to 18 range of mOut; entries 15 to 18
    ''' are empty names.
    ''' </summary>
    Public DefOutputName As String() = _
                New String() {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "", "", "", ""}


#End Region

#Region "Local Class Variables and Structures"

    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v10

    ''' <summary>
    ''' An upper bound of 13 gives 14 slots. The 1-to-13 loops never write slot 0, so a role value
    ''' can index this array directly.
    ''' </summary>
    Private mInp(13) As CheckState
    ''' <summary>
    ''' Slots 0 to 18. Slot 0 is never written by the 1-to-18 loops in CardInit and
    ''' CardState_Current.
    ''' </summary>
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Arrays are reference types, so this shares the DefInputName array instead of copying it; the
    ''' same holds for mOutputName and DefOutputName.
    ''' </summary>
    Private mInputName As String() = DefInputName
    Private mOutputName As String() = DefOutputName

    ''' <summary>
    ''' Per-slot role table. InpRole(slot) holds the role whose card bit feeds that slot, and
    ''' GetInput reads it on every refresh.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    ''' <summary>
    ''' Maps each logical output role to the channel number sent to the card by
    ''' CardSetDigitalChannel and CardClearDigitalChannel.
    ''' </summary>
    Private mOutRole(18) As CardIo.TOutRole

    Private Card As New DCMClass_1_0

    ''' <summary>
    ''' Device handle returned by OpenDevices. Zero means no device was opened, and CardClose only
    ''' closes a positive handle.
    ''' </summary>
    Private CardHandler = 0
    ''' <summary>
    ''' Number of devices reported by FindDevices. While it is zero, CardOpen reruns CardInit and
    ''' reports error 100.
    ''' </summary>
    Private CardCounts = 0
    ''' <summary>
    ''' Filled by FindDevices. CardOpen opens element 0, and FTDIDeviceName reads the first 8 items
    ''' of that element.
    ''' </summary>
    Private CardList = Nothing
    ''' <summary>
    ''' Raw image of all digital lines from the last CardState_Current call. Every Inp and Out
    ''' extractor reads it, so it must be refreshed before the state getters mean anything.
    ''' </summary>
    Private CardState As ULong = 0
    Private CardStateCurrent As ULong = 0
    ''' <summary>
    ''' Set to 1 by the relay and sync setters further down; exposed through CardState_Old.
    ''' </summary>
    Private CardStateOld As ULong = 0
    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction

    ''' <summary>
    ''' Cached by the DomeState getter and by FindHome, and read by DomeStateTxt.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    ''' <summary>
    ''' m_Shutter_1_State and m_Shutter_2_State cache the last value computed by the matching State
    ''' getter, and the StateTxt getters read them.
    ''' </summary>
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop


    Private mOnOfAllState As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Counts Shutter_2_State reads while shutter 2 is moving. The Shutter_2_Open and
    ''' Shutter_2_Close setters reset it to 0, and once it passes 1000 the move ends.
    ''' </summary>
    Private m_Shutter_Move_Counter_2 = 0

    Private m_REL1_OnOff As CheckState = CheckState.Unchecked
    Private m_REL2_OnOff As CheckState = CheckState.Unchecked
    Private m_REL3_OnOff As CheckState = CheckState.Unchecked
    Private m_REL4_OnOff As CheckState = CheckState.Unchecked
    Private m_Shift As CheckState = CheckState.Unchecked

    Private Global_TelescopeSync As CheckState = CheckState.Unchecked
    Private m_WindSync As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Raw value from the last CardReadCounter call, stored before the negative wrap-around is
    ''' applied. CardRotateCounter_Get returns it.
    ''' </summary>
    Private m_CounterAz As Int64 = 0

    Private m_Shutter_Power_OnlyAtHomePosition As Boolean

    Private mSavePosition As Boolean = True
    Private m_CardRotateCounter As Int64 = 0

    Private m_PowerState As CheckState = CheckState.Checked

    Private m_AutoClose_Events As Int64

    Private m_PowerFailure = CheckState.Unchecked

    Private s_WeatherProtect As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Dead-reckoned shutter positions, measured in reads of the Counter properties and not in
    ''' time. They are loaded from settings when the object is constructed.
    ''' </summary>
    Private m_shutter_1_counter As Int64 = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_2_counter As Int64 = My.Settings.Def_Shutter_2_Counter

    ''' <summary>
    ''' Learned full-open counts. They grow whenever a counter passes them, and they are the divisor
    ''' in the Degrees_Position properties.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Int64 = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Int64 = My.Settings.Def_Shutter_2_Counter_MaxValue

    ''' <summary>
    ''' Angle reported when the counter equals its max value.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

#End Region

#Region "My Settings"

    ''' <summary>
    ''' Copies fourteen relay names from settings into the name table, keyed by output role.
    ''' </summary>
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
    End Sub

    ''' <summary>
    ''' Loads seven input names. The other slots keep whatever the shared name array already holds.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        InputName(CardIo.TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        InputName(CardIo.TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        InputName(CardIo.TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        InputName(CardIo.TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        InputName(CardIo.TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        InputName(CardIo.TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        InputName(CardIo.TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07
    End Sub


    ''' <summary>
    ''' Loads the physical channel number for each of the fourteen output roles.
    ''' setStateOutDigitalChannel later sends these numbers to the card.
    ''' </summary>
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
    End Sub

    ''' <summary>
    ''' Loads all thirteen slot roles. A setting value that matches no Case in GetInput makes that
    ''' slot always read as Unchecked.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        InpRole(CardIo.TInpRole.AzCounter) = CType(My.Settings.Def_Sensor_Role_Number_01_Az_Counter, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.RotateCCW) = CType(My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.AtHome) = CType(My.Settings.Def_Sensor_Role_Number_03_Home, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_1_Open) = CType(My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_1_Close) = CType(My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_2_Open) = CType(My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.Shutter_2_Close) = CType(My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.ScopeAthome) = CType(My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.RainSensor) = CType(My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.CloudSensor) = CType(My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.ObservatorySafe) = CType(My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.PowerFailure) = CType(My.Settings.Def_Sensor_Role_Number_12_Power_Failure, CardIo.TInpRole)
        InpRole(CardIo.TInpRole.FreeInput) = CType(My.Settings.Def_Sensor_Role_Number_13_Free_Input, CardIo.TInpRole)
    End Sub

    ''' <summary>
    ''' Clears the cached Inp and Out tables, reloads roles, names and the saved counters from
    ''' settings, and only asks the library for devices when none have been counted yet. The result
    ''' is the device count, returned as Object since no return type is declared.
    ''' </summary>
    Private Function CardInit()
        ' Slot 0 is skipped; the loops cover roles 1 to 13 and 1 to 18.
        For e As Integer = 1 To 13
            Inp(CType(e, CardIo.TInpRole)) = CheckState.Unchecked
        Next
        For h As Integer = 1 To 18
            Out(CType(h, CardIo.TOutRole)) = CheckState.Unchecked
        Next

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' Restores the last saved azimuth and rotation counter values from settings.
        m_CounterAz = My.Settings.Def_Dome_Counter_Az
        m_CardRotateCounter = My.Settings.Def_Dome_Counter_Rotate

        ' Discovery runs only while the count is zero. After a successful find, later calls skip
        ' FindDevices and return the stored count.
        If CardCounts = 0 Then
            ' With On Error GoTo, an exception raised by FindDevices jumps to L1, so the function
            ' returns the current count (still zero) instead of throwing. Every exit path returns
            ' CardCounts.
            On Error GoTo L1
            ' FindDevices fills CardList and returns how many devices it found. ErrorNum is passed
            ' so the library can report into it.
            CardCounts = Card.FindDevices(CardList, myDome.CardError.ErrorNum)
            If CardCounts = 0 Then GoTo L1
        End If
        Return CardCounts
L1:
        On Error GoTo L2
        Return CardCounts
L2:
        Return CardCounts
    End Function

#End Region

#Region "Get Set User Interface"

    ''' <summary>
    ''' Indexed by role value with no range check, so a role outside 0 to 13 raises
    ''' IndexOutOfRangeException; the same holds for the other indexed tables below, within their
    ''' own bounds.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property

    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Writes go into the array shared with DefInputName.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal Value As String)
            mInputName(i) = Value
        End Set

    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal Value As String)
            mOutputName(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Slot-to-role table used by GetInput. Set from settings by GetInputRoleFromDefSettings.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal Value As CardIo.TInpRole)
            mInpRole(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Role-to-channel table. OutRoleToOutput reads it before every card write.
    ''' </summary>
    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal Value As CardIo.TOutRole)
            mOutRole(i) = Value
        End Set
    End Property

#End Region

#Region " Public Function / Prop"

    Public ReadOnly Property CardName() 'Non Settabile
        Get
            CardName = "MiveViaUSBCard v1.0"
        End Get
    End Property

    ''' <summary>
    ''' Reloads roles and names in the same order as CardInit, but leaves the Inp and Out tables,
    ''' the counters and the device list untouched.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Backed directly by My.Settings, so every reader of that setting sees the same value.
    ''' CardReadCounter uses it as the counts per full turn.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInt32
        Get
            Return My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(ByVal Value As UInt32)
            My.Settings.Def_DomeAzCounterFor360 = Value
        End Set
    End Property

    ''' <summary>
    ''' Clears ErrorNum, runs CardInit if no device has been counted, and then opens the first
    ''' listed device. The counter limits and debounce time are sent only when OpenDevices leaves
    ''' ErrorNum at 0, and each of those calls may overwrite ErrorNum in turn. Returns the device
    ''' count, and sets ErrorNum to 100 when the count is zero.
    ''' </summary>
    Public Function CardOpen()
        myDome.CardError.ErrorNum = 0

        If CardCounts = 0 Then
            CardInit()
        End If
        If CardCounts > 0 Then
            CardHandler = Card.OpenDevices(CardList(0), myDome.CardError.ErrorNum)
            If myDome.CardError.ErrorNum = 0 Then
                Card.SetCounterMax(CardHandler, My.Settings.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                Card.SetCounterMin(CardHandler, My.Settings.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                ' Writes the setting back to itself through the property.
                DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
            End If
        Else
            ' Leaves no open handle, so CardClose does nothing.
            CardHandler = 0
        End If
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = 100
        End If
        Return CardCounts
    End Function

    ''' <summary>
    ''' Closes only when a positive handle was obtained by CardOpen.
    ''' </summary>
    Public Sub CardClose()
        If CardHandler > 0 Then Card.CloseDevice(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Depends only on whether a device was counted, not on whether opening it succeeded or on
    ''' ErrorNum.
    ''' </summary>
    Public ReadOnly Property CardStateTxt() As String
        Get
            If CardCounts = 0 Then
                CardStateTxt = "MiveViaUSB Card not found"
            Else
                CardStateTxt = "MiveViaUSB connected"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Codes 1, 2, 3 and 100 count as critical. CardOpen sets 100 when no card is found, and the
    ''' other codes come from the library. Any other code, including the 112 that DomeState maps to
    ''' StandBy, returns False.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        CardCriticalErrors = False

        If myDome.CardError.ErrorNum = 1 Or myDome.CardError.ErrorNum = 2 Or myDome.CardError.ErrorNum = 3 Or myDome.CardError.ErrorNum = 100 Then
            CardCriticalErrors = True
        End If

    End Function

    ''' <summary>
    ''' A counted card is reported missing whenever ErrorNum is positive. One failed library call
    ''' therefore stops CardState_Current from reading until something sets ErrorNum back to 0 or
    ''' below, as CardOpen does.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get
            If CardCounts > 0 Then
                CardExists = True
                If myDome.CardError.ErrorNum > 0 Then CardExists = False
            Else
                CardExists = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed wrapper over InputName for callers that hold a plain number. The cast does not
    ''' check that the number is a defined role.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            GetInputName = InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property

    ''' <summary>
    ''' Byte-indexed wrapper over OutputName, with the same unchecked cast.
    ''' </summary>
    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            GetOutputName = OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

#End Region

#Region " Get Set Var CardState - Dome - Shutters - Multi Relay Function / Prop"


    ''' <summary>
    ''' Builds a BitArray from the 8 little-endian bytes of value, so bit 0 is the least significant
    ''' of 64 bits. If the length guard fails, comparison keeps its default of 0, which is
    ''' CheckState.Unchecked. Example: value 5 (binary 101) gives Checked for bits 0 and 2 and
    ''' Unchecked for bit 1.
    ''' </summary>
    Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim comparison As CheckState
        Dim Valuebit As New BitArray(BitConverter.GetBytes(value))

        If Valuebit.Length >= BitNumber Then
            If Valuebit.Item(BitNumber) Then
                comparison = CheckState.Checked
            Else
                comparison = CheckState.Unchecked
            End If
        End If
        getBit = comparison
    End Function


    Public Property CardState_Old As ULong

        Get
            CardState_Old = CardStateOld
        End Get
        Set(value As ULong)
            CardStateOld = value
        End Set
    End Property
    ''' <summary>
    ''' Polling entry that refreshes everything read from the card. CardState is cleared first, so
    ''' when CardExists is False every extractor sees 0 and the Inp and Out tables keep their
    ''' previous values. The card's rotation counter is then read into m_CardRotateCounter.
    ''' </summary>
    Public ReadOnly Property CardState_Current As ULong
        Get
            CardState = 0
            If CardExists = True Then

                ' ReadAllDigital returns all lines packed into one value. The bit positions used
                ' for each line are fixed in the Inp and Out extractors below.
                CardState = Card.ReadAllDigital(CardHandler, myDome.CardError.ErrorNum)

                ' Outputs are refreshed before inputs and are selected directly by role, with no
                ' role table lookup. For Shutter_2_Open and Shutter_2_Close, GetOutput returns
                ' Out's own value, so those two entries survive the refresh unchanged.
                For i As Integer = 1 To 18
                    Out(CType(i, CardIo.TOutRole)) = GetOutput(CType(i, CardIo.TOutRole))
                Next

                ' Each input slot is filled through the role configured for it in InpRole.
                For i As Integer = 1 To 13
                    Inp(CType(i, CardIo.TInpRole)) = GetInput(CType(i, CardIo.TInpRole))
                Next
            End If
            CardStateCurrent = CardState
            ' Read only for its side effect of updating m_CardRotateCounter; the local copy is not
            ' used.
            Dim dmy As Int64 = CardRotateCounter_Read
            CardState_Current = CardState
        End Get
    End Property

#Disable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
    ''' <summary>
    ''' Looks up the role configured for slot i and returns the card bit for that role. As the
    ''' Default property it is also reachable as Me(i). A role with no matching Case, for example 0,
    ''' leaves the result at its default of CheckState.Unchecked.
    ''' </summary>
    Default Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
#Enable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
        Get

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

#Disable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
    ''' <summary>
    ''' Unlike GetInput, selects directly on the role passed in. A role with no Case returns the
    ''' default, Unchecked.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
#Enable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
        Get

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

    ''' <summary>
    ''' Translates a logical output role into the channel number configured for it in OutRole.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        OutRoleToOutput = OutRole(i)
    End Function


#Disable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
#Disable Warning BC42106 ' La proprietà funzioni getter non restituirà un valore

    ''' <summary>
    ''' The extractors read fixed bit positions of the 64-bit CardState. If CardState_Current has
    ''' not run since the last change, they return stale data, and with no card they return 0.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Inp1 = getBit(CardState, 12)
        End Get
    End Property

    ''' <summary>
    ''' No card bit feeds this role; it always reads Unchecked, and so does Inp12.
    ''' </summary>
    Private ReadOnly Property Inp2() As CheckState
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

    ''' <summary>
    ''' Shutter 2 limit inputs come from bits 26 and 27 of the image.
    ''' </summary>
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

    ''' <summary>
    ''' Bit 32 lies in the upper half of the 64-bit image, above any 32-bit word.
    ''' </summary>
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
            Inp12 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = getBit(CardState, 16)
        End Get
    End Property

    ''' <summary>
    ''' Out1 to Out8 read bits 16 to 23, except that Out2 reads bit 18 and Out3 reads bit 17.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = getBit(CardState, 16)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = getBit(CardState, 18)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = getBit(CardState, 17)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get
            Out4 = getBit(CardState, 19)
        End Get
    End Property

    Private ReadOnly Property Out5() As CheckState
        Get
            Out5 = getBit(CardState, 20)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get
            Out6 = getBit(CardState, 21)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get
            Out7 = getBit(CardState, 22)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Out8 = getBit(CardState, 23)
        End Get
    End Property

    ''' <summary>
    ''' Out9 to Out12 always read Unchecked, so the Rel1 to Rel4 entries in the Out table are
    ''' cleared on every refresh.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState
        Get
            Out9 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Echoes the software table value, so a refresh keeps the shutter 2 output exactly as
    ''' Shutter_2_Open, Shutter_2_Close or Shutter_2_Stop last set it.
    ''' </summary>
    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = Out(CardIo.TOutRole.Shutter_2_Open)
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = Out(CardIo.TOutRole.Shutter_2_Close)
        End Get
    End Property

    ''' <summary>
    ''' Out15 to Out18 read bits 28 to 31.
    ''' </summary>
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

#Enable Warning BC42105 ' La proprietà funzioni getter non restituirà un valore
#Enable Warning BC42106 ' La proprietà funzioni getter non restituirà un valore

    ''' <summary>
    ''' Builds the name from the first 8 items of the first device entry, turning each into a
    ''' character with Chr. CardList is late-bound, so each item must convert to a character code.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                Dim deviceName As String = ""
                For e As Integer = 0 To 7
                    deviceName &= Chr(CardList(0)(e))
                Next
                FTDIDeviceName = deviceName
            Else
                FTDIDeviceName = "No FTDI Found"
            End If
        End Get
    End Property

#End Region

#Region "Dome"

    ''' <summary>
    ''' Stored for callers. DomeState only reacts to the RotateTo value.
    ''' </summary>
    Public Property DomeCommand As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property


    ''' <summary>
    ''' Tests run in order, and each later match overrides an earlier one: RotateTo from the stored
    ''' command, then CCW, CW and Stop decoded from the two rotation outputs, and finally error 112,
    ''' which forces StandBy over all of them. Example: with both rotation outputs off and
    ''' DomeCommand set to DomeRotateTo, DomeStop is Checked, so the result is DomeStop. If nothing
    ''' matches, the result stays DomeUnknown, which DomeStateTxt shows as Card Error.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Dome_State = CardIo.TDomeState.DomeUnknown

            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then Dome_State = CardIo.TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop


            If myDome.CardError.ErrorNum = 112 Then
                Dome_State = CardIo.TDomeState.DomeOnStanBy
            End If

            Return Dome_State
        End Get

    End Property

    ''' <summary>
    ''' Reads the cached Dome_State without recomputing it, so read DomeState (or call FindHome)
    ''' first to get current text.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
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
                Case CardIo.TDomeState.DomeOnStanBy
                    DomeStateTxt = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    DomeStateTxt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Only sets the cached state shown by DomeStateTxt; the next DomeState read replaces it.
    ''' </summary>
    Public Sub FindHome()

        Dome_State = CardIo.TDomeState.DomeFindHome
    End Sub

    ''' <summary>
    ''' Decoded from the cached rotation outputs: CCW when both are on, CW when RotateCCW is on and
    ''' RotateCW is off, and stop when both are off. RotateCW on by itself matches none of the three
    ''' getters.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get
            DomeRotateCCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Checked Then
                DomeRotateCCW = CheckState.Checked
            End If
        End Get

        Set(ByVal value As CheckState)
            ' Writing here switches only the RotateCW role channel. Under the decoding above,
            ' while RotateCCW is on, that channel selects between CCW and CW.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set

    End Property

    Public Property DomeRotateCW() As CheckState
        Get
            DomeRotateCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked Then
                DomeRotateCW = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            ' Writing here switches only the RotateCCW role channel.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    Public Property DomeStop() As CheckState
        Get
            DomeStop = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeStop = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            ' The assigned value is not used. When the outputs decode as CW, the RotateCCW channel
            ' is cleared; when they decode as CCW, both channels are cleared. CheckState converts
            ' to Boolean in these tests, so any nonzero state counts as true.
            If DomeRotateCW Then CardClearDigitalChannel(CardIo.TOutRole.RotateCCW)
            If DomeRotateCCW Then
                CardClearDigitalChannel(CardIo.TOutRole.RotateCCW)
                CardClearDigitalChannel(CardIo.TOutRole.RotateCW)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clamps the requested count to the UInt16 range before the library call, because
    ''' Convert.ToUInt16 throws outside 0 to 65535. Example: 70000 becomes 65535, and -5 becomes 0.
    ''' Directions other than CW and CCW send nothing to the card.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Int64)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        Select Case direction
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(CardHandler, DeltaAzCounter, myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(CardHandler, DeltaAzCounter, myDome.CardError.ErrorNum)
        End Select
    End Sub


#End Region

#Region "Shutters and Scope On Off"

    ''' <summary>
    ''' Stored for callers; the shutter state getters do not read the command fields.
    ''' </summary>
    Public Property Shutter_1_Command As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(value As CardIo.TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Each later test overrides the earlier ones, in this order: stop, open sensor, close sensor,
    ''' closing, opening. Motion therefore beats the limit switches, and the limit switches beat
    ''' stop. Example: both outputs off and the close sensor Checked gives ShutterIsClose. The
    ''' result is cached for Shutter_1_StateTxt.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State As CardIo.TShutterState
        Get

            Shutter_1_State = CardIo.TShutterState.ShutterUnknown

            If Shutter_1_Stop Then
                Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If

            If Inp(CardIo.TInpRole.Shutter_1_Open) Then
                Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If

            If Inp(CardIo.TInpRole.Shutter_1_Close) Then
                Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Shutter_1_Close Then
                Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If

            If Shutter_1_Open Then
                Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If

            m_Shutter_1_State = Shutter_1_State
            Return Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Reads the cached m_Shutter_1_State, so read Shutter_1_State first.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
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

        End Get
    End Property

    ''' <summary>
    ''' Opening is decoded as both shutter 1 outputs on, and closing as the open output on with the
    ''' close output off.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Open = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            ' Switches only the Shutter_1_Close role channel. Under the decoding above, while the
            ' open channel is on, this picks the direction.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get

            Shutter_1_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Close = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            ' Switches only the Shutter_1_Open role channel.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)

        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get

            Shutter_1_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            ' Clears both channels whatever value is assigned.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)

        End Set
    End Property
    Public Property Shutter_2_Command As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property
    Public Property Shutter_2_CommandOld As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same override order as shutter 1, then applies a software timeout. While shutter 2
    ''' is opening or closing, each read counts one tick and clears both shutter 2 inputs. After
    ''' more than 1000 reads, the input for the current direction is set and both outputs are
    ''' cleared. Example: after Shutter_2_Open is set, read 1001 still returns ShutterIsOpening, and
    ''' read 1002 returns ShutterIsOpen. A CardState_Current refresh between reads reloads these
    ''' inputs from card bits 26 and 27.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State As CardIo.TShutterState
        Get

            Shutter_2_State = CardIo.TShutterState.ShutterUnknown
            If Shutter_2_Stop Then
                Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If

            If Inp(CardIo.TInpRole.Shutter_2_Open) Then
                Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If

            If Inp(CardIo.TInpRole.Shutter_2_Close) Then
                Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If

            If Shutter_2_Close Then
                Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If

            If Shutter_2_Open Then
                Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If
            If Shutter_2_Open = CheckState.Checked Or Shutter_2_Close = CheckState.Checked Then
                m_Shutter_Move_Counter_2 = m_Shutter_Move_Counter_2 + 1
                Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked
                Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked

                If m_Shutter_Move_Counter_2 > 1000 Then
                    If Shutter_2_Close = CheckState.Checked Then
                        Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Checked
                    End If
                    If Shutter_2_Open = CheckState.Checked Then
                        Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Checked
                    End If
                    ' Stops only the software outputs. The returned state was computed before this
                    ' point, so the stop shows on the next read.
                    Shutter_2_Stop = CheckState.Checked
                End If
            End If
            m_Shutter_2_State = Shutter_2_State
            Return Shutter_2_State
        End Get
    End Property

    ''' <summary>
    ''' Reads the cached m_Shutter_2_State, so read Shutter_2_State first.
    ''' </summary>
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case CardIo.TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
                Case CardIo.TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case CardIo.TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case CardIo.TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"

            End Select
            Return Shutter_2_StateTxt
        End Get
    End Property

    ''' <summary>
    ''' Shutter 2 exists only in the software tables: this setter writes Out and Inp, never the
    ''' card, and restarts the timeout count. The open input written here is cleared again by
    ''' Shutter_2_State on its next read while the shutter moves.
    ''' </summary>
    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Open) = value
            Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(CardIo.TInpRole.Shutter_2_Open) = value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors Shutter_2_Open for the close direction, and also restarts the timeout count.
    ''' </summary>
    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked Then
                Shutter_2_Close = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Close) = value
            Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(CardIo.TInpRole.Shutter_2_Close) = value
        End Set
    End Property


    ''' <summary>
    ''' Clears both software outputs only; the timeout count and the inputs are left as they are.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the cached Out table, while the setter switches the card channel directly.
    ''' A write therefore shows in the getter only after the next CardState_Current refresh; CCD,
    ''' light and fan behave the same way.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                TelescopeOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)

        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then
                CCDOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)

        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then
                LightOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)

        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then
                FanOnOff = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)

            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)

        End Set
    End Property

#End Region

#Region "Multifunction Relay On Off"

    ''' <summary>
    ''' Stores the flag only and switches no card channel. CardState_Old is set to 1, so it differs
    ''' from any stored card state other than 1. The remaining relay, Shift, ScopeSync and WindSync
    ''' setters follow the same pattern.
    ''' </summary>
    Public Property REL1_OnOff() As CheckState
        Get
            Return m_REL1_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL1_OnOff = value
            CardStateOld = 1
        End Set
    End Property


    Public Property REL2_OnOff() As CheckState
        Get
            Return m_REL2_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL2_OnOff = value
            CardStateOld = 1
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            Return m_REL3_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL3_OnOff = value
            CardStateOld = 1
        End Set
    End Property
    Public Property REL4_OnOff() As CheckState
        Get
            Return m_REL4_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL4_OnOff = value
            CardStateOld = 1
        End Set
    End Property
    Public Property Shift() As CheckState
        Get
            Return m_Shift
        End Get
        Set(ByVal value As CheckState)
            m_Shift = value
            CardStateOld = 1
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            Return Global_TelescopeSync
        End Get
        Set(ByVal value As CheckState)
            Global_TelescopeSync = value
            CardStateOld = 1
        End Set
    End Property


    Public Property WindSync() As CheckState
        Get
            Return m_WindSync
        End Get
        Set(ByVal value As CheckState)
            m_WindSync = value
            CardStateOld = 1
        End Set
    End Property

#End Region

#Region "Debounce Time"

    ''' <summary>
    ''' CUShort throws OverflowException for values outside 0 to 65535. CardOpen calls this with the
    ''' saved setting once the device is open.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        Card.SetCounterDebounceTime(CardHandler, CUShort(DebounceTime), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
    End Sub

#End Region

#Region "Digital Outputs Channel"

    ''' <summary>
    ''' Clears every output on the card in one call. The cached Out table changes only on the next
    ''' refresh.
    ''' </summary>
    Public Sub CardClearAllDigital()
        Card.ClearAllDigital(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' The role is translated through OutRole and narrowed to Byte before the call.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(CardHandler, CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CardHandler, CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Any role whose numeric value is above FanOnOff's returns without touching the card.
    ''' Unchecked clears the channel, Checked sets it, and Indeterminate does nothing. The Out table
    ''' is not updated here, only by the next CardState_Current refresh.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As System.Windows.Forms.CheckState)
        If Channel > CardIo.TOutRole.FanOnOff Then Exit Sub
        Select Case state
            Case CheckState.Unchecked
                CardClearDigitalChannel(Channel)

            Case CheckState.Checked
                CardSetDigitalChannel(Channel)

        End Select
    End Sub

#End Region

#Region "Counters"

    ''' <summary>
    ''' Resets the card's counter through the library, using the current handle.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Returns the raw value from the last CardReadCounter call, without reading the card.
    ''' </summary>
    Public ReadOnly Property CounterAz As Int64
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Stores the raw count in m_CounterAz, then wraps a negative count into one turn by adding the
    ''' counts per 360 degrees. Example: a raw -20 with 1000 counts per turn stores -20 and returns
    ''' 980. Positive counts are returned unchanged, even above one turn.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        CardReadCounter = CInt(Card.ReadCounter(CardHandler, myDome.CardError.ErrorNum))

        m_CounterAz = CardReadCounter
        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If

    End Function


#End Region


#Region "LED Indicator"

    Public Property OnOffAllState As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

#End Region

#Region "USB Info"

    ''' <summary>
    ''' Firmware number from the library, returned as text. It needs an open handle.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return CStr(Card.ReadVersionFirmware(CardHandler, myDome.CardError.ErrorNum))
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return Card.ReadVersionDll()
        End Get
    End Property

#End Region

#Region "USB Com. Error"

    Public Sub RestartUSBPort()

    End Sub
#End Region

#Region "Sessions Variable"

    ''' <summary>
    ''' Untyped, so it holds Object. The setter converts with CBool, so a value such as 1 or "True"
    ''' is stored as True.
    ''' </summary>
    Public Property Shutter_Power_OnlyAtHomePosition()
        Get
            Return m_Shutter_Power_OnlyAtHomePosition
        End Get
        Set(value)
            m_Shutter_Power_OnlyAtHomePosition = CBool(value)
        End Set
    End Property

#End Region

#Region "Ini File Variable"

    ''' <summary>
    ''' Plain flag; nothing in this class reads it.
    ''' </summary>
    Public Property SavePosition As Boolean
        Get
            Return mSavePosition
        End Get
        Set(value As Boolean)
            mSavePosition = value
        End Set
    End Property

#End Region

#Region "Dome Rotate Counter"

    ''' <summary>
    ''' Reads the same library counter as CardReadCounter but stores the raw value with no
    ''' wrap-around. CardState_Current calls it on every refresh.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Int64
        Get
            m_CardRotateCounter = Card.ReadCounter(CardHandler, myDome.CardError.ErrorNum)
            Return m_CardRotateCounter
        End Get
    End Property

    ''' <summary>
    ''' Copies m_CounterAz, the raw value from the last CardReadCounter, without a card read.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Get() As Int64
        Get
            m_CardRotateCounter = m_CounterAz
            Return m_CardRotateCounter
        End Get
    End Property


    ''' <summary>
    ''' Zeroes the counter and writes it to the Def_Dome_Counter_Rotate setting, which CardInit
    ''' loads as the starting value.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        m_CardRotateCounter = 0
        My.Settings.Def_Dome_Counter_Rotate = m_CardRotateCounter
    End Sub


    ''' <summary>
    ''' Returns the numeric code, which Option Strict Off converts to text.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return myDome.CardError.ErrorNum
        End Get
    End Property


    Public ReadOnly Property ErrorInfo
        Get
            Return myDome.CardError.ErrorNum
        End Get
    End Property

#End Region

#Region "On Off Power Switch"
    Public Property PowerOnOff As CheckState
        Get
            Return m_PowerState
        End Get
        Set(value As CheckState)
            m_PowerState = value
        End Set
    End Property


    ''' <summary>
    ''' The getter decodes the stored mask into settings, switching a setting on for each set bit
    ''' but never switching one off. Bit order: 0 rain, 1 cloud, 2 no-power, 3 low shutter battery,
    ''' 4 PC link, 5 free input, 6 low dome battery.
    ''' </summary>
    Public Property Shutter_AutoClose_Events As Integer
        Get
            Dim Value As Int64 = m_AutoClose_Events
            If getBit(Value, 0) = CheckState.Checked Then My.Settings.Def_Use_Card_Rain_Sensor = True
            If getBit(Value, 1) = CheckState.Checked Then My.Settings.Def_Use_Card_Cloud_Sensor = True
            If getBit(Value, 2) = CheckState.Checked Then My.Settings.Def_Use_Card_NoPower_Sensor = True
            If getBit(Value, 3) = CheckState.Checked Then My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            If getBit(Value, 4) = CheckState.Checked Then My.Settings.Def_Use_Card_PCLink_Sensor = True
            If getBit(Value, 5) = CheckState.Checked Then My.Settings.Def_Use_Card_FreeInput_Sensor = True
            If getBit(Value, 6) = CheckState.Checked Then My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            Return CInt(m_AutoClose_Events)
        End Get
        Set(Value As Integer)
            Dim bitValue As Integer = 0
            If My.Settings.Def_Use_Card_Rain_Sensor Then bitValue += 1
            If My.Settings.Def_Use_Card_Cloud_Sensor Then bitValue += 2
            If My.Settings.Def_Use_Card_NoPower_Sensor Then bitValue += 4
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then bitValue += 8
            If My.Settings.Def_Use_Card_PCLink_Sensor Then bitValue += 16
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then bitValue += 32
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then bitValue += 64
            m_AutoClose_Events = bitValue
        End Set
    End Property
#End Region

#Region "Multimeter"

    ''' <summary>
    ''' The multimeter readings are constants: link strength 100 and every other reading 0. Nothing
    ''' is read from the card.
    ''' </summary>
    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Return 100
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_In()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Return 0
        End Get
    End Property

#End Region

#Region "Weather Protect"

    ''' <summary>
    ''' Returns m_PowerFailure, which no code in this class changes from Unchecked.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure As CheckState
        Get
            Return m_PowerFailure
        End Get
    End Property

    ''' <summary>
    ''' These sensor properties return fixed values, not card bits: observatory safe is always
    ''' Checked, and the other sensors are always Unchecked.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe As CheckState
        Get
            Return CheckState.Checked
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Public ReadOnly Property Input_CloudSensor As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Public ReadOnly Property Input_ScopeAtHomeSensor As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Public ReadOnly Property Input_FreeInputSensor As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Stored for callers only; no card output follows it.
    ''' </summary>
    Public Property WeatherProtect As CheckState
        Get
            Return s_WeatherProtect
        End Get
        Set(value As CheckState)
            s_WeatherProtect = value
        End Set
    End Property

#End Region

#Region "Shutters Stabilizer Counter"

    ''' <summary>
    ''' With no encoder configured, each read moves a position estimate: +1 while opening and -1
    ''' while closing. The max is learned before the endpoint snap: a count above it becomes the new
    ''' max and is saved to settings. A closed shutter then forces 0, and an open one forces the
    ''' max. Example: max 500, counter 500, still opening gives counter 501, max 501, result 501.
    ''' With an encoder configured, the count changes only through the setter and the endpoint
    ''' snaps.
    ''' </summary>
    Public Property Shutter_1_Counter() As Int64
        Get

            If My.Settings.Def_Shutter_1_Have_Encoder = False Then
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter = m_shutter_1_counter + 1
                End If

                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter = m_shutter_1_counter - 1
                End If
            End If

            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
            End If

            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If


            Return m_shutter_1_counter
        End Get

        Set(value As Int64)

            ' Stored without a range check. A value above the max is adopted as the new max on the
            ' next read of the getter.
            m_shutter_1_counter = value
        End Set
    End Property

    ''' <summary>
    ''' Works like Shutter_1_Counter, but every Shutter_2_State call inside it also advances the
    ''' shutter 2 timeout tick, so one read of this property can count up to four ticks.
    ''' </summary>
    Public Property Shutter_2_Counter() As Int64
        Get

            If My.Settings.Def_Shutter_2_Have_Encoder = False Then
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter = m_shutter_2_counter + 1
                End If

                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter = m_shutter_2_counter - 1
                End If
            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0
            End If

            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Return m_shutter_2_counter
        End Get

        Set(value As Int64)

            m_shutter_2_counter = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the stored count without the counting and snapping side effects of
    ''' Shutter_1_Counter.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get() As Int64
        Get
            Return m_shutter_1_counter
        End Get

    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Int64
        Get
            Return m_shutter_2_counter
        End Get
    End Property
    ''' <summary>
    ''' Zero is replaced by 1, so the Degrees_Position division always has a nonzero divisor;
    ''' negative values are stored as given.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Int64
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get

        Set(value As Int64)
            If value = 0 Then value = 1

            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property
    Public Property Shutter_2_Counter_MaxValue() As Int64
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get

        Set(value As Int64)
            If value = 0 Then value = 1

            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Scales the counter linearly onto the configured opening angle. Example: a max opening of 90
    ''' degrees, counter 250 and max 500 give 90 * 0.5 = 45. The zero check covers a max loaded from
    ''' settings at construction, which bypasses the setter's guard.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            If m_shutter_1_Counter_MaxValue = 0 Then
                Shutter_1_Degrees_Position = 0.0
            Else
                Shutter_1_Degrees_Position = CDbl(m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue))
            End If
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then
                Shutter_2_Degrees_Position = 0.0
            Else
                Shutter_2_Degrees_Position = CDbl(m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue))
            End If
        End Get
    End Property


#End Region

#Region "Firmware Rotative Encoder"

    ''' <summary>
    ''' Returns the Integer 1, converted to the string "1" by Option Strict Off.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return 1
        End Get
    End Property

#End Region

#Region "Set Thermostats"

    Public Sub Thermostats_Set_Settings_In_Card()

    End Sub

#End Region

#Region "Conversion Table"

#End Region

#Region "New communication"

    Public Sub SafeCommunication_Start()

    End Sub

    Public Sub SafeCommunication_Stop()

    End Sub

#End Region


End Class
