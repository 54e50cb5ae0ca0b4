Imports ASCOM.Utilities
Imports System.Collections
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.IO
Imports DCMlib_10

''' <summary>
''' Driver for the USB relay card. The whole digital state is read as one 64-bit word and decoded
''' with getBit. 1-based Inp and Out arrays mirror the inputs and outputs, and role tables map roles
''' to bits and channels.
''' </summary>
Public Class MiveViaCard_v09

    ''' <summary>
    ''' Initial values for Inputs names
    ''' </summary>
    ''' <remarks></remarks>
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

    ''' <summary>
    ''' Initial values for Outputs names
    ''' </summary>
    ''' <remarks></remarks>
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
                                        "", _
                                        "", _
                                        "", _
                                        ""}

    ''' <summary>
    ''' Identify the Card 
    ''' </summary>
    ''' <remarks></remarks>

    Public CardType As TCardTypes = TCardTypes.stMiveViaUSBCard_v09

    ''' <summary>
    '''  The 13 possible Inputs like digital sensors
    ''' </summary>
    ''' <remarks></remarks>
    Private mInp(13) As CheckState

    ''' <summary>
    ''' The 18 possible outputs-relays
    ''' </summary>
    ''' <remarks></remarks>
    Private mOut(18) As CheckState

    ''' <summary>
    ''' Inputs Names
    ''' </summary>
    ''' <remarks></remarks>
    Private mInputName() As String = DefInputName

    ''' <summary>
    ''' Outputs Names
    ''' </summary>
    ''' <remarks></remarks>
    Private mOutputName() As String = DefOutputName


    ''' <summary>
    ''' Inputs Roles
    ''' </summary>
    ''' <remarks></remarks>
    Private mInpRole(13) As TInpRole

    ''' <summary>
    ''' Outputs Roles
    ''' </summary>
    ''' <remarks></remarks>
    Private mOutRole(18) As TOutRole

    ''' <summary>
    ''' Main card object
    ''' </summary>
    ''' <remarks></remarks>
    Dim Card As New DCMClass_10  ' Main Card
    ''' <summary>
    ''' PC Handler
    ''' </summary>
    ''' <remarks></remarks>
    Dim CardHandler As Object = 0

    ''' <summary>
    ''' Number of card connected to PC
    ''' </summary>
    ''' <remarks></remarks>
    Dim CardCounts As Object = 0

    ''' <summary>
    ''' List card connected to
    ''' </summary>
    ''' <remarks></remarks>
    Dim CardList As Object = Nothing

    ''' <summary>
    '''  Card state Read from card
    ''' </summary>
    ''' <remarks></remarks>
    Dim CardState As ULong = 0

    ''' <summary>
    ''' CardStateCurrent is refreshed on every CardState_Current read. CardStateOld is set only
    ''' through CardState_Old or the relay and sync setters.
    ''' </summary>
    Dim CardStateCurrent As ULong = 0 ' Card state current read from card
    Dim CardStateOld As ULong = 0     ' Card state Old read from card

    Dim CardActionCurrent As TAction  '0 1 2 3 4 5
    Dim CardActionOld As TAction

    ''' <summary>
    ''' DomeState and FindHome overwrite this. DomeStateTxt reads it without refreshing.
    ''' </summary>
    Dim Dome_State As TDomeState = TDomeState.DomeStop    'Stop 0, Rotate CW 1, Rotate CCW 2, Unknown 3 Card Error
    Dim Dome_Command As TDomeState = TDomeState.DomeStop  'Stop 0, Rotate CW 1, Rotate CCW 2, Unknown 3 Card Error
    Dim Dome_Command_Old As TDomeState = TDomeState.DomeStop 'Stop 0, Rotate CW 1, Rotate CCW 2, Unknown 3 Card Error

    ''' <summary>
    ''' Setters and the Open, Close and State getters update this field, and it keeps its value
    ''' between sensor changes.
    ''' </summary>
    Dim m_Shutter_1_State As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim m_Shutter_2_State As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command As TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As TShutterState = TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Declared without a type, so it is an Object. It counts Shutter_2_State reads while shutter 2
    ''' moves.
    ''' </summary>
    Dim m_Shutter_Move_Counter_2 = 0

    Dim m_REL1_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL2_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL3_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL4_OnOff As CheckState = CheckState.Unchecked

    Dim m_Shift As CheckState = CheckState.Unchecked
    Dim Global_TelescopeSync As CheckState = CheckState.Unchecked
    Dim m_WindSync As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Loaded from settings at CardInit, then replaced by the raw value on each CardReadCounter
    ''' call. That raw value can be negative.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    Dim m_Shutter_Power_OnlyAtHomePosition As Boolean
    Dim mSavePosition As Boolean = True
    Dim m_CardRotateCounter As Long = 0

    Dim m_PowerState As CheckState = CheckState.Checked
    Dim m_AutoClose_Events As Long
    Dim m_PowerFailure = CheckState.Unchecked
    Dim s_WeatherProtect As CheckState = CheckState.Unchecked


    ''' <summary>
    ''' Seeded from settings when the instance is created. Only the maximum values are written back
    ''' to settings.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue

    ''' <summary>
    ''' Shutter Max Opening Degrees
    ''' </summary>
    ''' <remarks></remarks>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree

    ''' <summary>
    ''' Get Output Names From Def Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetOutputNamesFromDefSettings()
        ' mOutputName is initialised with the same array reference as DefOutputName. Writes
        ' through OutputName therefore also change DefOutputName.
        OutputName(TOutRole.RotateCCW) = My.Settings.Def_Relays_Name_01
        OutputName(TOutRole.RotateCW) = My.Settings.Def_Relays_Name_02
        OutputName(TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Name_03
        OutputName(TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Name_04
        OutputName(TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Name_05
        OutputName(TOutRole.CCDOnOff) = My.Settings.Def_Relays_Name_06
        OutputName(TOutRole.LightOnOff) = My.Settings.Def_Relays_Name_07
        OutputName(TOutRole.FanOnOff) = My.Settings.Def_Relays_Name_08
        OutputName(TOutRole.Rel1) = My.Settings.Def_Relays_Name_09
        OutputName(TOutRole.Rel2) = My.Settings.Def_Relays_Name_10
        OutputName(TOutRole.Rel3) = My.Settings.Def_Relays_Name_11
        OutputName(TOutRole.Rel4) = My.Settings.Def_Relays_Name_12
        OutputName(TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Name_13
        OutputName(TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Name_14

    End Sub

    ''' <summary>
    ''' Get Input Names From Def Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetInputNamesFromDefSettings()
        ' Only these seven input names come from settings. The other indices keep the DefInputName
        ' texts, and that array is shared with mInputName in the same way as the output names.
        InputName(TInpRole.AzCounter) = My.Settings.Def_Sensor_Name_01
        InputName(TInpRole.RotateCCW) = My.Settings.Def_Sensor_Name_02
        InputName(TInpRole.AtHome) = My.Settings.Def_Sensor_Name_03
        InputName(TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Name_04
        InputName(TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Name_05
        InputName(TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Name_06
        InputName(TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Name_07

    End Sub

    ''' <summary>
    ''' Get Out Role From Def Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetOutRoleFromDefSettings()
        ' These values are the physical channel numbers. CardSetDigitalChannel and
        ' CardClearDigitalChannel pass them to the card through OutRoleToOutput.
        OutRole(TOutRole.RotateCCW) = My.Settings.Def_Relays_Role_Number_01_Rotation_CCW
        OutRole(TOutRole.RotateCW) = My.Settings.Def_Relays_Role_Number_02_Rotation_CW
        OutRole(TOutRole.Shutter_1_Open) = My.Settings.Def_Relays_Role_Number_03_Shutter_1_Open
        OutRole(TOutRole.Shutter_1_Close) = My.Settings.Def_Relays_Role_Number_04_Shutter_1_Close
        OutRole(TOutRole.TelescopeOnOff) = My.Settings.Def_Relays_Role_Number_05_Scope_On_Off
        OutRole(TOutRole.CCDOnOff) = My.Settings.Def_Relays_Role_Number_06_CCD_On_Off
        OutRole(TOutRole.LightOnOff) = My.Settings.Def_Relays_Role_Number_07_Light_On_Off
        OutRole(TOutRole.FanOnOff) = My.Settings.Def_Relays_Role_Number_08_Fan_On_Off
        OutRole(TOutRole.Rel1) = My.Settings.Def_Relays_Role_Number_09_REL1
        OutRole(TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        OutRole(TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        OutRole(TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4
        OutRole(TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        OutRole(TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close


    End Sub

    ''' <summary>
    ''' Get Input Role From Def Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetInputRoleFromDefSettings()

        ' GetInput uses these values as a mapping. The role stored for index i picks which InpN
        ' bit answers for that role. Example: storing Shutter_1_Open under AtHome makes
        ' GetInput(AtHome) return Inp4.
        InpRole(TInpRole.AzCounter) = My.Settings.Def_Sensor_Role_Number_01_Az_Counter
        InpRole(TInpRole.RotateCCW) = My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW
        InpRole(TInpRole.AtHome) = My.Settings.Def_Sensor_Role_Number_03_Home

        InpRole(TInpRole.Shutter_1_Open) = My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open
        InpRole(TInpRole.Shutter_1_Close) = My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close

        InpRole(TInpRole.Shutter_2_Open) = My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open
        InpRole(TInpRole.Shutter_2_Close) = My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close

        InpRole(TInpRole.ScopeAthome) = My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home
        InpRole(TInpRole.RainSensor) = My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor
        InpRole(TInpRole.CloudSensor) = My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor
        InpRole(TInpRole.ObservatorySafe) = My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe
        InpRole(TInpRole.PowerFailure) = My.Settings.Def_Sensor_Role_Number_12_Power_Failure
        InpRole(TInpRole.FreeInput) = My.Settings.Def_Sensor_Role_Number_13_Free_Input

    End Sub

    ''' <summary>
    ''' Init Card
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CardInit()

        ' Resets the mirrors, loads roles, names and counters, then searches for devices. Returns
        ' the number found, or 0 when the search fails.
        Dim i As Integer
        For i = 1 To 13
            Inp(i) = CheckState.Unchecked    ' Unknown at init 
        Next

        For i = 1 To 18
            Out(i) = CheckState.Unchecked
        Next

        ' Roles are loaded before the card search, so role mapping works even when no card is
        ' found.
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

        ' Azimuth and rotation counters are restored from settings so they survive a restart.
        m_CounterAz = My.Settings.Def_Dome_Counter_Az
        m_CardRotateCounter = My.Settings.Def_Dome_Counter_Rotate

        ' Devices are searched only while none have been found. Once a card is listed, later calls
        ' keep CardList and the count.
        If CardCounts = 0 Then

            ' An exception from FindDevices jumps past the search and leaves CardCounts at 0.
            On Error GoTo keepgoing
            CardCounts = Card.FindDevices(CardList, CardError.ErrorNum)
            If CardCounts = 0 Then GoTo keepgoing
        End If
        Return CardCounts
keepgoing:

        On Error GoTo keepgoing1

        Return CardCounts
keepgoing1:

        Return CardCounts

    End Function

#Region "Inp"


    ''' <summary>
    ''' Get Input state
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property GetInput(ByVal i As TInpRole) As CheckState
        Get

            Dim a As CheckState
            Select Case InpRole(i)
                Case TInpRole.AzCounter : a = Inp1
                Case TInpRole.RotateCCW : a = Inp2
                Case TInpRole.AtHome : a = Inp3

                Case TInpRole.Shutter_1_Open : a = Inp4
                Case TInpRole.Shutter_1_Close : a = Inp5
                Case TInpRole.Shutter_2_Open : a = Inp6
                Case TInpRole.Shutter_2_Close : a = Inp7

                Case TInpRole.ScopeAthome : a = Inp8
                Case TInpRole.RainSensor : a = Inp9
                Case TInpRole.CloudSensor : a = Inp10
                Case TInpRole.ObservatorySafe : a = Inp11
                Case TInpRole.PowerFailure : a = Inp12
                Case TInpRole.FreeInput : a = Inp13

            End Select

            Return a
        End Get
    End Property
#End Region

#Region "Out"

    ''' <summary>
    ''' Get Ouput state
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property GetOutput(ByVal i As TOutRole) As CheckState
        Get
            ' The role is used as-is here, with no lookup through OutRole as GetInput does with
            ' InpRole.
            Dim a As CheckState

            Select Case i
                Case TOutRole.RotateCCW : a = Out1
                Case TOutRole.RotateCW : a = Out2
                Case TOutRole.Shutter_1_Open : a = Out3
                Case TOutRole.Shutter_1_Close : a = Out4

                Case TOutRole.TelescopeOnOff : a = Out5
                Case TOutRole.CCDOnOff : a = Out6
                Case TOutRole.LightOnOff : a = Out7
                Case TOutRole.FanOnOff : a = Out8

                Case TOutRole.Rel1 : a = Out9
                Case TOutRole.Rel2 : a = Out10
                Case TOutRole.Rel3 : a = Out11
                Case TOutRole.Rel4 : a = Out12

                Case TOutRole.Shutter_2_Open : a = Out13
                Case TOutRole.Shutter_2_Close : a = Out14

                Case TOutRole.Shift : a = Out15
                Case TOutRole.ScopeSync : a = Out16
                Case TOutRole.WindSync : a = Out17
                Case TOutRole.WeatherProtect : a = Out18

            End Select

            Return a
        End Get
    End Property


    ''' <summary>
    ''' Output i to output digital channel (1-2)
    ''' </summary>
    ''' <param name="i"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OutRoleToOutput(ByVal i As TOutRole) As TOutRole
        ' This returns the configured card channel for a role. It is the only place where output
        ' roles are translated before reaching the card.
        OutRoleToOutput = OutRole(i)
    End Function

#End Region

#Region "digital Card"


    ''' <summary>
    ''' Inp1 Azimuth Counter
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp1() As CheckState
        Get
            ' This is the low-bit-first numbering of getBit. Example: a state of &H1000 (4096) has
            ' only bit 12 set, so Inp1 reads Checked.
            Inp1 = getBit(CardState, 12)
        End Get
    End Property
    ''' <summary>
    ''' Inp2 Rotate CCW
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Inp2 = CheckState.Unchecked
        End Get
    End Property
    ''' <summary>
    ''' Inp3 At home
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp3() As CheckState
        Get
            Inp3 = getBit(CardState, 13)
        End Get
    End Property

    ''' <summary>
    ''' Inp4 Shutter open
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp4() As CheckState
        Get
            Inp4 = getBit(CardState, 14)
        End Get
    End Property

    ''' <summary>
    ''' Inp5 Shutter close
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp5() As CheckState
        Get
            Inp5 = getBit(CardState, 15)
        End Get
    End Property


    ''' <summary>
    ''' Inp6 OpSafe
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp6() As CheckState
        Get
            Inp6 = getBit(CardState, 26)
        End Get
    End Property

    ''' <summary>
    ''' Inp7 Cloud sensor
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp7() As CheckState
        Get
            Inp7 = getBit(CardState, 27)
        End Get
    End Property

    ''' <summary>
    ''' Inp8 scope home
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp8() As CheckState
        Get
            Inp8 = getBit(CardState, 17)
        End Get
    End Property
    ''' <summary>
    ''' Inp9 REIN Rain Sensor
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp9() As CheckState
        Get
            Inp9 = getBit(CardState, 32)
        End Get
    End Property
    ''' <summary>
    ''' Inp10 Noise Sensor
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = getBit(CardState, 19)
        End Get
    End Property

    ''' <summary>
    ''' Inp11 Observatory Safe
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = getBit(CardState, 18)
        End Get
    End Property

    ''' <summary>
    ''' Inp 12 Power Failure
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp12() As CheckState
        Get
            Inp12 = CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Is Shitter at close position?
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = getBit(CardState, 16)
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.1 Rotate CCW
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = getBit(CardState, 16)
        End Get
    End Property
    ''' <summary>
    ''' Out Rel.2 Rotate CW
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = getBit(CardState, 18)
        End Get
    End Property
    ''' <summary>
    ''' Out Rel.3 Card Relay 3 open shutter1
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = getBit(CardState, 17)
        End Get
    End Property


    ''' <summary>
    ''' Out Rel.4 Card Relay 4 close shutter1
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out4() As CheckState
        Get
            Out4 = getBit(CardState, 19)
        End Get
    End Property


    ''' <summary>
    ''' Out Rel.5 Scope On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out5() As CheckState
        Get
            Out5 = getBit(CardState, 20)
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.6 CCD On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out6() As CheckState
        Get
            Out6 = getBit(CardState, 21)
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.7 Light On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out7() As CheckState
        Get
            Out7 = getBit(CardState, 22)
        End Get
    End Property
    ''' <summary>
    ''' Out Rel.8 Fun On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out8() As CheckState
        Get
            Out8 = getBit(CardState, 23)
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.9 R1 On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out9() As CheckState
        Get
            Out9 = CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.10 R2 On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.11 R3 On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = CheckState.Unchecked
        End Get
    End Property
    ''' <summary>
    ''' Out Rel.12 R4 On Off
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.13  Shutter 2 Open
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = Out(TOutRole.Shutter_2_Open)
        End Get
    End Property

    ''' <summary>
    ''' Out Rel.14 Shutter 2 Close
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = Out(TOutRole.Shutter_2_Close)
        End Get
    End Property

    ''' <summary>
    ''' Out Shift
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out15() As CheckState
        Get
            Out15 = getBit(CardState, 28)
        End Get
    End Property

    ''' <summary>
    ''' Out Scope Sync
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out16() As CheckState
        Get
            Out16 = getBit(CardState, 29)
        End Get
    End Property

    ''' <summary>
    ''' Out Wind Sync
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out17() As CheckState
        Get
            Out17 = getBit(CardState, 30)
        End Get
    End Property

    ''' <summary>
    ''' Out Weather Protect
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property Out18() As CheckState
        Get
            Out18 = getBit(CardState, 31)
        End Get
    End Property


#End Region

#Region "Properties:Inp Out"

    ''' <summary>
    ''' Name to GUI of the device
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FTDIDeviceName() As String
        '  Name to GUI of the device
        Get
            ' CardList is late-bound. The first 8 entries of the first device record are taken as
            ' character codes, so that record must hold at least 8 entries.
            If CardCounts > 0 Then
                Dim DeviceName As String = ""
                Dim i As Integer
                For i = 0 To 7
                    DeviceName = DeviceName & Chr(CardList(0)(i))

                Next
                Return DeviceName
            Else
                Return "No FTDI Found"
            End If

        End Get

    End Property

    '   Inout '
    '------------------------------------------------------------------------------------------
    '   1   Azm Counter
    '   2   Rotate CCW
    '   3  At home

    '   4   Shutter Open
    '   5   Shutter Close
    '   6   Shutter Open
    '   7   Shutter Close

    '  8   scope at home
    '  9   RainSensor
    '  10   Noise
    '  11   ObservatorySafe
    '  12   Power Fail
    '  13   Free


    Public Property Inp(ByVal i As TInpRole) As CheckState
        Get
            ' Valid indices are 0..13; index 0 is unused. Other values throw
            ' IndexOutOfRangeException.
            Inp = mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Valid indices are 0..18; index 0 is unused.
    ''' </summary>
    Public Property Out(ByVal i As TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' mInputName holds 14 entries, 0..13.
    ''' </summary>
    Public Property InputName(ByVal i As TInpRole) As String
        Get
            InputName = mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' mOutputName holds 19 entries, 0..18.
    ''' </summary>
    Public Property OutputName(ByVal i As TOutRole) As String
        Get
            OutputName = mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

    Public Property InpRole(ByVal i As TInpRole) As TInpRole
        Get
            InpRole = mInpRole(i)
        End Get
        Set(ByVal value As TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As TOutRole) As TOutRole
        Get
            OutRole = mOutRole(i)
        End Get
        Set(ByVal value As TOutRole)
            mOutRole(i) = value
        End Set
    End Property
#End Region

#Region "Card"
    ''' <summary>
    ''' return Card Name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardName
        Get
            CardName = "MiveViaUSBCard v0.9"
        End Get
    End Property

    ''' <summary>
    ''' Reloads roles and names from settings without touching the card or the counters.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Number of pulses for indoam counter for a full 360° dome turn
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeAzCounterFor360 As UInteger
        Get
            ' Changes to My.Settings stay in memory until My.Settings.Save is called, and this
            ' class never calls it.
            DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(ByVal value As UInteger)
            My.Settings.Def_DomeAzCounterFor360 = value
        End Set
    End Property

    ''' <summary>
    ''' Open card 
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CardOpen()

        ' Clears any old code so a previous failure does not block the open or the checks after
        ' it.
        CardError.ErrorNum = 0

        ' Each CardOpen retries the device search while no card has been found.
        If CardCounts = 0 Then
            CardInit()
        End If

        If CardCounts > 0 Then

            ' Only the first device found is opened.
            CardHandler = Card.OpenDevices(CardList(0), CardError.ErrorNum)

            ' Counter limits and debounce need the handle, so they are set only after a clean
            ' open. Each call overwrites ErrorNum, so afterwards ErrorNum reflects the debounce
            ' call.
            If CardError.ErrorNum = 0 Then

                Card.SetCounterMax(CardHandler, My.Settings.Def_DomeAzCounter_Max, CardError.ErrorNum)
                Card.SetCounterMin(CardHandler, My.Settings.Def_DomeAzCounter_Min, CardError.ErrorNum)
                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)

                DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360

            End If
        Else
            CardHandler = 0
        End If

        ' Code 100 marks a missing card and is one of the codes CardCriticalErrors treats as
        ' critical.
        If CardCounts = 0 Then CardError.ErrorNum = 100 ' Warning Card not found

        Return CardCounts
    End Function

    ''' <summary>
    '''  Close card
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CardClose()
        ' The handle is 0 when no card was opened. It is not reset after closing.
        If CardHandler > 0 Then
            Card.CloseDevice(CardHandler, CardError.ErrorNum)
        End If

    End Sub

    ''' <summary>
    ''' CardState txt
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardStateTxt() As String
        Get
            If CardCounts = 0 Then
                Return "MiveViaUSB Card not found"
            Else
                Return "MiveViaUSB connected"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Card Critical Errors
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CardCriticalErrors() As Boolean
        ' Only codes 1, 2, 3 and 100 count as critical. Code 112, which DomeState reports as
        ' standby, does not.
        CardCriticalErrors = False
        If CardError.ErrorNum = 1 Or
                        CardError.ErrorNum = 2 Or
                        CardError.ErrorNum = 3 Or
                        CardError.ErrorNum = 100 Then
            CardCriticalErrors = True
        End If
    End Function

    ''' <summary>
    ''' UsbCardExist
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardExists() As Boolean
        Get
            ' A positive ErrorNum from any earlier card call makes this False, and then
            ' CardState_Current stops reading the card. Reads stay blocked until ErrorNum is
            ' cleared, which CardOpen does. Negative codes leave the card counted as present.
            If CardCounts > 0 Then
                CardExists = True
                If CardError.ErrorNum > 0 Then CardExists = False
            Else
                CardExists = False
            End If

            Return CardExists
        End Get
    End Property

#End Region

#Region "Card from Dome Status Form"

    ''' <summary>
    ''' Get Input name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            ' The Byte index is converted to TInpRole implicitly.
            Return InputName(i)
        End Get
        Set(ByVal value As String)
            InputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Get Output name
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return OutputName(i)
        End Get
        Set(ByVal value As String)
            OutputName(i) = value
        End Set
    End Property

#End Region

#Region "Static functions"
    ''' <summary>
    ''' Read the requested Bit of the value
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="BitNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState

        ' BitConverter.GetBytes on a Long gives 8 bytes, so the BitArray holds 64 bits numbered
        ' from 0 at the least significant bit. Example: value 5 gives bits 0 and 2 Checked.
        ' BitNumber 64 passes the length test and throws ArgumentOutOfRangeException. Values above
        ' 64 return Unchecked.
        Dim BitStatusGroup As CheckState
        Dim [long] As BitArray = New BitArray(BitConverter.GetBytes(value))

        If [long].Length >= BitNumber Then
            If [long](BitNumber) = True Then
                BitStatusGroup = CheckState.Checked
            Else
                BitStatusGroup = CheckState.Unchecked
            End If

        End If

        getBit = BitStatusGroup

    End Function

#End Region


#Region "Card"

    ''' <summary>
    ''' Read card state  in a hex value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CardState_Old As ULong
        Get
            Return CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' Read card state  in a hex value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' Reading this property talks to the card. CardState is zeroed first, so with no
            ' usable card every input and output bit reads Unchecked. Otherwise one ReadAllDigital
            ' call refreshes the Out and Inp mirrors and the rotation counter.
            CardState = 0

            If CardExists = True Then
                CardState = Card.ReadAllDigital(CardHandler, CardError.ErrorNum)

                Dim i As Integer = 1
                ' Outputs are decoded before inputs. Both loops use the 1-based index as the role
                ' value, so the arrays must keep indices 1..18 and 1..13.
                For i = 1 To 18
                    Out(i) = GetOutput(i)
                Next

                For i = 1 To 13
                    Inp(i) = GetInput(i)
                Next
            End If

            CardStateCurrent = CardState

            ' This is read for its side effect. CardRotateCounter_Read queries the card and stores
            ' the result in m_CardRotateCounter; the local is not used.
            Dim rotaryposition As Long = CardRotateCounter_Read

            Return CardState
        End Get
    End Property

    ''' <summary>
    ''' Set or Read Dome Command
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeCommand() As TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal value As TDomeState)
            Dome_Command = value
        End Set
    End Property

    ''' <summary>
    ''' Read Old dome command
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeCommandOld() As TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal value As TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

    Public ReadOnly Property DomeState() As TDomeState
        Get

            ' TDomeState = 0 Stop, 1 Rotate CW, 2 Rotate CCW, 3 rotate to 
            '-505 Unknown

            Dome_State = TDomeState.DomeUnknown
            ' Later checks override earlier ones, so the priority is stop, then CW, then CCW, then
            ' RotateTo, else unknown. Error 112 overrides everything as standby. The result is
            ' kept in Dome_State for DomeStateTxt.
            If DomeCommand = TDomeState.DomeRotateTo Then Dome_State = TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = TDomeState.DomeStop
            If CardError.ErrorNum = 112 Then Dome_State = TDomeState.DomeOnStanBy
            Return Dome_State

        End Get
    End Property

    ''' <summary>
    ''' Set or Read Txt Dome State
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DomeStateTxt() As String
        Get

            ' This shows the last value stored by DomeState or FindHome without re-reading the
            ' card. Values not listed give an empty string.
            DomeStateTxt = ""
            Select Case Dome_State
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

            Return DomeStateTxt
        End Get
    End Property

    ''' <summary>
    ''' Only the stored state changes; nothing is sent to the card. The next DomeState read replaces
    ''' it.
    ''' </summary>
    Public Sub FindHome()
        Dome_State = TDomeState.DomeFindHome
    End Sub


    ''' <summary>
    ''' Set or Read Dome Rotate CCW
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeRotateCCW() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked ' Rotate CCW
            If GetOutput(TOutRole.RotateCCW) = CheckState.Checked And
                    GetOutput(TOutRole.RotateCW) = CheckState.Checked Then a = CheckState.Checked ' Rotate CCW
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.RotateCW, value)
        End Set
    End Property

    ''' <summary>
    ''' Set or Read Dome Rotate CW
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeRotateCW() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked ' Rotate CCW
            If GetOutput(TOutRole.RotateCW) = CheckState.Unchecked And
                    GetOutput(TOutRole.RotateCCW) = CheckState.Checked Then a = CheckState.Checked ' Rotate CCW
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.RotateCCW, value)

        End Set
    End Property

    ''' <summary>
    ''' Set or Read Dome StOP
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DomeStop() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked ' Rotate CCW
            If GetOutput(TOutRole.RotateCCW) = CheckState.Unchecked And
                    GetOutput(TOutRole.RotateCW) = CheckState.Unchecked Then a = CheckState.Checked ' Rotate CCW
            Return a
        End Get
        Set(ByVal value As CheckState)
            ' The assigned value is ignored, so any assignment stops rotation. Stopping the dome
            ' also stops both shutters.
            If DomeRotateCW Then
                CardClearDigitalChannel(TOutRole.RotateCCW)
            End If
            If DomeRotateCCW Then
                CardClearDigitalChannel(TOutRole.RotateCCW)
                CardClearDigitalChannel(TOutRole.RotateCW)
            End If
            Shutter_1_Stop = CheckState.Checked
            Shutter_2_Stop = CheckState.Checked
        End Set
    End Property


    ''' <summary>
    ''' Rotate Dome
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="DeltaAzCounter"></param>
    ''' <remarks></remarks>
    Public Sub DomeRotate(ByVal direction As TDomeState, ByVal DeltaAzCounter As Long)
        '0 Stop 1 CW 2 CCW
        If DeltaAzCounter > &HFFFF Then DeltaAzCounter = &HFFFF

        ' Together with the upper clamp, this keeps the count in 0..65535 so Convert.ToUInt16
        ' cannot throw. Example: 70000 becomes 65535 and -5 becomes 0.
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' Only the two rotation directions send a command. Stop and other values do nothing here;
        ' use DomeStop.
        Select Case direction

            Case TDomeState.DomeRotateCCW

                Card.CCWRotation(CardHandler, DeltaAzCounter, CardError.ErrorNum)
            Case TDomeState.DomeRotateCW

                Card.CWRotation(CardHandler, DeltaAzCounter, CardError.ErrorNum)



        End Select

    End Sub

#End Region

#Region "Shutter 1"


    Public Property Shutter_1_Command() As TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_1_Command = value
        End Set

    End Property

    ''' <summary>
    ''' Old Command Shutter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_1_CommandOld() As TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' The close sensor is tested last, so it wins if both sensors are active. With neither active,
    ''' the last stored state is returned unchanged.
    ''' </summary>
    Public Property Shutter_1_State() As TShutterState
        Get
            If Inp(TInpRole.Shutter_1_Open) = CheckState.Checked Then m_Shutter_1_State = TShutterState.ShutterIsOpen
            If Inp(TInpRole.Shutter_1_Close) = CheckState.Checked Then m_Shutter_1_State = TShutterState.ShutterIsClose
            Return m_Shutter_1_State
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_1_State = value
        End Set
    End Property

    ''' <summary>
    ''' shutter 1 state Text
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        'TShutterState = 0 unknown, 1 Stopped, 2 Is Opening, 3 Is Closing, 4 Is Open, 5 Is Close
        'TShutterState = 0 Stop, 1 Open, 2 Close, 3 unknown
        '-500 = Stopped (Open = False, Close = False)
        '-501 = Opening (Open = True, Close = True)
        '-502 = Closing (Open = True, Close = False)

        Get
            Shutter_1_StateTxt = "Shutter Error"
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
        End Get
    End Property

    Public Property Shutter_1_Open() As CheckState
        Get
            If GetOutput(TOutRole.Shutter_1_Open) = CheckState.Checked And
                  GetOutput(TOutRole.Shutter_1_Close) = CheckState.Checked Then m_Shutter_1_State = TShutterState.ShutterIsOpening
            Return If(m_Shutter_1_State = TShutterState.ShutterIsOpening, CheckState.Checked, CheckState.Unchecked)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.Shutter_1_Close, value)
            m_Shutter_1_State = TShutterState.ShutterIsOpening
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            If GetOutput(TOutRole.Shutter_1_Open) = CheckState.Checked And
                   GetOutput(TOutRole.Shutter_1_Close) = CheckState.Unchecked Then m_Shutter_1_State = TShutterState.ShutterIsClosing
            Return If(m_Shutter_1_State = TShutterState.ShutterIsClosing, CheckState.Checked, CheckState.Unchecked)
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.Shutter_1_Open, value)
            m_Shutter_1_State = TShutterState.ShutterIsClosing
        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                    GetOutput(TOutRole.Shutter_1_Close) = CheckState.Unchecked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            ' Both shutter 1 relays are cleared whatever value is assigned.
            CardClearDigitalChannel(TOutRole.Shutter_1_Open)
            CardClearDigitalChannel(TOutRole.Shutter_1_Close)
            m_Shutter_1_State = TShutterState.ShutterStop
        End Set
    End Property

    Public Property Shutter_2_Command() As TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_2_Command = value
        End Set

    End Property

    Public Property Shutter_2_CommandOld() As TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

#End Region

#Region "Shutter 2"


    ''' <summary>
    ''' Shutter 2 state
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_2_State() As TShutterState
        Get

            ' Later assignments win. The priority is opening, then closing, then the closed
            ' sensor, then the open sensor, then stopped, then unknown. The result is also stored
            ' in m_Shutter_2_State below.
            Shutter_2_State = TShutterState.ShutterUnknown

            If Shutter_2_Stop Then Shutter_2_State = TShutterState.ShutterStop
            If Inp(TInpRole.Shutter_2_Open) Then Shutter_2_State = TShutterState.ShutterIsOpen
            If Inp(TInpRole.Shutter_2_Close) Then Shutter_2_State = TShutterState.ShutterIsClose

            If Shutter_2_Close Then Shutter_2_State = TShutterState.ShutterIsClosing
            If Shutter_2_Open Then Shutter_2_State = TShutterState.ShutterIsOpening

            ' Reading this property has side effects while a shutter 2 output is active. Each read
            ' adds one to the move counter and clears both end inputs. After more than 1000 reads,
            ' the end input for the current direction is set and both outputs are cleared. Setting
            ' Shutter_2_Open or Shutter_2_Close restarts the count at 0.
            If Shutter_2_Open = CheckState.Checked Or Shutter_2_Close = CheckState.Checked Then
                m_Shutter_Move_Counter_2 = m_Shutter_Move_Counter_2 + 1
                Inp(TInpRole.Shutter_2_Open) = CheckState.Unchecked
                Inp(TInpRole.Shutter_2_Close) = CheckState.Unchecked

                If m_Shutter_Move_Counter_2 > 1000 Then
                    If Shutter_2_Close = CheckState.Checked Then Inp(TInpRole.Shutter_2_Close) = CheckState.Checked
                    If Shutter_2_Open = CheckState.Checked Then Inp(TInpRole.Shutter_2_Open) = CheckState.Checked
                    Shutter_2_Stop = CheckState.Checked
                End If
            End If

            m_Shutter_2_State = Shutter_2_State

            Return Shutter_2_State
        End Get

    End Property


    ''' <summary>
    ''' shutter 2 state Text
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get

            Shutter_2_StateTxt = "Shutter Error"
            Select Case m_Shutter_2_State
                Case TShutterState.ShutterUnknown
                    Shutter_2_StateTxt = "Shutter Error"
                Case TShutterState.ShutterStop
                    Shutter_2_StateTxt = "Stopped"
                Case TShutterState.ShutterIsOpening
                    Shutter_2_StateTxt = "Opening Now"
                Case TShutterState.ShutterIsClosing
                    Shutter_2_StateTxt = "Closing Now"
                Case TShutterState.ShutterIsOpen
                    Shutter_2_StateTxt = "Open"
                Case TShutterState.ShutterIsClose
                    Shutter_2_StateTxt = "Close"
            End Select

            Return Shutter_2_StateTxt

        End Get
    End Property

    ''' <summary>
    ''' Set or Read Shutter 2 Open
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_2_Open() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.Shutter_2_Open) = CheckState.Checked And
                    GetOutput(TOutRole.Shutter_2_Close) = CheckState.Unchecked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            ' Shutter 2 is driven only through the in-memory Out and Inp arrays; no card channel
            ' is switched. The open input takes the assigned value at once.
            Out(TOutRole.Shutter_2_Open) = value
            Out(TOutRole.Shutter_2_Close) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(TInpRole.Shutter_2_Open) = value

        End Set
    End Property

    ''' <summary>
    ''' Set or Read Shutter 2 Close
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_2_Close() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.Shutter_2_Close) = CheckState.Checked And
                    GetOutput(TOutRole.Shutter_2_Open) = CheckState.Unchecked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            Out(TOutRole.Shutter_2_Close) = value
            Out(TOutRole.Shutter_2_Open) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Inp(TInpRole.Shutter_2_Close) = value
        End Set
    End Property

    ''' <summary>
    ''' Set or Read Shutter 2 Stop
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.Shutter_2_Open) = CheckState.Unchecked And
                    GetOutput(TOutRole.Shutter_2_Close) = CheckState.Unchecked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            ' This clears only the in-memory outputs, which ends the move counting in
            ' Shutter_2_State.
            Out(TOutRole.Shutter_2_Close) = CheckState.Unchecked
            Out(TOutRole.Shutter_2_Open) = CheckState.Unchecked
        End Set
    End Property



#End Region

#Region "On Off"

    ''' <summary>
    ''' Set or Read Telescope OnOff
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TelescopeOnOff() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.TelescopeOnOff) = CheckState.Checked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.TelescopeOnOff, value)
        End Set
    End Property


    ''' <summary>
    ''' Set or Read CCD OnOff
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CCDOnOff() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.CCDOnOff) = CheckState.Checked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.CCDOnOff, value)
        End Set
    End Property

    ''' <summary>
    ''' Set or Read Light OnOff
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LightOnOff() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.LightOnOff) = CheckState.Checked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.LightOnOff, value)
        End Set
    End Property

    ''' <summary>
    ''' Set or Read Fan OnOff
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FanOnOff() As CheckState
        Get
            Dim a As CheckState = CheckState.Unchecked
            If GetOutput(TOutRole.FanOnOff) = CheckState.Checked Then a = CheckState.Checked
            Return a
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.FanOnOff, value)
        End Set
    End Property


    ''' <summary>
    ''' Set or Read REL 1 OnOff - software debug only
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property REL1_OnOff() As CheckState
        Get
            Return m_REL1_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL1_OnOff = value
            ' These relays exist only in this field and are not switched on the card. Storing 1 in
            ' CardStateOld means it no longer equals a freshly read state unless that state is 1.
            ' Shift, ScopeSync and WindSync work the same way.
            CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Set or Read REL 2 OnOff - software debug only
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property REL2_OnOff() As CheckState
        Get
            Return m_REL2_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL2_OnOff = value
            CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Set or Read REL 3 OnOff - software debug only
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property REL3_OnOff() As CheckState
        Get
            Return m_REL3_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL3_OnOff = value
            CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Set or Read REL 4 OnOff - software debug only
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property REL4_OnOff() As CheckState
        Get
            Return m_REL4_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL4_OnOff = value
            CardStateOld = 1
        End Set
    End Property
#End Region


#Region "Card Sync,Shitf,Debounce,Reset"

    ''' <summary>
    ''' Set or Read Shift
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shift() As CheckState
        Get
            Return m_Shift
        End Get
        Set(ByVal value As CheckState)
            m_Shift = value
            CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Set or Read ScopeSync
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ScopeSync() As CheckState
        Get
            Return Global_TelescopeSync
        End Get
        Set(ByVal value As CheckState)
            Global_TelescopeSync = value
            CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Set or Read WindSync
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WindSync() As CheckState
        Get
            Return m_WindSync
        End Get
        Set(ByVal value As CheckState)
            m_WindSync = value
            CardStateOld = 1
        End Set
    End Property


    ''' <summary>
    ''' Set DebounceTime in mSec
    ''' </summary>
    ''' <param name="DebounceTime"></param>
    ''' <remarks></remarks>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        'Parameters:
        'Handle
        'Debounce time for all digital channels (0=no debounce, 1-65535 mSec)
        Card.SetCounterDebounceTime(CardHandler, DebounceTime, CardError.ErrorNum)

    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)

    End Sub

    ''' <summary>
    ''' Clear all relay/Outputs
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CardClearAllDigital()
        'Parameters:
        'Handle
        Card.ClearAllDigital(CardHandler, CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' 'Set the relay/output that requested
    ''' </summary>
    ''' <param name="Channel"></param>
    ''' <remarks></remarks>
    Public Sub CardSetDigitalChannel(ByVal Channel As TOutRole)
        'Parameters:
        'Handle
        ' Ouput channel
        Card.SetDigitalChannel(CardHandler, OutRoleToOutput(Channel), CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Clear the relay//output that requested 
    ''' </summary>
    ''' <param name="Channel"></param>
    ''' <remarks></remarks>
    Public Sub CardClearDigitalChannel(ByVal Channel As TOutRole)
        'Parameters:
        'Handle
        ' Ouput channel
        Card.ClearDigitalChannel(CardHandler, OutRoleToOutput(Channel), CardError.ErrorNum)

    End Sub

    ''' <summary>
    ''' Set ouput-relay chip state set/clear
    ''' </summary>
    ''' <param name="Channel"></param>
    ''' <param name="state"></param>
    ''' <remarks></remarks>
    Public Sub setStateOutDigitalChannel(ByVal Channel As TOutRole, ByVal state As CheckState)
        ' Roles whose value is above 8 return silently and never reach the card. Indeterminate and
        ' other states also do nothing.
        If Channel > 8 Then
            Exit Sub
        End If

        Select Case state
            Case CheckState.Unchecked
                CardClearDigitalChannel(Channel)
            Case CheckState.Checked
                CardSetDigitalChannel(Channel)
        End Select

    End Sub

    ''' <summary>
    ''' Reset Counter 1-4
    ''' </summary>
    ''' <param name="CounterNr"></param>
    ''' <remarks></remarks>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        'Parameters:
        'Handle
        Card.ResetCounter(CardHandler, CardError.ErrorNum)

    End Sub

#End Region

#Region "Old Counter"

    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get

    End Property

    ''' <summary>
    ''' Read Azimute counter in a CW or CCW direction
    ''' </summary>
    ''' <param name="CounterNr"></param>
    ''' <param name="direction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As TDomeState) As Integer

        ' CounterNr and direction are not used; the card's single counter is read.
        CardReadCounter = Card.ReadCounter(CardHandler, CardError.ErrorNum)

        m_CounterAz = CardReadCounter

        ' A negative count wraps by adding the counts per full turn. Example: 360 per turn and a
        ' raw value of -10 gives 350. A raw value below -360 stays negative. m_CounterAz keeps the
        ' raw value from before the wrap.
        If CardReadCounter < 0 Then
            CardReadCounter = My.Settings.Def_DomeAzCounterFor360 + CardReadCounter

        End If

    End Function

#End Region

    ''' <summary>
    ''' Set true to enable remote tasks (Flags written to registry)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OnOffAllState() As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Version Firmware 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            ' The Integer 1 is converted to the String "1".
            CardVersionFirmware = 1
        End Get

    End Property

    ''' <summary>
    ''' Version Dll
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardVersionDll() As String
        Get
            CardVersionDll = Card.ReadVersionDll()
        End Get

    End Property

    ''' <summary>
    ''' Restart USBFTDI port that is connected ot MiveViaUSBCard
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestartUSBPort()
    End Sub

    ''' <summary>
    ''' Set,Read Shutter_Power if 1= only when in home position 0 = On -OFF  by pass
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_Power_OnlyAtHomePosition() As Object
        Get
            Return m_Shutter_Power_OnlyAtHomePosition
        End Get
        Set(ByVal value As Object)
            ' CBool accepts Booleans, numbers, and the strings "True", "False" or numeric text.
            ' Other strings throw InvalidCastException.
            m_Shutter_Power_OnlyAtHomePosition = CBool(value)
        End Set
    End Property


    ''' <summary>
    ''' Set/Read  SavePosition enable or disable
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition

        End Get
        Set(ByVal value As Boolean)
            mSavePosition = value
        End Set
    End Property

    ''' <summary>
    ''' CardRotateCounter_Read
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get

            ' Every read queries the card, and CardState_Current triggers it on each state read.
            m_CardRotateCounter = Card.ReadCounter(CardHandler, CardError.ErrorNum)
            Return m_CardRotateCounter

        End Get

    End Property

    ''' <summary>
    ''' Read Rotate counter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            ' This returns the value last stored by CardReadCounter, or the one loaded from
            ' settings. It overwrites what CardRotateCounter_Read put in m_CardRotateCounter.
            m_CardRotateCounter = m_CounterAz

            Return m_CardRotateCounter

        End Get

    End Property

    '   Reset Dome Rotation Counter (m_counterRotation)
    ''' <summary>
    ''' reset Dome Rotation Counter
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CardRotateCounter_Reset()

        ' This clears only the field and the setting. The card's own counter is reset by
        ' CardResetCounter.
        m_CardRotateCounter = 0
        My.Settings.Def_Dome_Counter_Rotate = m_CardRotateCounter

    End Sub


    ''' <summary>
    ''' Return Error code from MyError Module
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            ErrorNumStr = CardError.ErrorNum

        End Get

    End Property

    ''' <summary>
    ''' Return Error Code 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorInfo()
        Get
            ErrorInfo = CardError.ErrorNum
        End Get
    End Property

    ''' <summary>
    ''' Set,Read Power ON-OFF
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PowerOnOff() As CheckState
        Get
            Return m_PowerState
        End Get
        Set(ByVal value As CheckState)

            m_PowerState = value

        End Set
    End Property

    ''' <summary>
    ''' Shutter Auto Close Events
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim i = m_AutoClose_Events

            ' Bits 0..6 map to rain, cloud, no power, low shutter battery, PC link, free input and
            ' low dome battery. A set bit turns its setting on. A clear bit leaves the setting as
            ' it was.
            If getBit(i, 0) = CheckState.Checked Then My.Settings.Def_Use_Card_Rain_Sensor = True   ' Rain
            If getBit(i, 1) = CheckState.Checked Then My.Settings.Def_Use_Card_Cloud_Sensor = True      ' Cloud 
            If getBit(i, 2) = CheckState.Checked Then My.Settings.Def_Use_Card_NoPower_Sensor = True   ' No Power
            If getBit(i, 3) = CheckState.Checked Then My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True        ' Low Shutter Battery
            If getBit(i, 4) = CheckState.Checked Then My.Settings.Def_Use_Card_PCLink_Sensor = True  ' Lose Comm.pc Link
            If getBit(i, 5) = CheckState.Checked Then My.Settings.Def_Use_Card_FreeInput_Sensor = True      ' Free Input
            If getBit(i, 6) = CheckState.Checked Then My.Settings.Def_Use_Low_Dome_Battery_Treshold = True    ' Low Dome battery
            Return CInt(m_AutoClose_Events)

        End Get
        Set(ByVal value As Integer)
            ' The assigned value is ignored. The mask is rebuilt from the settings flags. Example:
            ' rain and no-power enabled gives 1 + 4 = 5.
            Dim n As Integer = 0
            If My.Settings.Def_Use_Card_Rain_Sensor Then n = n + 1
            If My.Settings.Def_Use_Card_Cloud_Sensor Then n = n + 2
            If My.Settings.Def_Use_Card_NoPower_Sensor Then n = n + 4
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then n = n + 8
            If My.Settings.Def_Use_Card_PCLink_Sensor Then n = n + 16
            If My.Settings.Def_Use_Card_FreeInput_Sensor Then n = n + 32
            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then n = n + 64

            m_AutoClose_Events = n
        End Set
    End Property

    ''' <summary>
    ''' Return  RStrength 0-100%
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_LinkStrength() As Object

        Get

            Return 100
        End Get
    End Property

    ''' <summary>
    ''' Temperature IN sensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_Temperature_In() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Temperature Out Sensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_Temperature_Out() As Object
        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Temperature Humidity Sensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_Temperature_HumiditySensor() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Read Multimeter_Humidity    'TemperatureHumiditySensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_Humidity() As Object

        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Multimeter_Preassure
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_Preassure() As Object

        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Current 12V Internal Main
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Current 12v Internal Shutter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Current 12V Backup Mains
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Current 12V Backup Shutter
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter() As Object

        Get

            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Input_PowerFailure
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_PowerFailure() As CheckState

        Get
            ' m_PowerFailure is declared without a type, so the stored value is converted here.
            Input_PowerFailure = CType(m_PowerFailure, CheckState)
        End Get
    End Property

    ''' <summary>
    ''' Input_ObservatorySafe
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_ObservatorySafe() As CheckState

        Get

            Return CheckState.Checked
        End Get
    End Property

    ''' <summary>
    ''' Input Rain Sensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_RainSensor() As CheckState

        Get

            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Input Cloud Sensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_CloudSensor() As CheckState

        Get

            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Input_ScopeAtHomeSensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState

        Get

            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Input_FreeInputSensor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Input_FreeInputSensor() As CheckState

        Get

            Return CheckState.Unchecked
        End Get
    End Property


    ''' <summary>
    ''' Set/Read Weather Protect enable or disable
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WeatherProtect() As CheckState
        Get
            Return s_WeatherProtect

        End Get
        Set(ByVal value As CheckState)
            s_WeatherProtect = value
        End Set
    End Property

#Region "Old Shutter Counter"
    ''' <summary>
    ''' Read and return Shutter Counter value, internally is open-close and read from conf setting file Shutter Max Open Counter value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_1_Counter() As Long

        Get

            ' Without an encoder, the position counts getter calls, not time. Each read while
            ' Shutter_1_State is opening adds 1, and each read while it is closing subtracts 1.
            ' How often the counter is polled therefore sets the scale.
            If My.Settings.Def_Shutter_1_Have_Encoder = False Then

                If Shutter_1_State = TShutterState.ShutterIsOpening Then
                    m_shutter_1_counter += 1
                End If

                If Shutter_1_State = TShutterState.ShutterIsClosing Then
                    m_shutter_1_counter -= 1
                End If
            End If

            ' The maximum learns the largest count ever reached and writes it to the setting. A
            ' later open sensor then snaps the counter to this learned value.
            If m_shutter_1_counter > m_shutter_1_Counter_MaxValue Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If


            ' The end sensors override the counted value. Closed forces 0 and open forces the
            ' learned maximum, so drift is removed at each end of travel.
            If Shutter_1_State = TShutterState.ShutterIsClose Then
                m_shutter_1_counter = 0
            End If

            If Shutter_1_State = TShutterState.ShutterIsOpen Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return m_shutter_1_counter

        End Get

        Set(ByVal value As Long)

            m_shutter_1_counter = value

        End Set

    End Property

    ''' <summary>
    ''' Read and return Shutter Counter value, internally is open-close and read from conf setting file Shutter Max Open Counter value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_2_Counter() As Long

        Get

            ' Shutter_2_State is read up to four times on each pass through this getter. Each read
            ' while shutter 2 is moving advances its move counter, so one counter read can add
            ' four to that count.
            If My.Settings.Def_Shutter_2_Have_Encoder = False Then

                If Shutter_2_State = TShutterState.ShutterIsOpening Then
                    m_shutter_2_counter += 1
                End If

                If Shutter_2_State = TShutterState.ShutterIsClosing Then
                    m_shutter_2_counter -= 1
                End If
            End If

            If m_shutter_2_counter > m_shutter_2_Counter_MaxValue Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If Shutter_2_State = TShutterState.ShutterIsClose Then
                m_shutter_2_counter = 0
            End If

            If Shutter_2_State = TShutterState.ShutterIsOpen Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If

            Return m_shutter_2_counter

        End Get

        Set(ByVal value As Long)

            m_shutter_2_counter = value

        End Set

    End Property

    ''' <summary>
    ''' Get Shutter_1_Counter 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_1_Counter_Get() As Long

        Get

            Return m_shutter_1_counter

        End Get

    End Property

    ''' <summary>
    ''' Get Shutter_2_Counter 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_2_Counter_Get() As Long

        Get

            Return m_shutter_2_counter

        End Get

    End Property

    ''' <summary>
    ''' Read  Max Shutter counter value measured
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue

        End Get

        Set(ByVal value As Long)
            ' Zero is stored as 1, so a value assigned here can never make the degrees ratio
            ' divide by zero.
            If value = 0 Then value = 1
            m_shutter_1_Counter_MaxValue = value

        End Set

    End Property

    ''' <summary>
    ''' Read  Max Shutter counter value measured
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get

        Set(ByVal value As Long)
            If value = 0 Then value = 1
            m_shutter_2_Counter_MaxValue = value
        End Set

    End Property

    ''' <summary>
    ''' Read shutter opening Degrees
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get

            ' This guards the division, because the maximum loaded from settings at construction
            ' can be 0. The MaxValue setter turns 0 into 1 only for values assigned through it.
            If m_shutter_1_Counter_MaxValue = 0 Then Return 0

            ' "/" is floating-point division in Visual Basic, so the ratio keeps its fraction.
            ' Example: max opening 90°, counter 50, maximum 200 gives 90 * 50 / 200 = 22.5°.
            Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)

        End Get

    End Property

    ''' <summary>
    ''' Read shutter opening Degrees
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get

            If m_shutter_2_Counter_MaxValue = 0 Then Return 0

            Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)

        End Get

    End Property

#End Region

#Region "Card"


    ''' <summary>
    ''' Version Firmware 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            CardVersionFirmwareRotary = 1
        End Get

    End Property

#End Region

#Region "Thermometer"

    ''' <summary>
    ''' Set Thermostats settings in card as Low High Temperatures for Heating  1-2 and Fans1-2 and Preassure change
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Thermostats_Set_Settings_In_Card()


    End Sub

#End Region

    Public Sub SafeCommunication_Start()


    End Sub

    Public Sub SafeCommunication_Stop()


    End Sub

End Class
