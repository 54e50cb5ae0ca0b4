' Drives a USB digital I/O card for a dome. It finds and opens the card through the
' dcmlib_1_0.DCMClass_1_0 object, reads the card's packed digital word, and maps bits of that word
' into role-indexed input and output caches. Reading CardState_Current is the refresh step:
' DomeState, Shutter_1_State, the relay getters and the counters all work from the Inp and Out
' caches it fills, so they lag the hardware until the next refresh. Commands go the other way
' through setStateOutDigitalChannel, which turns a role into a physical channel using the OutRole
' table loaded from My.Settings. Shutter 2 commands only change the caches and a poll counter,
' never card outputs, and card calls report into the shared MyDome.CardError.ErrorNum, which
' CardExists, CardCriticalErrors and DomeState read back.
Imports ASCOM.DeviceInterface
Imports System.Windows.Forms
Imports ASCOM.Utilities
Imports System.Collections
Imports System.ComponentModel
Imports System.Threading
Imports ASCOM.Astrometry
Imports System.IO.Ports

Public Class MiveViaCard_v11


    ''' <summary>
    ''' The library object behind all hardware access here; once the card is open, its device calls
    ''' are given CardHandler to select the device.
    ''' </summary>
    Dim Card As New dcmlib_1_0.DCMClass_1_0
    ''' <summary>
    ''' Handle returned by OpenDevices. It stays 0 when no card was counted, and CardClose only
    ''' closes the device when it is positive. Other card calls pass it as it is, so they are made
    ''' with 0 if CardOpen found nothing.
    ''' </summary>
    Dim CardHandler = 0
    ''' <summary>
    ''' Number of devices reported by FindDevices. While it is 0, CardOpen runs CardInit and so
    ''' searches again; once it is positive, later CardOpen calls reuse CardList without searching.
    ''' CardExists, CardStateTxt and FTDIDeviceName all test it.
    ''' </summary>
    Dim CardCounts = 0
    ''' <summary>
    ''' Device list filled by FindDevices. Only entry 0 is used: it is handed to OpenDevices, and
    ''' FTDIDeviceName reads its first eight elements as characters.
    ''' </summary>
    Dim CardList = Nothing

    ''' <summary>
    ''' Raw digital word from the last ReadAllDigital. Every Inp1–Inp13 and Out1–Out18 bit property
    ''' reads from it, so they describe the card as of the last CardState_Current read. That read
    ''' zeroes it first, which leaves every bit clear when no card is usable.
    ''' </summary>
    Dim CardState As ULong = 0
    ''' <summary>
    ''' Copy of CardState, stored at the end of each CardState_Current read.
    ''' </summary>
    Dim CardStateCurrent As ULong = 0
    ''' <summary>
    ''' Exposed through CardState_Old. Besides that setter, the REL1–REL4, Shift, ScopeSync and
    ''' WindSync setters force it to 1.
    ''' </summary>
    Dim CardStateOld As ULong = 0

    Dim CardActionCurrent As CardIo.TAction
    Dim CardActionOld As CardIo.TAction


#Region "Init Variables"

    ''' <summary>
    ''' Cached dome state, written by the DomeState getter and by FindHome. DomeStateTxt reads this
    ''' cache rather than recomputing, so its text matches whichever of the two ran last.
    ''' </summary>
    Dim Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    ''' <summary>
    ''' Requested dome action, set through DomeCommand. No hardware is driven from it here;
    ''' DomeState only consults it to report DomeRotateTo.
    ''' </summary>
    Dim Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    Dim m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    ''' <summary>
    ''' Shutter 1 request and previous request, stored and returned by Shutter_1_Command and
    ''' Shutter_1_CommandOld without touching the card.
    ''' </summary>
    Dim m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    ''' <summary>
    ''' Last result of the Shutter_2_State getter. Shutter_2_StateTxt reads this cache, so asking
    ''' for the text does not advance the simulated travel counter that the state getter steps.
    ''' </summary>
    Dim m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    ''' <summary>
    ''' Remembered state of an all-relays switch; OnOffAllState only stores and returns it.
    ''' </summary>
    Dim mOnOfAllState As CheckState = CheckState.Unchecked
    'Shutter 2
    Dim m_Shutter_Move_Counter_2 = 0


    ''' <summary>
    ''' These relay flags, together with m_Shift, Global_TelescopeSync and m_WindSync, are held in
    ''' memory only: their getters and setters never read or write the card.
    ''' </summary>
    Dim m_REL1_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL2_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL3_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL4_OnOff As CheckState = CheckState.Unchecked
    Dim m_Shift As CheckState = CheckState.Unchecked
    Dim Global_TelescopeSync As CheckState = CheckState.Unchecked
    Dim m_WindSync As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Raw value from the last CardReadCounter call, kept before negative readings are wrapped, so
    ''' it can be negative.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    ''' <summary>
    ''' Backing Boolean for the Object-typed Shutter_Power_OnlyAtHomePosition property; assigning
    ''' there converts the value to Boolean.
    ''' </summary>
    Dim m_Shutter_Power_OnlyAtHomePosition As Boolean
    ''' <summary>
    ''' Starts True and changes only when the SavePosition setter passes its firmware check and
    ''' issues the matching card call.
    ''' </summary>
    Dim mSavePosition As Boolean = True
    ''' <summary>
    ''' Cached extended rotation counter. CardRotateCounter_Read refreshes it, and
    ''' CardRotateCounter_Get returns it without a card call.
    ''' </summary>
    Dim m_CardRotateCounter As Long = 0

    ''' <summary>
    ''' Power switch state, memory only; starts Checked.
    ''' </summary>
    Dim m_PowerState As CheckState = CheckState.Checked
    ''' <summary>
    ''' Bit mask of auto-close triggers, built from My.Settings flags by the
    ''' Shutter_AutoClose_Events setter.
    ''' </summary>
    Dim m_AutoClose_Events As Long
    ''' <summary>
    ''' Nothing in this class changes it, so Input_PowerFailure keeps returning this initial
    ''' Unchecked.
    ''' </summary>
    Dim m_PowerFailure = CheckState.Unchecked
    ''' <summary>
    ''' Backing value for WeatherProtect, stored and returned without card access.
    ''' </summary>
    Dim s_WeatherProtect As CheckState = CheckState.Unchecked

    ' Read Counter at first init

    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    ''' <summary>
    ''' These shutter counters and maxima, like the field above, are copied from My.Settings once
    ''' when the instance is built. The maximum fields can later grow inside the counter getters,
    ''' which also write the new maximum back to My.Settings.
    ''' </summary>
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    ''' <summary>
    ''' Loaded directly, so a stored 0 stays 0 here even though the MaxValue setters turn 0 into 1;
    ''' the Degrees_Position getters guard against that case.
    ''' </summary>
    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' Full opening angle in degrees, used as the scale in the Degrees_Position getters.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree


#End Region

#Region "Input/Output Name and Roles Init"
    '*******************************************************
    '
    '   Init Input /Output names and name roles
    '
    '********************************************************

    Public DefInputName() As String = New String() {"", _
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

    ''' <summary>
    ''' Default name tables. DefInputName has 14 entries (indices 0–13) and this one has 19 (0–18),
    ''' matching the bounds of mInp and mOut. Index 0 is blank because the init loops and roles
    ''' start at 1, and entries 15–18 here stay blank unless set later.
    ''' </summary>
    Public DefOutputName() As String = New String() {"", _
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
                       "", _
                       "", _
                       "", _
                       ""}

    ''' <summary>
    ''' Loads the display names of fourteen output roles from My.Settings into OutputName. Roles not
    ''' listed here, such as Shift or WeatherProtect, keep whatever name the table already holds.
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
    ''' Loads names for seven input roles from My.Settings. The sensor roles, such as RainSensor or
    ''' PowerFailure, keep their names from DefInputName.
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
    ''' Fills the role-to-channel table used by OutRoleToOutput, so every set or clear issued
    ''' through CardSetDigitalChannel or CardClearDigitalChannel lands on the channel configured
    ''' here. Roles not listed keep the enum's zero value.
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
    ''' Fills the input remapping table read by GetInput. For a role r, GetInput(r) reads whichever
    ''' Inp bit property matches the role stored in InpRole(r). For example, if the rain sensor
    ''' setting held the AtHome value, Inp(RainSensor) would follow Inp3, which is bit 13 of
    ''' CardState.
    ''' </summary>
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


#End Region

#Region "Card Init"
    ''' <summary>
    ''' Prepares the caches and finds the card. It clears input slots 1–13 and output slots 1–18
    ''' (slot 0 is left alone), reloads roles and names from My.Settings, then searches for devices
    ''' only if none were counted before. It returns the device count, which is also kept in
    ''' CardCounts for CardOpen.
    ''' </summary>
    Private Function CardInit()

        Dim i As Integer
        For i = 1 To 13

            ' Slots 1–13 cover every input role handled by GetInput.
            Inp(i) = CheckState.Unchecked
        Next


        Dim n As Integer
        For n = 1 To 18
            ' The loop bound 18 is the last index of mOut; role counts, array bounds, the name
            ' tables and these loops have to stay in step.
            Out(n) = CheckState.Unchecked
        Next

        ' Roles must be loaded before the first refresh, because GetInput dispatches on InpRole
        ' and output writes translate through OutRole.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()


        If CardCounts = 0 Then
            ' FindDevices fills CardList and reports into the shared error slot; its return
            ' becomes the device count.
            CardCounts = Card.FindDevices(CardList, MyDome.CardError.ErrorNum)
        End If


        Return CardCounts

    End Function


#End Region

    ''' <summary>
    ''' Reads an input through one level of remapping: InpRole first translates the role, and the
    ''' result picks one of the fixed bit properties Inp1–Inp13. A translated value outside the
    ''' listed cases leaves the default return, Unchecked.
    ''' </summary>
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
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

    ''' <summary>
    ''' Maps an output role straight to its bit property Out1–Out18 without consulting OutRole.
    ''' Changing the channel table therefore alters which channel setStateOutDigitalChannel writes,
    ''' but not which bit is read back here. Unlisted roles return Unchecked.
    ''' </summary>
    Private ReadOnly Property GetOutput(i As CardIo.TOutRole) As CheckState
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
    ''' Translates a role into its configured physical channel number; a role that was never loaded
    ''' yields 0.
    ''' </summary>
    Private Function OutRoleToOutput(i As CardIo.TOutRole) As CardIo.TOutRole
        OutRoleToOutput = OutRole(i)
    End Function

#Region "Card Input Refresh"
    '========================================================================
    '
    '   USB Card Input Mapping
    '
    '========================================================================

    Private ReadOnly Property Inp1() As CheckState
        Get
            ' Input bit positions in CardState are fixed: bit 12 for Inp1, 13–15 for Inp3–Inp5,
            ' 26–27 for Inp6–Inp7, and 17, 32, 19, 18 and 16 for Inp8–Inp11 and Inp13. Inp2 and
            ' Inp12 always report Unchecked. Bits 16 to 19 are also read by Out1 to Out4.
            Inp1 = getBit(CardState, 12)
        End Get
    End Property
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
            ' getBit works on the 64 bits of an eight-byte Long, so bit 32 is within range.
            Inp9 = getBit(CardState, 32) ' Rain Sensor
        End Get
    End Property
    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = getBit(CardState, 19) ' Cloud Sensor
        End Get

    End Property
    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = getBit(CardState, 18) ' Observatory Safe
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

#End Region

#Region "Card Output Refresh"
    '========================================================================
    '
    '   USB Card Output Mapping
    '
    '========================================================================

    Private ReadOnly Property Out1() As CheckState
        Get
            ' Output bits: Out1–Out4 read bits 16, 18, 17 and 19, Out5–Out8 read bits 20–23, and
            ' Out15–Out18 read bits 28–31. Out9–Out14 always report Unchecked.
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

    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = CheckState.Unchecked
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = CheckState.Unchecked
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

#End Region

    ''' <summary>
    ''' Builds a name from the first eight elements of CardList(0), turning each into a character
    ''' with Chr, so that entry must hold at least eight numeric values. With no counted card it
    ''' returns the fixed not-found text.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get

            If CardCounts > 0 Then
                Dim sString As String = ""
                For n As Integer = 0 To 7
                    sString = sString & Chr(CardList(0)(n))
                Next
                FTDIDeviceName = sString
            Else
                FTDIDeviceName = "No FTDI Found"
            End If

        End Get
    End Property



    ''' <summary>
    ''' Role-indexed input cache. The role value is used as the array index, so only values 0–13 are
    ''' valid; larger ones throw IndexOutOfRangeException.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState

        Get
            Return mInp(i)
        End Get
        Set(value As CheckState)
            mInp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' VB array bounds are inclusive, so mInp has 14 slots (0–13) and mOut has 19 (0–18).
    ''' </summary>
    Private mInp(13) As CheckState
    Private mOut(18) As CheckState
    ''' <summary>
    ''' Arrays are reference types, so these start as the very same arrays as DefInputName and
    ''' DefOutputName. A write through InputName or OutputName also changes the Def table.
    ''' </summary>
    Private mInputName() As String = DefInputName
    Private mOutputName() As String = DefOutputName
    ''' <summary>
    ''' Every slot of both role tables holds the enum's zero value until the settings loaders run.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    Private mOutRole(18) As CardIo.TOutRole


    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stMiveViaUSBCard_v11

    ''' <summary>
    ''' Role-indexed output cache. Writing it changes only memory; hardware outputs change only
    ''' through setStateOutDigitalChannel and the card calls behind it. CardState_Current overwrites
    ''' every slot from 1 to 18 except the two Shutter 2 roles.
    ''' </summary>
    Public Property Out(i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Names per input role, stored in the array shared with DefInputName; valid indices are 0–13.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String

        Get
            Return mInputName(i)
        End Get
        Set(value As String)
            mInputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Names per output role, stored in the array shared with DefOutputName; valid indices are
    ''' 0–18.
    ''' </summary>
    Public Property OutputName(i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(value As String)
            mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Per-role input remapping, read by GetInput.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(value As CardIo.TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Per-role physical channel, read by OutRoleToOutput.
    ''' </summary>
    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property


    Public ReadOnly Property CardName
        Get
            Return ("MiveViaUSBCard v1.1")
        End Get
    End Property

#Region "Init Input/Output Name and Role from Def Settings"
    ''' <summary>
    ''' Runs the same four settings loaders as CardInit, but without clearing the caches or
    ''' searching for a card, so it can be called after a settings change while the card stays open.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()

        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

#End Region

    ''' <summary>
    ''' Counts per full dome turn, kept only in My.Settings. CardReadCounter adds it to negative
    ''' readings to wrap them into range.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInteger
        Get

            Return My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(value As UInteger)
            My.Settings.Def_DomeAzCounterFor360 = value
        End Set
    End Property


#Region "Open and Close Cards"
    '*********************************************************
    '
    '  Open and Close Cards
    '
    '*********************************************************



    Public Function CardOpen()

        ' Clearing the shared error first means the checks below, and CardExists, see only what
        ' this open attempt reports.
        MyDome.CardError.ErrorNum = 0

        ' A first call searches through CardInit. Later calls, with CardCounts already positive,
        ' skip CardInit, and so also skip clearing the caches and reloading roles.
        If CardCounts = 0 Then
            CardInit()
        End If


        ' Only the first listed device is opened.
        If CardCounts > 0 Then

            ' Start FindDevices
            CardHandler = Card.OpenDevices(CardList(0), MyDome.CardError.ErrorNum)


            '*************************************************************************
            ' Set Max Min. Counter Value , start deboucing time by open application
            '*************************************************************************
            If MyDome.CardError.ErrorNum = 0 Then
                ' Counter limits and debounce time are sent only after a clean open. The limits
                ' are taken from My.Settings each time the card is opened.
                Card.SetCounterMax(CardHandler, My.Settings.Def_DomeAzCounter_Max, MyDome.CardError.ErrorNum)
                Card.SetCounterMin(CardHandler, My.Settings.Def_DomeAzCounter_Min, MyDome.CardError.ErrorNum)
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
            End If

        Else
            ' No card: the handle stays 0, so CardClose will not try to close anything.
            CardHandler = 0
        End If


        If CardCounts = 0 Then
            ' Set last so that nothing above overwrites it. 100 is one of the codes
            ' CardCriticalErrors treats as critical, and any nonzero code makes CardExists false.
            MyDome.CardError.ErrorNum = 100 ' No USB Device was found SolraVex
        End If


        Return CardCounts


    End Function


    ''' <summary>
    ''' Closes the device only for a positive handle. CardHandler and CardCounts keep their values
    ''' afterwards, so CardExists can still report True after closing.
    ''' </summary>
    Public Sub CardClose()

        If CardHandler > 0 Then
            Card.CloseDevice(CardHandler, MyDome.CardError.ErrorNum)
        End If

    End Sub
#End Region

#Region "Read Card State / Card State TXT"

    Public ReadOnly Property CardStateTxt() As String
        '*********************************************************
        '
        '  Read Card State ans Translate To Text
        '
        '*********************************************************
        Get

            ' Reports presence from CardCounts alone; an open failure recorded in the error slot
            ' does not change this text.
            If CardCounts = 0 Then
                CardStateTxt = "MiveViaUSB Card not found"
            Else
                CardStateTxt = "MiveViaUSB connected"
            End If

        End Get
    End Property

#End Region

#Region "Read Error State TXT and Reset Error"
    ''' <summary>
    ''' Treats error codes 1, 2, 3 and 100 as critical and every other value, including 0, as
    ''' non-critical. It only inspects the shared error slot and makes no card call.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        '*********************************************************
        '
        '  Read Error State ans Translate To Text
        '
        '*********************************************************
        CardCriticalErrors = False

        If MyDome.CardError.ErrorNum = 1 Or MyDome.CardError.ErrorNum = 2 _
         Or MyDome.CardError.ErrorNum = 3 Or MyDome.CardError.ErrorNum = 100 Then
            CardCriticalErrors = True
        End If
    End Function
#End Region


    ''' <summary>
    ''' True only when a card was counted and the shared error slot is 0. CardState_Current
    ''' refreshes only when this is True, so any nonzero error, critical or not, stops refreshing
    ''' until the slot returns to 0. Within this class, the only explicit reset is in CardOpen.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        '*********************************************************
        '
        '  Card Exists
        ' 
        '********************************************************



        Get
            If (CardCounts > 0) Then

                CardExists = True
                If MyDome.CardError.ErrorNum > 0 Then
                    CardExists = False
                End If
            Else
                CardExists = False
            End If

            CardExists = CardExists

        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed access to InputName. The byte widens to the role enum, so indices above 13 fail
    ''' the same way as with InputName.
    ''' </summary>
    Public Property GetInputName(i As Byte) As String
        Get
            Return (InputName(i))
        End Get

        Set(value As String)
            InputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Byte-indexed access to OutputName; indices above 18 fail as they do there.
    ''' </summary>
    Public Property GetOutputName(i As Byte) As String
        Get
            Return (OutputName(i))
        End Get
        Set(value As String)
            OutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Checked when the given bit of value is set. BitConverter.GetBytes yields eight bytes
    ''' in host order (little-endian on x86 Windows), and BitArray numbers bits from the least
    ''' significant bit of the first byte. Example: value 4096 (2^12) gives bytes 00 10 00 ..., so
    ''' index 12, bit 4 of byte 1, is true and the result is Checked. When the guard fails, the
    ''' function returns its default, Unchecked.
    ''' </summary>
    Public Shared Function getBit(value As Long, BitNumber As Integer) As CheckState

        Dim byteArray As Byte() = BitConverter.GetBytes(value)
        Dim bArray As New BitArray(byteArray)
        If bArray.Length >= BitNumber Then

            If bArray(BitNumber) = True Then
                getBit = CheckState.Checked
            Else
                getBit = CheckState.Unchecked
            End If
        End If

    End Function

#Region "Check Card State "
    '*************************************************************************
    '
    '   Card State
    '   Card State of all Inputs and Outputs recalculated based on the Windows Timer
    '
    '*************************************************************************
    Public Property CardState_Old() As ULong
        Get
            ' Plain get and set over CardStateOld; no logic in this class reads it.
            CardState_Old = CardStateOld
        End Get
        Set(value As ULong)
            CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' The refresh step, done as a side effect of reading. It reads the card's digital word,
    ''' rebuilds the Out and Inp caches from it, records the word in CardStateCurrent, and reads the
    ''' extended rotation counter so CardRotateCounter_Get has a fresh value. When CardExists is
    ''' False, the caches are left as they were and the returned word is 0.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get

            ' Zeroing first makes a missing card show as all bits clear in the Inp and Out bit
            ' properties.
            CardState = 0
            If CardExists() = True Then

                CardState = Card.ReadAllDigital(CardHandler, MyDome.CardError.ErrorNum)

                '*************************************************************************
                '
                '   Card Input/Output Refresh
                '
                '*************************************************************************

                Dim i As Integer
                ' Shutter 2 outputs are skipped because they live only in this cache, set by the
                ' Shutter_2_Open, Shutter_2_Close and Shutter_2_Stop setters. GetOutput returns a
                ' constant Unchecked for them through Out13 and Out14, and copying that in would
                ' cancel a running Shutter 2 move.
                For i = 1 To 18
                    If i <> CardIo.TOutRole.Shutter_2_Open And i <> CardIo.TOutRole.Shutter_2_Close Then
                        Out(i) = GetOutput(i)
                    End If
                Next

                ' Inputs are refreshed through GetInput, so the InpRole remapping applies. This
                ' also covers the Shutter 2 end-sensor slots that Shutter_2_State and the Shutter
                ' 2 setters write; with an identity mapping, those slots are replaced here by card
                ' bits 26 and 27.
                For i = 1 To 13
                    Inp(i) = Me.GetInput(i)
                Next
            End If

            CardStateCurrent = CardState
            CardState_Current = CardState
            ' Read for its side effect: the property caches the extended counter in
            ' m_CardRotateCounter, and the local is not used further. This card call is made even
            ' when no card exists.
            Dim rotateCounter As Long = CardRotateCounter_Read

        End Get
    End Property

#End Region

#Region "Dome Hardware Layer"
    '*************************************************************************
    '
    '   Dome USB Card Rotation , It is really Dome State which is used as a request
    '
    '
    '*************************************************************************

    Public Property DomeCommand() As CardIo.TDomeState
        Get
            ' Stores the request only; nothing here starts a motor. DomeState reports DomeRotateTo
            ' from it unless the output cache shows stop or a direction.
            Return (Dome_Command)
        End Get
        Set(value As CardIo.TDomeState)

            Dome_Command = value

        End Set
    End Property


    '*************************************************************************
    '
    '   Dome USB Card Rotation , It is really Dome State which is used as a request
    '
    '
    '*************************************************************************

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            ' Slot for the previous request, for callers that compare it with DomeCommand; not
            ' read inside this class.
            Return (Dome_Command_Old)
        End Get
        Set(value As CardIo.TDomeState)

            Dome_Command_Old = value

        End Set
    End Property


    ''' <summary>
    ''' Derives the dome state from the output cache, with later checks overriding earlier ones:
    ''' Unknown, then RotateTo from the command, then CCW, CW, Stop, and finally StandBy when the
    ''' error slot holds 112. Example: the RotateCCW output on and the RotateCW output off make
    ''' DomeRotateCW Checked, so the result is DomeRotateCW. Both outputs off give DomeStop even
    ''' while DomeRotateTo is requested. The result is also cached for DomeStateTxt.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get


            DomeState = CardIo.TDomeState.DomeUnknown

            If Me.DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                DomeState = CardIo.TDomeState.DomeRotateTo
            End If


            If DomeRotateCCW = CheckState.Checked Then
                DomeState = CardIo.TDomeState.DomeRotateCCW
            End If

            If DomeRotateCW = CheckState.Checked Then
                DomeState = CardIo.TDomeState.DomeRotateCW
            End If

            If DomeStop = CheckState.Checked Then
                DomeState = CardIo.TDomeState.DomeStop
            End If

            If MyDome.CardError.ErrorNum = 112 Then
                DomeState = CardIo.TDomeState.DomeOnStanBy
            End If

            Dome_State = DomeState

        End Get
    End Property


    ''' <summary>
    ''' Turns the cached Dome_State into text. DomeUnknown reads as a card error, and any state not
    ''' listed yields an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        '*********************************************************
        '
        '  Read Card State ans Translate To Text
        '
        '*********************************************************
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


    '*************************************************************************
    '
    '   Dome USB Card Rotation
    '
    '
    '*************************************************************************
    Sub FindHome()
        ' Only sets the cached state so DomeStateTxt shows FindHome. No card command is sent, and
        ' the next DomeState read replaces it.
        Dome_State = CardIo.TDomeState.DomeFindHome
    End Sub

    ''' <summary>
    ''' The getter reports CCW only when both rotation outputs read back on in the cache. The setter
    ''' switches the channel configured for the RotateCW role, and the getter reflects that only
    ''' after the next CardState_Current refresh.
    ''' </summary>
    Property DomeRotateCCW() As CheckState
        Get
            DomeRotateCCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Checked Then
                DomeRotateCCW = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set
    End Property

    ''' <summary>
    ''' Reports CW when the RotateCCW output is on and the RotateCW output is off. The setter
    ''' switches the channel configured for the RotateCCW role.
    ''' </summary>
    Property DomeRotateCW() As CheckState
        Get
            DomeRotateCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked Then
                DomeRotateCW = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set
    End Property

    ''' <summary>
    ''' The getter is Checked when both rotation outputs are off. The setter ignores its value and
    ''' clears channels according to the cached direction: from CW it clears the RotateCCW channel,
    ''' from CCW it clears both, and with neither reported it sends nothing.
    ''' </summary>
    Property DomeStop() As CheckState
        Get
            DomeStop = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                DomeStop = CheckState.Checked
            End If
        End Get

        Set(value As CheckState)
            If DomeRotateCW Then
                CardClearDigitalChannel(CardIo.TOutRole.RotateCCW)
            End If

            If DomeRotateCCW Then
                CardClearDigitalChannel(CardIo.TOutRole.RotateCCW)
                CardClearDigitalChannel(CardIo.TOutRole.RotateCW)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Starts a relative move of the given number of counter steps. The count is clamped to 0–65535
    ''' first, so the UInt16 conversion cannot throw: 70000 becomes 65535 and -5 becomes 0. Only the
    ''' CCW and CW directions send a command; any other direction value is ignored.
    ''' </summary>
    Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)
        If DeltaAzCounter > 65535 Then
            DeltaAzCounter = 65535
        End If
        If DeltaAzCounter < 0 Then
            DeltaAzCounter = 0
        End If
        ' The converted value is stored back into the Long parameter, so the library is passed a
        ' Long holding at most 65535.
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        Select Case direction

            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(CardHandler, DeltaAzCounter, MyDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(CardHandler, DeltaAzCounter, MyDome.CardError.ErrorNum)
        End Select


    End Sub
#End Region

#Region "Shutter 1 Hardware Layer"
    '*************************************************************************
    '
    '   USB Card Shutter Layer . 
    '
    '*************************************************************************


    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return (m_Shutter_1_Command)
        End Get
        Set(value As CardIo.TShutterState)

            m_Shutter_1_Command = value

        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return (m_Shutter_1_Command_Old)
        End Get
        Set(value As CardIo.TShutterState)

            m_Shutter_1_Command_Old = value

        End Set
    End Property


    ''' <summary>
    ''' Derives the shutter 1 state with later checks overriding earlier ones: Unknown, Stop when
    ''' both outputs are off, Open or Close from the end sensors, then Closing and Opening from the
    ''' outputs. Example: open output on, close output off and the close sensor on give
    ''' ShutterIsClosing, because the Closing check comes after the sensor check. Both end sensors
    ''' on report Close.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState

        Get
            Dim state As CardIo.TShutterState
            state = CardIo.TShutterState.ShutterUnknown

            If Me.Shutter_1_Stop Then
                state = CardIo.TShutterState.ShutterStop
            End If

            ' CheckState converts to Boolean here: Unchecked is False, and Checked or
            ' Indeterminate is True.
            If Inp(CardIo.TInpRole.Shutter_1_Open) Then
                state = CardIo.TShutterState.ShutterIsOpen
            End If

            If Inp(CardIo.TInpRole.Shutter_1_Close) Then
                state = CardIo.TShutterState.ShutterIsClose
            End If

            If Shutter_1_Close Then
                state = CardIo.TShutterState.ShutterIsClosing
            End If

            If Shutter_1_Open Then
                state = CardIo.TShutterState.ShutterIsOpening
            End If

            Return (state)

        End Get

    End Property

    ''' <summary>
    ''' Text for a freshly computed Shutter_1_State; values outside the listed states fall back to
    ''' the error text.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        '*********************************************************
        '
        '  Read Card State ans Translate To Text
        '
        '*********************************************************
        Get
            Dim aShutterCode As String = "Shutter Error"

            Select Case Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen
                    aShutterCode = "Open"
                Case CardIo.TShutterState.ShutterIsClose
                    aShutterCode = "Close"
                Case CardIo.TShutterState.ShutterStop
                    aShutterCode = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    aShutterCode = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    aShutterCode = "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown
                    aShutterCode = "Shutter Error"
            End Select


            Shutter_1_StateTxt = aShutterCode

        End Get
    End Property

    ''' <summary>
    ''' Opening is reported when both shutter 1 outputs are on. The setter switches the channel
    ''' configured for the Shutter_1_Close role, and the getter sees the change only after the next
    ''' refresh.
    ''' </summary>
    Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then
                Shutter_1_Open = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property


    ''' <summary>
    ''' Closing is reported when only the Shutter_1_Open output is on. The setter switches the
    ''' channel configured for the Shutter_1_Open role.
    ''' </summary>
    Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Close = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    ''' <summary>
    ''' Stopped means both outputs are off. The setter ignores its value and clears both channels on
    ''' the card.
    ''' </summary>
    Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then
                Shutter_1_Stop = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)

            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
        End Set

    End Property

#End Region

#Region "Shutter 2 Hardware Layer"
    '*********************************************************
    '
    '   USB Card 2 Shutter Open/Close State
    '
    '*********************************************************
    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return (m_Shutter_2_Command)
        End Get
        Set(value As CardIo.TShutterState)


            m_Shutter_2_Command = value

        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return (m_Shutter_2_Command_Old)
        End Get
        Set(value As CardIo.TShutterState)

            m_Shutter_2_Command_Old = value

        End Set
    End Property

    ''' <summary>
    ''' Computes the shutter 2 state in the same override order as shutter 1, then runs a simulated
    ''' travel. While the cached outputs show opening or closing, each read adds one to
    ''' m_Shutter_Move_Counter_2 and clears both end-sensor slots. Example: after Shutter_2_Open is
    ''' set the counter is 0. Reads 1 to 1000 report Opening. Read 1001 sets the open-sensor slot
    ''' and stops the outputs, yet still returns the Opening computed earlier; the next read returns
    ''' ShutterIsOpen, since the sensor check overrides Stop.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState

        Get
            Dim state As CardIo.TShutterState
            state = CardIo.TShutterState.ShutterUnknown

            If Me.Shutter_2_Stop Then
                state = CardIo.TShutterState.ShutterStop
            End If

            If Inp(CardIo.TInpRole.Shutter_2_Open) Then
                state = CardIo.TShutterState.ShutterIsOpen
            End If

            If Inp(CardIo.TInpRole.Shutter_2_Close) Then
                state = CardIo.TShutterState.ShutterIsClose
            End If

            If Shutter_2_Close Then
                state = CardIo.TShutterState.ShutterIsClosing
            End If

            If Shutter_2_Open Then
                state = CardIo.TShutterState.ShutterIsOpening
            End If

            ' Every read during motion counts as one poll and clears both end-sensor slots, so an
            ' end position appears only once the limit below sets it.
            If Shutter_2_Open = CheckState.Checked Or Shutter_2_Close = CheckState.Checked Then
                m_Shutter_Move_Counter_2 = m_Shutter_Move_Counter_2 + 1
                Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked
                Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked

                ' More than 1000 polls ends the simulated move: the sensor slot for the direction
                ' of travel is set, and Shutter_2_Stop clears both outputs in the cache.
                If m_Shutter_Move_Counter_2 > 1000 Then
                    If Shutter_2_Close = CheckState.Checked Then
                        Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Checked
                    End If
                    If Shutter_2_Open = CheckState.Checked Then
                        Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Checked
                    End If
                    Shutter_2_Stop = CheckState.Checked
                End If

            End If

            ' Cached for Shutter_2_StateTxt.
            m_Shutter_2_State = state
            Shutter_2_State = state

        End Get

    End Property

    ''' <summary>
    ''' Reads the state cached by the last Shutter_2_State read, so it does not advance the
    ''' simulated travel. Before any state read, it reports Stopped, the field's initial value.
    ''' </summary>
    Public ReadOnly Property Shutter_2_StateTxt() As String
        '*********************************************************
        '
        '  Read Card State ans Translate To Text
        '
        '*********************************************************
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

        End Get
    End Property


    ''' <summary>
    ''' Unlike shutter 1, opening here means the Shutter_2_Open slot on and the close slot off. The
    ''' setter writes only memory: it sets the open slot, clears the close slot, restarts the poll
    ''' counter at 0 and copies the value into the open-sensor slot.
    ''' </summary>
    Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Open = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Open) = value
            Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(CardIo.TInpRole.Shutter_2_Open) = value
        End Set
    End Property

    ''' <summary>
    ''' Mirror of Shutter_2_Open for closing: close slot on and open slot off. The setter likewise
    ''' restarts the poll counter and copies the value into the close-sensor slot.
    ''' </summary>
    Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked Then
                Shutter_2_Close = CheckState.Checked
            End If

        End Get
        Set(value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Close) = value
            Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(CardIo.TInpRole.Shutter_2_Close) = value
        End Set
    End Property

    ''' <summary>
    ''' Stopped when both slots are off. The setter ignores its value and clears both slots in
    ''' memory only; the poll counter keeps its value and restarts on the next open or close.
    ''' </summary>
    Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked) And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then
                Shutter_2_Stop = CheckState.Checked
            End If

        End Get

        Set(value As CheckState)
            Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
        End Set


    End Property
#End Region

#Region "Relays"
    '*************************************************************************
    '
    '   USB CardRelays
    '
    '*************************************************************************


    Property TelescopeOnOff() As CheckState
        Get
            ' Relay getters read the Out cache, so after a set they report the new state only once
            ' CardState_Current has refreshed. The setter drives the channel configured in OutRole
            ' for this role.
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                TelescopeOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as TelescopeOnOff, for the CCD role.
    ''' </summary>
    Property CCDOnOff As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then
                CCDOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)

        End Set
    End Property

    ''' <summary>
    ''' Same pattern, for the light role.
    ''' </summary>
    Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then
                LightOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)

        End Set

    End Property

    ''' <summary>
    ''' Same pattern, for the fan role.
    ''' </summary>
    Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then
                FanOnOff = CheckState.Checked
            End If
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)


        End Set
    End Property

    ''' <summary>
    ''' Memory-only relay flag. The setter does not touch the card and forces CardStateOld to 1, as
    ''' do the setters of REL2–REL4, Shift, ScopeSync and WindSync.
    ''' </summary>
    Property REL1_OnOff() As CheckState
        Get
            REL1_OnOff = m_REL1_OnOff
        End Get
        Set(value As CheckState)
            m_REL1_OnOff = value

            CardStateOld = 1

        End Set
    End Property

    Property REL2_OnOff() As CheckState
        Get
            REL2_OnOff = m_REL2_OnOff
        End Get
        Set(value As CheckState)
            m_REL2_OnOff = value

            CardStateOld = 1

        End Set
    End Property

    Property REL3_OnOff() As CheckState
        Get
            REL3_OnOff = m_REL3_OnOff
        End Get
        Set(value As CheckState)
            m_REL3_OnOff = value

            CardStateOld = 1

        End Set
    End Property

    Property REL4_OnOff() As CheckState
        Get
            REL4_OnOff = m_REL4_OnOff
        End Get
        Set(value As CheckState)
            m_REL4_OnOff = value

            CardStateOld = 1

        End Set
    End Property

    Property Shift() As CheckState
        Get
            Shift = m_Shift
        End Get
        Set(value As CheckState)
            m_Shift = value

            CardStateOld = 1

        End Set
    End Property

    '*************************************************************************
    '
    ' MiveViaSync
    '
    '*************************************************************************


    Property ScopeSync() As CheckState
        Get
            ScopeSync = Global_TelescopeSync
        End Get
        Set(value As CheckState)
            Global_TelescopeSync = value

            CardStateOld = 1

        End Set
    End Property


    '*************************************************************************
    '
    ' Card Wind Sync
    '
    '*************************************************************************


    Property WindSync() As CheckState
        Get
            WindSync = m_WindSync
        End Get
        Set(value As CheckState)
            m_WindSync = value

            CardStateOld = 1

        End Set
    End Property
#End Region

#Region "Debouncing"
    '*************************************************************************
    '
    '   USB Card Debounce Time SetDebounce
    '
    '*************************************************************************

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)

        ' Passes the counter debounce time to the card. CardOpen calls it with the stored setting,
        ' and only after a clean open.
        Card.SetCounterDebounceTime(CardHandler, DebounceTime, MyDome.CardError.ErrorNum)

    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)


    End Sub
#End Region

#Region "Setup Digital Channel"
    '*************************************************************************
    '
    ' USB Card Digital Channel Set
    '
    '*************************************************************************

    Public Sub CardClearAllDigital()

        ' Clears every output on the card at once; the Out cache still shows the old states until
        ' the next refresh.
        Card.ClearAllDigital(CardHandler, MyDome.CardError.ErrorNum)


    End Sub

    ''' <summary>
    ''' Sets the physical channel that OutRole assigns to the role. Example: if the settings map the
    ''' RotateCW role to channel 2, passing RotateCW sets channel 2.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)

        Card.SetDigitalChannel(CardHandler, OutRoleToOutput(Channel), MyDome.CardError.ErrorNum)


    End Sub

    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)

        ' Clears the channel mapped to the role, using the same OutRole translation.
        Card.ClearDigitalChannel(CardHandler, OutRoleToOutput(Channel), MyDome.CardError.ErrorNum)


    End Sub

    ''' <summary>
    ''' Routes a check state to a clear or a set. Indeterminate matches neither case, so nothing is
    ''' sent.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, state As CheckState)
        Select Case state

            Case CheckState.Unchecked
                CardClearDigitalChannel(Channel)

            Case CheckState.Checked

                CardSetDigitalChannel(Channel)

        End Select
    End Sub

#End Region

#Region "Azimuth Encoder Optical Counter"
    '*************************************************************************
    '
    '  AZIMUTH ENCODER / COUNTER
    '
    '*************************************************************************

    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        ' Resets the card's single azimuth counter; CounterNr is not used.
        Card.ResetCounter(CardHandler, MyDome.CardError.ErrorNum)


    End Sub

    ''' <summary>
    ''' Last raw reading stored by CardReadCounter, possibly negative; no card call.
    ''' </summary>
    Public ReadOnly Property CounterAz() As Long
        Get
            Return (m_CounterAz)
        End Get


    End Property


    ''' <summary>
    ''' Reads the azimuth counter, stores the raw value in m_CounterAz, and wraps a negative reading
    ''' by adding the counts per full turn from My.Settings. Example: with 1000 counts per turn, a
    ''' reading of -25 is returned as 975, while CounterAz still gives -25. CounterNr and direction
    ''' do not affect the result.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer

        CardReadCounter = Card.ReadCounter(CardHandler, MyDome.CardError.ErrorNum)

        m_CounterAz = CardReadCounter

        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter
        End If

    End Function
#End Region

#Region "ON All Button State"
    Public Property OnOffAllState() As CheckState
        '*************************************************************************
        '
        'All Relays OnOff State
        '
        '*************************************************************************

        Get
            Return (mOnOfAllState)
        End Get
        Set(value As CheckState)
            mOnOfAllState = value
        End Set
    End Property
#End Region

#Region "Card Information"

    ''' <summary>
    ''' Queries the firmware version from the card on every read, so each use costs a card call.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        '*************************************************************************
        '
        'Get Firmware version
        '
        '*************************************************************************

        Get
            Return (Card.ReadVersionFirmware(CardHandler, MyDome.CardError.ErrorNum))
        End Get

    End Property

    Public ReadOnly Property CardVersionDll() As String
        '*************************************************************************
        '
        'Get Dll version
        '
        '*************************************************************************

        Get
            ' Library version; no device handle is passed.
            Return (Card.ReadVersionDll())
        End Get

    End Property
#End Region

#Region "USB Port Reset / Serial Port Restart"
    Public Sub RestartUSBPort()
        ' Issues the library's reset on the current device handle.
        Card.FtReset(CardHandler, MyDome.CardError.ErrorNum)
    End Sub

#End Region

#Region "Set Shutter Power Only In Home Position "
    '*************************************************************************
    '
    'Set Shutter Power and allow shutter only in Home Position
    '
    '*************************************************************************

    Public Property Shutter_Power_OnlyAtHomePosition As Object
        Get
            Return (m_Shutter_Power_OnlyAtHomePosition)
        End Get
        Set(value As Object)
            m_Shutter_Power_OnlyAtHomePosition = value
        End Set
    End Property
#End Region

#Region "Power Savings"
    ''' <summary>
    ''' The setter acts only when the firmware version compares greater than
    ''' MyDome.mNewFirmvareVersion. In that case it enables or disables position saving on the card
    ''' and records the choice. Otherwise the call has no effect and the getter keeps returning the
    ''' previous value. Each set reads the firmware version from the card.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(value As Boolean)
            If CardVersionFirmware > MyDome.mNewFirmvareVersion Then
                If value Then
                    Card.EPOSSAVE(CardHandler, MyDome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DPOSSAVE(CardHandler, MyDome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If
        End Set
    End Property
#End Region

    '*************************************************************************
    '
    '   Dome USB Card Rotation Counter , It is number of steps so overflow event is more accurate
    '
    '
    '*************************************************************************

#Region " Card Rotate Counter Overflow"
    ''' <summary>
    ''' Reads the extended rotation counter from the card and caches it.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            m_CardRotateCounter = Card.ReadCounterExt(CardHandler, MyDome.CardError.ErrorNum)
            CardRotateCounter_Read = m_CardRotateCounter
        End Get
    End Property

    ''' <summary>
    ''' Cached value from the last CardRotateCounter_Read, including the read CardState_Current
    ''' makes on every refresh; no card call.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get

            CardRotateCounter_Get = m_CardRotateCounter

        End Get

    End Property

    ''' <summary>
    ''' Resets the counter on the card; the cache keeps its old value until the next read.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(CardHandler, MyDome.CardError.ErrorNum)
    End Sub


#End Region

#Region "Error State"
    Public ReadOnly Property ErrorNumStr As String
        Get
            ' Returns the shared error code, turned into text by implicit conversion to String.
            Return (MyDome.CardError.ErrorNum)
        End Get
    End Property

    Public ReadOnly Property ErrorInfo
        Get
            ' The same error code, returned untyped.
            ErrorInfo = MyDome.CardError.ErrorNum
        End Get
    End Property
#End Region

#Region " Power On Off"
    Public Property PowerOnOff() As CheckState
        Get
            PowerOnOff = m_PowerState

        End Get
        Set(value As CheckState)
            m_PowerState = value
        End Set
    End Property
#End Region

#Region "Shutter Auto close"

    ''' <summary>
    ''' The setter ignores its argument and rebuilds the mask from seven My.Settings flags: rain 1,
    ''' cloud 2, no power 4, low shutter battery 8, PC link 16, free input 32 and low dome battery
    ''' 64. For example, rain plus no power gives 5. The getter works the other way only for set
    ''' bits: it turns each matching setting on, never off, then returns the mask.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim m_AutoClose_Events_Flag As Long
            m_AutoClose_Events_Flag = m_AutoClose_Events

            If getBit(m_AutoClose_Events_Flag, 0) = CheckState.Checked Then My.Settings.Def_Use_Card_Rain_Sensor = True
            If getBit(m_AutoClose_Events_Flag, 1) = CheckState.Checked Then My.Settings.Def_Use_Card_Cloud_Sensor = True
            If getBit(m_AutoClose_Events_Flag, 2) = CheckState.Checked Then My.Settings.Def_Use_Card_NoPower_Sensor = True
            If getBit(m_AutoClose_Events_Flag, 3) = CheckState.Checked Then My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True
            If getBit(m_AutoClose_Events_Flag, 4) = CheckState.Checked Then My.Settings.Def_Use_Card_PCLink_Sensor = True
            If getBit(m_AutoClose_Events_Flag, 5) = CheckState.Checked Then My.Settings.Def_Use_Card_FreeInput_Sensor = True
            If getBit(m_AutoClose_Events_Flag, 6) = CheckState.Checked Then My.Settings.Def_Use_Low_Dome_Battery_Treshold = True
            Shutter_AutoClose_Events = CInt(m_AutoClose_Events_Flag)
        End Get

        Set(value As Integer)
            Dim AutoCloseEventFlag As Integer = 0

            ' Each flag adds 2 to the power of its position, matching the getBit indices 0–6 that
            ' the getter tests.
            If My.Settings.Def_Use_Card_Rain_Sensor Then
                ' Rain sensor low = shutter should be closed
                AutoCloseEventFlag += 1  '(2 ^ 0)
            End If
            If My.Settings.Def_Use_Card_Cloud_Sensor Then
                ' Cloud sensor low = shutter should be closed
                AutoCloseEventFlag += 2  '(2 ^ 1)
            End If
            If My.Settings.Def_Use_Card_NoPower_Sensor Then
                ' Power present sense low = shutter should be closed
                AutoCloseEventFlag += 4   '(2 ^ 2)
            End If
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                ' Battery level on dome within treshold has low level = shutter should be closed
                AutoCloseEventFlag += 8  '(2 ^ 3)
            End If
            If My.Settings.Def_Use_Card_PCLink_Sensor Then
                ' PC Link
                AutoCloseEventFlag += 16   '(2 ^ 4)
            End If
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                ' Free Input
                AutoCloseEventFlag += 32   '(2 ^ 5)
            End If

            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                AutoCloseEventFlag += 64  '(2 ^ 6)
            End If

            m_AutoClose_Events = AutoCloseEventFlag
        End Set
    End Property

#End Region

#Region "New Connect Layer"


    ''' <summary>
    ''' Returns a fixed 100 without any card call.
    ''' </summary>
    Public ReadOnly Property Multimeter_LinkStrength()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (100)
        End Get
    End Property

    ''' <summary>
    ''' This temperature reading and the humidity, pressure and supply readings below return a fixed
    ''' 0 without card calls.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In()
        '*************************************************************************
        '
        '  Get Input Temperature
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_Out()
        '*************************************************************************
        '
        '  Get Output Temperature
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        '*************************************************************************
        '
        '   Get Sensor Temperature
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_Preassure()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get

    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get

    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (0)
        End Get

    End Property

    ''' <summary>
    ''' Returns m_PowerFailure, which nothing in this class changes.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (m_PowerFailure)
        End Get

    End Property

    ''' <summary>
    ''' Always Checked, without reading the card. The rain, cloud, scope-at-home and free-input
    ''' properties below always return Unchecked, independent of the Inp cache.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (CheckState.Checked)
        End Get

    End Property

    Public ReadOnly Property Input_RainSensor As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (CheckState.Unchecked)
        End Get

    End Property

    Public ReadOnly Property Input_CloudSensor As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (CheckState.Unchecked)
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (CheckState.Unchecked)
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            Return (CheckState.Unchecked)
        End Get
    End Property

    ''' <summary>
    ''' Memory-only flag; no card access.
    ''' </summary>
    Public Property WeatherProtect() As CheckState
        '*************************************************************************
        '
        '   Multimeter
        '
        '
        '
        '*************************************************************************
        Get
            WeatherProtect = s_WeatherProtect
        End Get
        Set(value As CheckState)
            s_WeatherProtect = value
        End Set
    End Property


    ''' <summary>
    ''' Each read can change the count. Without an encoder, it steps by one per read while the
    ''' shutter is opening or closing, so the count is the number of reads during travel. A count
    ''' above the stored maximum becomes the new maximum and is saved to My.Settings. At the close
    ''' end the count snaps to 0, and at the open end to the maximum. Example: with a maximum of 500
    ''' and a count of 500 while opening, the next read gives 501 and raises the maximum to 501.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get
            If My.Settings.Def_Shutter_1_Have_Encoder = False Then
                If Shutter_1_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter += 1
                End If
                If Shutter_1_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter -= 1
                End If
            End If

            ' This growth path writes the field directly, so it skips the MaxValue setter's zero
            ' rule.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' End states reset the count, closed to 0 and open to the current maximum, which
            ' corrects any drift from counting reads.
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
            End If

            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return (m_shutter_1_counter)
        End Get
        Set(value As Long)
            m_shutter_1_counter = value
        End Set
    End Property

    ''' <summary>
    ''' Steps the count like Shutter_1_Counter, but each Shutter_2_State read it makes also advances
    ''' the simulated travel poll counter. One read of this property makes up to four such reads, so
    ''' it moves the simulation up to four polls at a time.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
        '*************************************************************************
        '
        '   Shutter Counter
        '
        '
        '
        '*************************************************************************
        Get
            If My.Settings.Def_Shutter_2_Have_Encoder = False Then
                If Shutter_2_State = CardIo.TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter += 1
                End If
                If Shutter_2_State = CardIo.TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter -= 1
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

            Return (m_shutter_2_counter)
        End Get
        Set(value As Long)
            m_shutter_2_counter = value
        End Set
    End Property

    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        '*************************************************************************
        '
        '   Shutter Counter Read after counter was already read using Shutter_1_Counter
        '   This property is safe in multithread environment
        '
        '*************************************************************************
        Get
            Return (m_shutter_1_counter)
        End Get
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        '*************************************************************************
        '
        '   Shutter Counter Read after counter was already read using Shutter_2_Counter
        '   This property is safe in multithread environment
        '
        '*************************************************************************
        Get
            Return (m_shutter_2_counter)
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces 0 with 1, so the Degrees_Position division never sees a zero maximum set
    ''' through this path; negative values pass unchanged.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue As Long
        '*************************************************************************
        '
        '   Shutter Counter Max Value
        '
        '
        '
        '*************************************************************************
        Get
            Return (m_shutter_1_Counter_MaxValue)
        End Get
        Set(value As Long)
            If value = 0 Then
                value = 1
            End If
            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Same zero-to-one rule as for shutter 1.
    ''' </summary>
    Public Property Shutter_2_Counter_MaxValue As Long
        '*************************************************************************
        '
        '   Shutter Counter Max Value
        '
        '
        '
        '*************************************************************************
        Get
            Return (m_shutter_2_Counter_MaxValue)
        End Get
        Set(value As Long)
            If value = 0 Then
                value = 1
            End If
            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Scales the count linearly to the full opening angle. Example: a 90 degree maximum, a count
    ''' of 250 and a maximum of 500 give 90 × 250 / 500 = 45. VB's / is floating-point division, so
    ''' counts below the maximum give fractions rather than 0. A zero maximum, possible from the
    ''' initial settings load, returns 0.0.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        '*************************************************************************
        '
        '   Shutter Position in Degrees
        '
        '
        '
        '*************************************************************************
        Get
            If m_shutter_1_Counter_MaxValue = 0 Then
                Return (0.0)
            Else
                Return (m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue))
            End If

        End Get

    End Property

    ''' <summary>
    ''' Same linear scaling, for shutter 2.
    ''' </summary>
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        '*************************************************************************
        '
        '   Shutter Position in Degrees
        '
        '
        '
        '*************************************************************************
        Get
            If m_shutter_2_Counter_MaxValue = 0 Then
                Return (0.0)
            Else
                Return (m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue))
            End If

        End Get
    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String
        '*************************************************************************
        '
        'Get Firmware version
        '
        '*************************************************************************

        Get
            ' Returns the number 1, which the String return type turns into the text "1".
            Return (1)
        End Get

    End Property

    Public Sub Thermostats_Set_Settings_In_Card()

    End Sub

    Sub SafeCommunication_Start()

    End Sub

    Sub SafeCommunication_Stop()

    End Sub

#End Region

End Class
