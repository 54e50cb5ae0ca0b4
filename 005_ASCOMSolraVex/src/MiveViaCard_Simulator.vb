' Simulates a dome-control I/O card entirely in memory. Relay outputs and sensor inputs are two
' CheckState arrays indexed by role enums, and no device is ever opened. The dome and shutter
' setters drive outputs through setStateOutDigitalChannel, and the matching getters work the
' motion state back out from those outputs and from the end-sensor inputs. CardReadCounter acts as
' the simulated azimuth encoder: each call moves the counter one step according to the relays and
' the action reported by myDome, and raises the AtHome input near zero. Shutter counters advance
' on each read, and the weather, power and multimeter values come from Rnd. CardOpen is expected
' first: until it runs CardInit, CardCounts stays 0, so CardExists is False and the roles, names
' and counters keep their initial values.
#Region "Imports "
Imports ASCOM.SolraVex.CardIo
Imports System.Windows.Forms
Imports ASCOM.Utilities
Imports System.ComponentModel
Imports DomeMapPoint_DLL
Imports System.math


Imports System.Drawing
Imports System.Text
Imports System.Drawing.Drawing2D
Imports ASCOM.Internal
Imports ASCOM.Astrometry.Transform
Imports ASCOM.DeviceInterface
Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.Astrometry.NOVAS
Imports DCMlib3_51

Imports DCMlib10.hidapi
Imports System.Runtime.InteropServices
Imports System.Timers
#End Region

Public Class MiveViaCard_Simulator
#Region "All Variable"
    ''' <summary>
    ''' Slot 0 is left empty because every loop in CardInit runs from 1 to 13. mInputName is
    ''' initialised to this same array object, so renaming an input through InputName also changes
    ''' the entries seen here.
    ''' </summary>
    Public DefInputName() As String = {"", "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", _
                                               "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", _
                                               "Shutter 2 Open", "Shutter 2 Close"}

    ''' <summary>
    ''' There are 19 entries to match mOut(18), with slot 0 empty again. mOutputName refers to this
    ''' same array, so OutputName writes land here too.
    ''' </summary>
    Public DefOutputName() As String = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", "Telescope", _
                                                    "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", _
                                                    "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}
    Public CardType As TCardTypes = TCardTypes.stMiveViaUSBCard_Simulator
    ''' <summary>
    ''' Holds 14 slots, indexed by TInpRole value. Inp reads and writes this array directly, and any
    ''' index outside 0 to 13 throws IndexOutOfRangeException.
    ''' </summary>
    Private mInp(13) As CheckState 'Local CheckState Input Array
    Private mOut(18) As CheckState 'Local CheckState Output Array
    ''' <summary>
    ''' Both name fields take the default arrays by reference, not as copies.
    ''' </summary>
    Private mInputName() As String = DefInputName
    Private mOutputName() As String = DefOutputName
    ''' <summary>
    ''' Maps each input role to the role whose simulated value it should report. GetInput consults
    ''' this table on every CardState_Current refresh.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole 'Local Input Roles
    Private mOutRole(18) As CardIo.TOutRole 'Local Output Roles

    Private Card As Object = New Object
    ''' <summary>
    ''' Set to 1 by CardOpen once CardCounts is positive, and returned to the caller as the open
    ''' handle.
    ''' </summary>
    Private CardHandler As Object = 0
    ''' <summary>
    ''' Starts at 0 and becomes 1 in CardInit. CardOpen, CardExists, FTDIDeviceName and CardStateTxt
    ''' all branch on whether it is above zero.
    ''' </summary>
    Private CardCounts As Object = 0
    Private CardList As Object = Nothing
    ''' <summary>
    ''' Reads -1 until CardState_Current finds a card and sets it to 0.
    ''' </summary>
    Private CardState As Integer = -1
    Private CardStateCurrent As Long = -1
    Private CardStateOld As Long = -1
    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction
    ''' <summary>
    ''' This is a cache that only the DomeState getter updates. DomeStateTxt reads it without
    ''' refreshing, so its text lags until DomeState is read again.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    ''' <summary>
    ''' Last derived state of shutter 1. The Open, Close and Stop setters write it directly, and the
    ''' State getter overwrites it when an end sensor is set.
    ''' </summary>
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    Private ErrorNum As Object = 0
    Private Counter As Integer = 0
    ''' <summary>
    ''' Step budget for positioning moves. DomeRotate loads it, and CardReadCounter lowers it by one
    ''' per call during goto, sync and derotate actions, stopping the dome once it falls below zero.
    ''' </summary>
    Private RotateTo As Integer = 0
    Private m_Shutter_Move_Counter_1 As Object = 0
    ''' <summary>
    ''' Mirrors Counter after every CardReadCounter call. CardResetCounter zeroes it as well.
    ''' </summary>
    Private m_CounterAz As Long = 0
    Private m_Shutter_Power_OnlyAtHomePosition As Boolean
    Private mSavePosition As Boolean = True
    ''' <summary>
    ''' Running rotation count that never wraps. CardReadCounter keeps it between
    ''' Def_DomeAzCounter_Min and Def_DomeAzCounter_Max, which ends travel at either limit.
    ''' </summary>
    Private m_CardRotateCounter As Long = 0
    Private m_PowerState As CheckState = CheckState.Checked
    ''' <summary>
    ''' Bitmask built from the auto-close settings by the Shutter_AutoClose_Events setter.
    ''' </summary>
    Private m_AutoClose_Events As Long
    Private m_PowerFailure As Object = CheckState.Unchecked
    Private s_WeatherProtect As CheckState = CheckState.Unchecked
    Private m_Power_Status As CardIo.PowerStatus = CardIo.PowerStatus.PowerOk
    ''' <summary>
    ''' Counts consecutive PowerOk results seen by GetPowerStatus, up to m_Power_Status_Counter_Max.
    ''' </summary>
    Private m_Pover_Status_Counter As Integer = 0
    Private m_Power_Status_Counter_Max As Integer = My.Settings.Def_GoToPowerFail_Counter_Max
    ''' <summary>
    ''' Shutter travel counters start from the saved settings and are stepped on every
    ''' Shutter_n_Counter read.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    ''' <summary>
    ''' Full-open travel counts. They grow automatically whenever a counter overshoots them, and
    ''' Degrees_Position divides by them.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' The angle reached at full travel, which scales counter/max into degrees.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree
#End Region


#Region "All Private Sub"

#Region "RELAY INITIALIZED"
    ''' <summary>
    ''' Copies the 14 saved relay names onto their roles. Shift, ScopeSync, WindSync and
    ''' WeatherProtect keep their DefOutputName entries.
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

#End Region

#Region "SENSOR INITIALIZED"
    ''' <summary>
    ''' Only seven sensor names come from settings. The other input roles keep their DefInputName
    ''' text.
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

#End Region

#Region "OutRole Read From Def Settings"
    ''' <summary>
    ''' Fills the output role table from the saved role numbers. GetOutput does not consult this
    ''' table, so it only affects callers of OutRole and OutRoleToOutput.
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
    ''' Loads all 13 input role mappings. A setting that maps one role onto another makes
    ''' CardState_Current copy that other role's value into it.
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

#Region "Card All Func Private"
''' <summary>
''' Resets the simulated card to power-on state and loads configuration. It returns the card count,
''' which is always at least 1 afterwards: a first call turns 0 into 1 and returns 1.
''' </summary>
Private Function CardInit()
    ' The loop starts at 1 to skip the unused slot 0.
    For j = 1 To 13
        Inp(CType(j, CardIo.TInpRole)) = CheckState.Unchecked
    Next

    ' Both shutters start with their closed end sensor set, so Shutter_n_State reads
    ' ShutterIsClose and Shutter_n_Counter snaps to 0 on the first read.
    Inp(CardIo.TInpRole.Shutter_1_Close) = CheckState.Checked
    Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Checked

    ' All 18 relays start off, so DomeState reads DomeStop and both Shutter_n_Stop getters read
    ' Checked.
    For j = 1 To 18
        Out(CType(j, CardIo.TOutRole)) = CheckState.Unchecked
    Next

    ' Roles are loaded before names, and both are loaded after the arrays are cleared. Reloading
    ' only configuration later is what SetInpOutRolesAndNamesFromDefSettings does.
    GetInputRoleFromDefSettings()
    GetOutRoleFromDefSettings()
    GetOutputNamesFromDefSettings()
    GetInputNamesFromDefSettings()

    ' Restores the azimuth from settings, so the simulated dome resumes where it was. Counter is
    ' the working value that CardReadCounter steps.
    m_CounterAz = My.Settings.Def_Dome_Counter_Az
    m_CardRotateCounter = My.Settings.Def_Dome_Counter_Rotate
    Counter = m_CounterAz

    ' A nonzero count is kept, so repeated calls never raise it above its current value.
    If CardCounts = 0 Then
        CardCounts = 1
    End If
    Return CardCounts
End Function


    ''' <summary>
    ''' Looks up which role i is mapped to, then returns the fixed-role InpN property for that role.
    ''' For example, if InpRole(RainSensor) is CloudSensor, the result is Inp10, which reads
    ''' Inp(CloudSensor). A mapping that matches no case returns Unchecked, the default of
    ''' CheckState.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("GetInput")>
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
    ''' Each case returns Out at the same role through an OutN property with no role remapping, so
    ''' copying GetOutput(j) into Out(j) leaves the outputs unchanged.
    ''' </summary>
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Dim j As CardIo.TOutRole
            j = i
            Select Case j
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
    ''' Outrole to Output
    ''' </summary>
    ''' <param name="i">Role Name</param>
    ''' <returns>Outnumber</returns>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        OutRoleToOutput = OutRole(i)
    End Function

#End Region
#Region "CARD INPUTS And Outputs"

    ''' <summary>
    ''' Each InpN reads the input array at one fixed role. GetInput selects among them by mapped
    ''' role.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Inp1 = Inp(CardIo.TInpRole.AzCounter)
        End Get
    End Property

    Private ReadOnly Property Inp2() As CheckState
        Get
            Inp2 = Inp(CardIo.TInpRole.RotateCCW)
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Inp3 = Inp(CardIo.TInpRole.AtHome)
        End Get
    End Property

    Private ReadOnly Property Inp4() As CheckState
        Get
            Inp4 = Inp(CardIo.TInpRole.Shutter_1_Open)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Inp5 = Inp(CardIo.TInpRole.Shutter_1_Close)
        End Get
    End Property

    Private ReadOnly Property Inp6() As CheckState
        Get
            Inp6 = Inp(CardIo.TInpRole.Shutter_2_Open)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Inp7 = Inp(CardIo.TInpRole.Shutter_2_Close)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Inp8 = Inp(CardIo.TInpRole.ScopeAthome)
        End Get
    End Property

    Private ReadOnly Property Inp9() As CheckState
        Get
            Inp9 = Inp(CardIo.TInpRole.RainSensor)
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = Inp(CardIo.TInpRole.CloudSensor)
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = Inp(CardIo.TInpRole.ObservatorySafe)
        End Get
    End Property

    Private ReadOnly Property Inp12() As CheckState
        Get
            Inp12 = Inp(CardIo.TInpRole.PowerFailure)
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = Inp(CardIo.TInpRole.FreeInput)
        End Get
    End Property

    ''' <summary>
    ''' Each OutN reads the output array at one fixed role. GetOutput selects among them.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = Out(CardIo.TOutRole.RotateCCW)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = Out(CardIo.TOutRole.RotateCW)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = Out(CardIo.TOutRole.Shutter_1_Open)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get
            Out4 = Out(CardIo.TOutRole.Shutter_1_Close)
        End Get
    End Property

    Private ReadOnly Property Out5() As CheckState
        Get
            Out5 = Out(CardIo.TOutRole.TelescopeOnOff)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get
            Out6 = Out(CardIo.TOutRole.CCDOnOff)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get
            Out7 = Out(CardIo.TOutRole.LightOnOff)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Out8 = Out(CardIo.TOutRole.FanOnOff)
        End Get
    End Property

    Private ReadOnly Property Out9() As CheckState
        Get
            Out9 = Out(CardIo.TOutRole.Rel1)
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = Out(CardIo.TOutRole.Rel2)
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = Out(CardIo.TOutRole.Rel3)
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = Out(CardIo.TOutRole.Rel4)
        End Get
    End Property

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

    Private ReadOnly Property Out15() As CheckState
        Get
            Out15 = Out(CardIo.TOutRole.Shift)
        End Get
    End Property

    Private ReadOnly Property Out16() As CheckState
        Get
            Out16 = Out(CardIo.TOutRole.ScopeSync)
        End Get
    End Property

    Private ReadOnly Property Out17() As CheckState
        Get
            Out17 = Out(CardIo.TOutRole.WindSync)
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Out18 = Out(CardIo.TOutRole.WeatherProtect)
        End Get
    End Property

#End Region
#End Region

#Region "All Properties Public MustOverride"
    ''' <summary>
    ''' Reports "Simulator" only after CardInit has set CardCounts, and the not-found text before
    ''' that.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                Return "Simulator"
            Else
                Return "No FTDI Found"
            End If
        End Get

    End Property

    ''' <summary>
    ''' This is a raw array accessor with no role mapping and no side effects. The shutter and
    ''' counter logic writes sensor states through it.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Inp = mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' This is a raw relay store. Assigning here bypasses setStateOutDigitalChannel but has the
    ''' same effect in this simulation.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal value As CheckState)
            mOut(i) = value
        End Set
    End Property

    ''' <summary>
    ''' The index is the TInpRole value used directly as an array position.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(i)
        End Get
        Set(ByVal value As String)
            mInputName(i) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(i)
        End Get
        Set(ByVal value As String)
            mOutputName(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the role number that GetInput resolves for role i.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(i)
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(i) = value
        End Set
    End Property

    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(i)
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(i) = value
        End Set
    End Property


#Region "Device Open Close"

    Public ReadOnly Property CardName() As Object
        Get
            CardName = "Simulator"

        End Get
    End Property

    ''' <summary>
    ''' Reloads roles and names the same way CardInit does, but leaves inputs, outputs and counters
    ''' alone, so it is suitable after settings change while running.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()

    End Sub

    ''' <summary>
    ''' Passes straight through to My.Settings with no local copy. CardReadCounter reads the setting
    ''' directly as the count for one full turn.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInteger
        Get
            Return (My.Settings.Def_DomeAzCounterFor360)
        End Get
        Set(ByVal value As UInteger)
            My.Settings.Def_DomeAzCounterFor360 = value
        End Set
    End Property


    ''' <summary>
    ''' Initialises only when no card count exists yet, so a second open keeps the current relay and
    ''' sensor states. It returns 1 once a card count exists.
    ''' </summary>
    Public Function CardOpen()
        If (CardCounts = 0) Then
            CardInit()
        End If
        ' The assignment below writes the setting back to itself through the property.
        If CardCounts > 0 Then
            CardHandler = 1
            DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
        Else
            CardHandler = 0

        End If


        Return CardHandler

    End Function

    Public Sub CardClose()
        If CardHandler > 0 Then
        End If
    End Sub

#End Region

    Public ReadOnly Property CardStateTxt() As String
        Get
            ' Either text is returned only on the basis of CardCounts; no device is queried.
            If CardCounts = 0 Then
                Return "NoCard Card not found"
            Else
                Return "NoCard is connected"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Checks the error number held by myDome.CardError, not this class's ErrorNum field.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        CardCriticalErrors = False
        ' Only codes 1, 2, 3 and 100 count as critical; any other value returns False.
        If ((myDome.CardError.ErrorNum = 1) Or (myDome.CardError.ErrorNum = 2) Or (myDome.CardError.ErrorNum = 3) Or (myDome.CardError.ErrorNum = 100)) Then
            CardCriticalErrors = True
        End If

    End Function

    Public ReadOnly Property CardExists() As Boolean
        Get
            CardExists = False
            If (CardCounts > 0) Then
                CardExists = True
            Else
                CardExists = False
            End If
        End Get
    End Property


    ''' <summary>
    ''' The Byte overloads let callers index names with plain numbers. The value is cast to the role
    ''' enum and must stay within the name array bounds.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            GetInputName = InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            GetOutputName = OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

    ''' <summary>
    ''' Tests one bit of value, with bit 0 as the least significant on little-endian hosts. For
    ''' example, value 5 gives Checked for bit 2 and Unchecked for bit 1. For BitNumber above 32 the
    ''' result stays Nothing, which for this enum is Unchecked.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Integer, ByVal BitNumber As Integer) As CheckState
        Dim bits As BitArray
        getBit = Nothing
        ' GetBytes yields 4 bytes, so the BitArray holds 32 bits.
        bits = New BitArray(BitConverter.GetBytes(value))

        If bits.Length >= BitNumber Then
            If bits.Item(BitNumber) Then
                getBit = CheckState.Checked
            Else
                getBit = CheckState.Unchecked
            End If
        End If

    End Function

    ''' <summary>
    ''' The getter always returns -1 whatever was stored; the setter only records CardStateOld.
    ''' </summary>
    Public Property CardState_Old() As Long
        Get
            Return -1
        End Get
        Set(ByVal value As Long)
            CardStateOld = value
        End Set
    End Property


    ''' <summary>
    ''' Refreshes the simulated I/O and returns 0 when a card exists, otherwise -1. CardStateCurrent
    ''' records the same value.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As Long
        Get
            CardState = -1

            ' Waits through Dome_TopLevel_Command.Pause_Soft(30) before touching the arrays.
            Dome_TopLevel_Command.Pause_Soft(30)
            ' Without CardInit, CardExists is False, so nothing is refreshed and the result stays
            ' -1.
            If CardExists Then
                CardState = 0
                ' GetOutput maps each role to itself, so this pass rewrites every relay with its
                ' current value.
                For j = 1 To 18
                    Out(CType(j, CardIo.TOutRole)) = GetOutput(CType(j, CardIo.TOutRole))
                Next

                ' Inputs are rewritten in order from 1 to 13 through the role table. A later role
                ' that maps to an earlier one sees that earlier role's already-updated value.
                For j = 1 To 13
                    Inp(CType(j, CardIo.TInpRole)) = GetInput(CType(j, CardIo.TInpRole))
                Next

                ' Replaces the AtHome input with a value based on myDome.DomeRotateCounter.
                ' CardReadCounter also writes AtHome from the azimuth counter, and whichever runs
                ' last decides the reading.
                Inp(CardIo.TInpRole.AtHome) = Input_ScopeAtHomeSensor

            End If
            CardStateCurrent = CardState
            Return CardState
        End Get
    End Property

    ''' <summary>
    ''' The simulator only stores the command value; nothing in this class acts on it.
    ''' </summary>
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get

        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = value
        End Set

    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get

        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set

    End Property

    ''' <summary>
    ''' Derives the state from the two rotation relays. If both relays are on, none of the three
    ''' checks passes and the previous Dome_State is returned unchanged.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get

            ' The three relay-based getters are mutually exclusive, so at most one of these
            ' branches fires.
            If DomeRotateCCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If
            If DomeRotateCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCW
            End If
            ' DomeStop is tested last, so both relays off always yields DomeStop.
            If DomeStop = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If
            Return Dome_State
        End Get
    End Property
    ''' <summary>
    ''' Reads the cached Dome_State, so call DomeState first for a current value. An enum value not
    ''' listed here yields an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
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
                Case TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads Checked only while the CCW relay is on and the CW relay is off.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState

        Get
            DomeRotateCCW = CheckState.Unchecked
            If ((Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked) And (Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked)) Then
                DomeRotateCCW = CheckState.Checked
            End If
        End Get

        Set(ByVal value As CheckState)
            ' The setter switches only the CCW relay and leaves the CW relay as it is. That is why
            ' DomeRotate and the stop paths clear the opposite relay explicitly where needed.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, value)
        End Set

    End Property

    Public Property DomeRotateCW() As CheckState

        Get
            DomeRotateCW = CheckState.Unchecked
            If ((Out(CardIo.TOutRole.RotateCW) = CheckState.Checked) And (Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked)) Then
                DomeRotateCW = CheckState.Checked
            End If
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, value)
        End Set


    End Property

    ''' <summary>
    ''' Reads Checked when both rotation relays are off.
    ''' </summary>
    Public Property DomeStop() As CheckState

        Get
            DomeStop = CheckState.Unchecked
            If ((Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked) And (Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked)) Then
                DomeStop = CheckState.Checked
            End If

        End Get
        Set(ByVal value As CheckState)
            ' The assigned value is ignored. Any assignment, even Unchecked, turns both rotation
            ' relays off.
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, CheckState.Unchecked)
        End Set

    End Property

    ''' <summary>
    ''' Starts a move by storing the step budget and switching the matching relay. CardReadCounter
    ''' then performs the steps. For example, a budget of 3 during a goto action gives three counted
    ''' steps, and the fourth call stops the dome.
    ''' </summary>
    Public Sub DomeRotate(ByRef direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        ' The budget is replaced even for DomeStop or DomeDoNothing.
        RotateTo = DeltaAzCounter

        Select Case direction
            Case TDomeState.DomeRotateCCW
                DomeRotateCCW = CheckState.Checked
            Case TDomeState.DomeRotateCW
                DomeRotateCW = CheckState.Checked
            Case TDomeState.DomeStop
                DomeStop = CheckState.Checked
            ' DomeDoNothing leaves both relays and the rotation untouched.
            Case TDomeState.DomeDoNothing

        End Select
    End Sub

    ''' <summary>
    ''' The shutter commands are only stored here; the Open, Close and Stop properties do the actual
    ''' switching.
    ''' </summary>
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property


    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property


    ''' <summary>
    ''' The end sensors override the stored state: an open sensor gives ShutterIsOpen and a closed
    ''' sensor gives ShutterIsClose, with closed winning if both are set. With neither sensor set,
    ''' the last stored state, such as ShutterIsOpening, is returned.
    ''' </summary>
    Public Property Shutter_1_State() As CardIo.TShutterState

        Get
            If (Inp(CardIo.TInpRole.Shutter_1_Open) <> 0) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If (Inp(CardIo.TInpRole.Shutter_1_Close) <> 0) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If
            Return m_Shutter_1_State

        End Get

        Set(ByVal value As CardIo.TShutterState)
            ' The setter stores the state and raises only the matching end sensor. It leaves the
            ' opposite sensor as it is, so other states change no inputs.
            m_Shutter_1_State = value
            If value = TShutterState.ShutterIsOpen Then
                Inp(CardIo.TInpRole.Shutter_1_Open) = CheckState.Checked
            End If
            If value = TShutterState.ShutterIsClose Then
                Inp(CardIo.TInpRole.Shutter_1_Close) = CheckState.Checked
            End If

        End Set

    End Property
    ''' <summary>
    ''' Reports the stored state without re-reading the sensors. Read Shutter_1_State first to
    ''' refresh it.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Shutter_1_StateTxt = "Shutter Unknown"
            Select Case m_Shutter_1_State
                Case TShutterState.ShutterIsOpen
                    Return "Open"
                Case TShutterState.ShutterIsClose
                    Return "Close"
                Case TShutterState.ShutterStop
                    Return "Stopped"
                Case TShutterState.ShutterIsClosing
                    Return "Closing Now"
                Case TShutterState.ShutterIsOpening
                    Return "Opening Now"
                Case TShutterState.ShutterUnknown
                    Return "Shutter Error"
            End Select
            Return Shutter_1_StateTxt
        End Get
    End Property

    Public Property Shutter_1_Open() As CheckState

        Get

            ' Reading sets ShutterIsOpening only while the open relay alone is on. It returns Checked
            ' while the stored shutter state is ShutterIsOpening, else Unchecked.
            If ((Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked)) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return If(m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening, CheckState.Checked, CheckState.Unchecked)

        End Get
        Set(ByVal value As CheckState)
            ' Drives the open relay to value and forces the close relay off, so both shutter
            ' relays are never on together from this path.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            ' Clearing both end sensors puts the shutter between positions. Shutter_1_State then
            ' keeps ShutterIsOpening until something sets an end sensor again, for example by
            ' assigning ShutterIsOpen.
            Inp(CardIo.TInpRole.Shutter_1_Close) = CheckState.Unchecked
            Inp(CardIo.TInpRole.Shutter_1_Open) = CheckState.Unchecked
            m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
        End Set

    End Property
    ''' <summary>
    ''' This mirrors Shutter_1_Open. The getter reports ShutterIsClosing only while the close relay
    ''' alone is on or the stored state already says closing.
    ''' </summary>
    Public Property Shutter_1_Close() As CheckState

        Get
            If ((Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked)) Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            Return If(m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing, CheckState.Checked, CheckState.Unchecked)

        End Get
        Set(ByVal value As CheckState)
            ' The setter switches relays and clears both end sensors in the same way as
            ' Shutter_1_Open, with the directions swapped.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Inp(CardIo.TInpRole.Shutter_1_Close) = CheckState.Unchecked
            Inp(CardIo.TInpRole.Shutter_1_Open) = CheckState.Unchecked
            m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
        End Set

    End Property

    ''' <summary>
    ''' Reads Checked when both shutter 1 relays are off, regardless of the end sensors.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If ((Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked)) Then
                Shutter_1_Stop = CheckState.Checked
            End If

        End Get
        Set(ByVal value As CheckState)
            ' The value is ignored; any assignment stops both relays. The end sensors keep their
            ' states, so a later Shutter_1_State read can still return open or closed.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            m_Shutter_1_State = CardIo.TShutterState.ShutterStop
        End Set

    End Property
    ''' <summary>
    ''' Unlike shutter 1, this getter also derives the state from the relays. Later checks override
    ''' earlier ones, so the priority is closed sensor, then open sensor, then both relays off, then
    ''' the open relay, then the close relay. For example, the open relay on together with the
    ''' closed sensor set returns ShutterIsClose.
    ''' </summary>
    Public Overloads Property Shutter_2_State() As CardIo.TShutterState

        Get
            ' A CheckState converts to True when it is nonzero, so Checked and Indeterminate both
            ' pass here.
            If (Out(CardIo.TOutRole.Shutter_2_Close)) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If

            If (Out(CardIo.TOutRole.Shutter_2_Open)) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If

            ' Both relays off gives ShutterStop before the sensors are consulted.
            If ((Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked)) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If

            ' An end-sensor state wins over any relay-derived state.
            If (Inp(CardIo.TInpRole.Shutter_2_Open) <> 0) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If (Inp(CardIo.TInpRole.Shutter_2_Close) <> 0) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If

            Return m_Shutter_2_State

        End Get

        Set(ByVal value As CardIo.TShutterState)
            ' As with shutter 1, the setter raises only the matching end sensor and does not clear
            ' the other one.
            m_Shutter_2_State = value

            If value = TShutterState.ShutterIsOpen Then
                Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Checked
            End If
            If value = TShutterState.ShutterIsClose Then
                Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Checked
            End If

        End Set

    End Property
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Shutter_2_StateTxt = "Shutter Unknown"
            Select Case m_Shutter_2_State
                Case TShutterState.ShutterIsOpen
                    Return "Open"
                Case TShutterState.ShutterIsClose
                    Return "Close"
                Case TShutterState.ShutterStop
                    Return "Stopped"
                Case TShutterState.ShutterIsClosing
                    Return "Closing Now"
                Case TShutterState.ShutterIsOpening
                    Return "Opening Now"
                Case TShutterState.ShutterUnknown
                    Return "Shutter Error"
            End Select
            Return Shutter_2_StateTxt
        End Get
    End Property
    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property


    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Shutter 2 open, close and stop behave as their shutter 1 counterparts, operating on the
    ''' shutter 2 relays, sensors and state.
    ''' </summary>
    Public Property Shutter_2_Open() As CheckState
        Get

            If ((Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked)) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return If(m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening, CheckState.Checked, CheckState.Unchecked)

        End Get

        Set(ByVal value As CheckState)
            ' The close relay is forced off whatever value is, and the stored state becomes
            ' ShutterIsOpening even for Unchecked.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, CheckState.Unchecked)

            Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked
            Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked

            m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
        End Set
    End Property

    ''' <summary>
    ''' The getter reports closing while the close relay alone is on. The setter clears both end
    ''' sensors so the shutter is mid-travel.
    ''' </summary>
    Public Property Shutter_2_Close() As CheckState

        Get

            If ((Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked) And (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked)) Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            Return If(m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing, CheckState.Checked, CheckState.Unchecked)

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, CheckState.Unchecked)

            Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked
            Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked
            m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
        End Set

    End Property

    ''' <summary>
    ''' The getter reads both relays off; the setter ignores its value and leaves the end sensors as
    ''' they are.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If ((Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked) And (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked)) Then
                Shutter_2_Stop = CheckState.Checked
            End If

        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, CheckState.Unchecked)
            m_Shutter_2_State = CardIo.TShutterState.ShutterStop
        End Set

    End Property 'Shutter_2


    ''' <summary>
    ''' The getters of these on/off relays map Indeterminate to Unchecked. The setters route through
    ''' setStateOutDigitalChannel, so assigning the current state changes nothing.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState

        Get
            TelescopeOnOff = CheckState.Unchecked
            If (Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked) Then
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
            If (Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked) Then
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
            If (Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked) Then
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
            If (Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked) Then
                FanOnOff = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set

    End Property
    Public Property REL1_OnOff() As CheckState

        Get
            REL1_OnOff = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Rel1) = CheckState.Checked) Then
                REL1_OnOff = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set

    End Property
    Public Property REL2_OnOff() As CheckState

        Get
            REL2_OnOff = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Rel2) = CheckState.Checked) Then
                REL2_OnOff = CheckState.Checked
            End If
        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set

    End Property

    Public Property REL3_OnOff() As CheckState

        Get
            REL3_OnOff = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Rel3) = CheckState.Checked) Then
                REL3_OnOff = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set

    End Property

    Public Property REL4_OnOff() As CheckState

        Get
            REL4_OnOff = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Rel4) = CheckState.Checked) Then
                REL4_OnOff = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set

    End Property

#Region "Output 13,14,15,16,17,18 Device Set On/Off or Pulse"
    ''' <summary>
    ''' These outputs exist only as array entries in the simulator; no pulse timing is applied.
    ''' </summary>
    Public Property Shift() As CheckState

        Get
            Shift = CheckState.Unchecked
            If (Out(CardIo.TOutRole.Shift) = CheckState.Checked) Then
                Shift = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set

    End Property

    Public Property ScopeSync() As CheckState

        Get
            ScopeSync = CheckState.Unchecked
            If (Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked) Then
                ScopeSync = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)

        End Set

    End Property


    Public Property WindSync() As CheckState

        Get
            WindSync = CheckState.Unchecked
            If (Out(CardIo.TOutRole.WindSync) = CheckState.Checked) Then
                WindSync = CheckState.Checked
            End If

        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)

        End Set

    End Property

#End Region

#End Region

#Region "All Public Sub Functions And Methods"

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        'Do nothing      
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        'Do nothing  
    End Sub


    Public Sub CardClearAllDigital()
        'Do nothing    
    End Sub

    ''' <summary>
    ''' Set and clear only update the relay array; there is no device write.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Out(Channel) = CheckState.Checked

    End Sub
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Out(Channel) = CheckState.Unchecked

    End Sub


    ''' <summary>
    ''' Updates a relay only when its state differs. For example, setting Checked on an Unchecked
    ''' relay stores Checked and then CardSetDigitalChannel stores it again. An Indeterminate value
    ''' is stored without calling either helper.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        ' Returning early for equal states keeps repeated assignments from repeating the set or
        ' clear calls.
        If Out(Channel) <> state Then
            Out(Channel) = state
            Select Case state
                Case CheckState.Checked
                    CardSetDigitalChannel(Channel)
                Case CheckState.Unchecked
                    CardClearDigitalChannel(Channel)
            End Select
        End If

    End Sub


#Region "Dome Az Read"
    ''' <summary>
    ''' CounterNr is ignored. Only the azimuth counters are zeroed; m_CardRotateCounter keeps its
    ''' value, so the travel limits still apply from the old count.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Counter = 0
        m_CounterAz = 0

    End Sub

    ''' <summary>
    ''' Returns the azimuth as of the last CardReadCounter call or reset, without stepping.
    ''' </summary>
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get

    End Property

    ''' <summary>
    ''' Acts as one tick of the simulated encoder. Each call may step Counter by one in the current
    ''' direction, stops positioning moves when RotateTo runs out, handles homing, and updates the
    ''' AtHome input. It returns the counter after the step, and direction is updated by reference.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByRef direction As CardIo.TDomeState) As Integer

        Dim test As Integer

        Dim OldCounter As Integer

        ' Snapshot of the absolute counter before this tick, used by the homing check below to
        ' detect that the previous position was already zero.
        OldCounter = Math.Abs(Counter)

        ' The result is preset so the idle branch below returns the unchanged count.
        CardReadCounter = Counter
        m_CounterAz = Counter

        ' Homing always drives the CCW relay on, whatever direction the caller passed.
        If (myDome.DomeAction = CardIo.TAction.Dome_GoToHomePosition) Then
            DomeRotateCCW = CheckState.Checked
        End If

        ' Idle with both relays off: the relays are cleared again, direction becomes DomeStop, and
        ' the counter does not move.
        If ((myDome.DomeAction = CardIo.TAction.DomeDoNothing) And (DomeStop = CheckState.Checked)) Then
            DomeRotateCCW = CheckState.Unchecked
            DomeRotateCW = CheckState.Unchecked
            DomeStop = CheckState.Checked
            direction = CardIo.TDomeState.DomeStop
        Else

            ' Every positioning or sync action spends one unit of the RotateTo budget per tick.
            If ((myDome.DomeAction = CardIo.TAction.Dome_GoToAzPosition) Or (myDome.DomeAction = CardIo.TAction.Dome_Calibrate_Motor_Inertia) Or (myDome.DomeAction = CardIo.TAction.Dome_GoToEncoderValue) Or _
                        (myDome.DomeAction = CardIo.TAction.Dome_Derotate) Or (myDome.DomeAction = CardIo.TAction.Dome_SyncWithScope_On) Or (myDome.DomeAction = CardIo.TAction.Dome_SyncWithSky_On) Or (myDome.DomeAction = CardIo.TAction.Dome_SyncWithWind_On)) And (Not (myDome.DomeAction = CardIo.TAction.Dome_Calibrate)) Then

                ' Once the budget drops below zero the relays are cleared, so the direction checks
                ' below do not restart the motion this tick.
                RotateTo = RotateTo - 1
                If (RotateTo) < 0 Then
                    DomeRotateCCW = CheckState.Unchecked
                    DomeRotateCW = CheckState.Unchecked
                    DomeStop = CheckState.Checked
                    direction = CardIo.TDomeState.DomeStop
                    ' Pinning at -1 keeps the dome stopped on later ticks, because each decrement
                    ' goes below zero again until DomeRotate loads a new budget.
                    RotateTo = -1
                End If
            End If


            ' The direction comes from either the action or the relay state. The CW test runs
            ' second, so a CCW action with the CW relay on ends as CW.
            If ((myDome.DomeAction) = CardIo.TAction.DomeRotateCCW) Or (DomeRotateCCW = CheckState.Checked) Then
                direction = CardIo.TDomeState.DomeRotateCCW
            End If

            ' If neither test matches, direction keeps the value the caller passed in.
            If ((myDome.DomeAction) = CardIo.TAction.DomeRotateCW) Or (DomeRotateCW = CheckState.Checked) Then
                direction = CardIo.TDomeState.DomeRotateCW
            End If


            ' A CCW step increases both counters only while the rotation count is below
            ' Def_DomeAzCounter_Max. At the limit both relays are switched off, but direction
            ' stays CCW for this call.
            If direction = CardIo.TDomeState.DomeRotateCCW Then

                If (m_CardRotateCounter < My.Settings.Def_DomeAzCounter_Max) Then
                    Counter = Counter + 1
                    m_CardRotateCounter += 1
                    ' Wraps at one full turn. For example, with 1000 counts per turn, a count of
                    ' 999 steps to 1000 and becomes 1000 - 1000 = 0.
                    If Counter >= My.Settings.Def_DomeAzCounterFor360 Then
                        Counter = My.Settings.Def_DomeAzCounterFor360 - Counter

                    End If
                    DomeRotateCCW = CheckState.Checked
                Else
                    DomeRotateCCW = CheckState.Unchecked
                    DomeRotateCW = CheckState.Unchecked

                End If

            End If

            ' A CW step decreases both counters down to Def_DomeAzCounter_Min. No wrap is applied
            ' here, so Counter can go negative: for example, 0 steps to -1.
            If (direction = CardIo.TDomeState.DomeRotateCW) Then

                If (m_CardRotateCounter > My.Settings.Def_DomeAzCounter_Min) Then
                    Counter = Counter - 1
                    m_CardRotateCounter -= 1
                    DomeRotateCW = CheckState.Checked
                Else
                    DomeRotateCCW = CheckState.Unchecked
                    DomeRotateCW = CheckState.Unchecked
                End If
            End If

            ' Homing uses myDome.Mode, not DomeAction. It finishes when the count before this tick
            ' was already zero, zeroes both counters, queues DomeDoNothing and stops both relays.
            If (myDome.Mode = CardIo.TAction.Dome_GoToHomePosition) Then
                If OldCounter = 0 Then
                    Counter = 0
                    m_CardRotateCounter = 0
                    ' Queuing DomeDoNothing makes the next tick take the idle branch above.
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.DomeDoNothing, CStr(0), CStr(0), "")
                    direction = CardIo.TDomeState.DomeStop
                    DomeStop = CheckState.Checked
                    DomeRotateCCW = CheckState.Unchecked
                    DomeRotateCW = CheckState.Unchecked
                End If
            End If

            ' Reduces the absolute count to a signed offset from the nearest whole turn. For
            ' example, with 1000 per turn, 1998 becomes 1998 - 2000 = -2, and 1400 becomes 400.
            ' Values below one turn are not reduced, so 998 stays 998.
            OldCounter = Math.Abs(Counter)
            ' Math.Round rounds halves to the nearest even number, so 1500 divided by 1000 rounds
            ' to 2 and gives an offset of -500.
            test = (Math.Abs(Math.Round(OldCounter / My.Settings.Def_DomeAzCounterFor360, 0)))
                If OldCounter >= My.Settings.Def_DomeAzCounterFor360 Then
                    OldCounter = OldCounter - (test * My.Settings.Def_DomeAzCounterFor360)
                End If

            ' When myDome.InRange accepts the offset between -5 and 5, the home sensor is raised;
            ' otherwise it is cleared.
            If myDome.InRange(-5, 5, OldCounter) Then
                Inp(CardIo.TInpRole.AtHome) = CheckState.Checked

                ' Reaching the home window while homing also stops both relays and queues
                ' DomeDoNothing, so homing can end before the count reaches exactly zero.
                If (myDome.Mode = CardIo.TAction.Dome_GoToHomePosition) Then
                    DomeStop = CheckState.Checked
                    DomeStop = CheckState.Checked
                    DomeRotateCCW = CheckState.Unchecked
                    DomeRotateCW = CheckState.Unchecked
                    Dome_TopLevel_Command.DomeAction_List_Add_Command(TAction.DomeDoNothing, CStr(0), CStr(0), "")
                End If
            Else
                Inp(CardIo.TInpRole.AtHome) = CheckState.Unchecked
            End If

            ' Publishes the stepped counter as both the return value and CounterAz.
            CardReadCounter = Counter
            m_CounterAz = Counter
        End If

    End Function

#End Region

#End Region

#Region "All Others Varaibler"
    ''' <summary>
    ''' This state is stored only; no relays are switched by it here.
    ''' </summary>
    Public Property OnOffAllState() As CheckState
        Get
            OnOffAllState = mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Returns ErrorNum converted to text. ErrorInfo passes the same number to
    ''' myDome.CardError.Error2Txt for a description.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return ErrorNum
        End Get


    End Property

    Public ReadOnly Property ErrorInfo()
        Get
            Return myDome.CardError.Error2Txt(ErrorNum)
        End Get
    End Property

    ''' <summary>
    ''' The Double 1.0 converts to the string "1".
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String

        Get
            Return 1.0
        End Get

    End Property

    Public ReadOnly Property CardVersionFirmwareRotary() As String

        Get
            Return 1.0
        End Get

    End Property

    ''' <summary>
    ''' Appends the version text supplied by myDome to a fixed prefix.
    ''' </summary>
    Public ReadOnly Property CardVersionDll() As String
        Get
            Return "MiveVia Simulator Card Dll: " + myDome.getVersionNumber()
        End Get
    End Property

    Public Sub RestartUSBPort()
    End Sub

    ''' <summary>
    ''' This is an untyped flag that is stored and returned only; nothing in this class reads it.
    ''' </summary>
    Public Property Shutter_Power_OnlyAtHomePosition()
        Get
            Return m_Shutter_Power_OnlyAtHomePosition

        End Get
        Set(ByVal value)
            m_Shutter_Power_OnlyAtHomePosition = value
        End Set
    End Property

    ''' <summary>
    ''' The setter normalises any value to True or False.
    ''' </summary>
    Public Property SavePosition() As Boolean

        Get
            Return mSavePosition
        End Get

        Set(ByVal value As Boolean)
            If (value) Then
                mSavePosition = True
            Else
                mSavePosition = False
            End If
        End Set

    End Property

    ''' <summary>
    ''' Both readers return the unwrapped rotation count that CardReadCounter keeps within its
    ''' limits.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long

        Get
            Return m_CardRotateCounter

        End Get

    End Property
    Public ReadOnly Property CardRotateCounter_Get() As Long

        Get
            Return m_CardRotateCounter

        End Get

    End Property

    ''' <summary>
    ''' Zeroes the rotation count, so the Min and Max travel limits count from here.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        m_CardRotateCounter = 0
        ' The reset value is written to the setting. Saving My.Settings to disk happens elsewhere,
        ' if anywhere.
        My.Settings.Def_Dome_Counter_Rotate = m_CardRotateCounter
    End Sub

    ''' <summary>
    ''' The power state is stored only; no relay follows it.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get

            Return m_PowerState

        End Get

        Set(ByVal value As CheckState)
            m_PowerState = value
        End Set
    End Property

    Public Sub FindHome()

    End Sub

    ''' <summary>
    ''' The getter decodes the stored bitmask into the auto-close settings, so the setter has to run
    ''' first to build the mask. It can only set flags to True and never clears them. For example, a
    ''' mask of 65 enables the rain and low dome battery flags and returns 65.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer

        Get
            Dim events As Long = m_AutoClose_Events

            ' Bit positions match the weights used by the setter: bit 0 is rain and bit 6 is low
            ' dome battery.
            If (getBit(CInt(events), 0) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_Rain_Sensor = True

            End If
            If (getBit(CInt(events), 1) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_Cloud_Sensor = True

            End If
            If (getBit(CInt(events), 2) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_NoPower_Sensor = True

            End If
            If (getBit(CInt(events), 3) = CheckState.Checked) Then
                My.Settings.Def_Use_Low_Shutter_Battery_Treshold = True

            End If
            If (getBit(CInt(events), 4) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_PCLink_Sensor = True

            End If
            If (getBit(CInt(events), 5) = CheckState.Checked) Then
                My.Settings.Def_Use_Card_FreeInput_Sensor = True

            End If
            If (getBit(CInt(events), 6) = CheckState.Checked) Then
                My.Settings.Def_Use_Low_Dome_Battery_Treshold = True

            End If

            Return CInt(events)
        End Get

        Set(ByVal value As Integer)
            ' The assigned value is ignored. The mask is rebuilt from the settings with weights 1
            ' for rain, 2 cloud, 4 no power, 8 low shutter battery, 16 PC link, 32 free input and
            ' 64 low dome battery.
            Dim events As Integer = 0

            If My.Settings.Def_Use_Card_Rain_Sensor Then
                events += 1
            End If

            If My.Settings.Def_Use_Card_Cloud_Sensor Then
                events += 2
            End If

            If My.Settings.Def_Use_Card_NoPower_Sensor Then
                events += 4
            End If

            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                events += 8
            End If

            If My.Settings.Def_Use_Card_PCLink_Sensor Then
                events += 16
            End If

            If My.Settings.Def_Use_Card_FreeInput_Sensor Then
                events += 32
            End If

            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                events += 64
            End If

            ' For example, rain plus low dome battery stores 1 + 64 = 65.
            m_AutoClose_Events = events
        End Set
    End Property

    Public Sub SafeCommunication_Start()

    End Sub

    Public Sub SafeCommunication_Stop()

    End Sub
#End Region

#Region "Power Source 12V and Weatherprotector"
#Region "TEMPERATURE THERMOSTAT AREA"
    ''' <summary>
    ''' Each read gives a fresh random integer from 0 to 100, because Rnd is in [0, 1) and CInt
    ''' rounds the product. The result is returned untyped.
    ''' </summary>
    Public ReadOnly Property Multimeter_LinkStrength()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            ' Randomize reseeds from the system timer on every call, so reads very close together
            ' can repeat a value.
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property

    Public ReadOnly Property Multimeter_Temperature_In()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property


    Public ReadOnly Property Multimeter_Temperature_Out()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property


    Public ReadOnly Property Multimeter_Temperature_HumiditySensor()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property

    Public ReadOnly Property Multimeter_Humidity()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property

    ''' <summary>
    ''' Pressure uses the same scheme with a scale of 1000, giving 0 to 1000.
    ''' </summary>
    Public ReadOnly Property Multimeter_Preassure()
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 1000 * Rnd()
            randomnum = CInt(ranNum)
            Return randomnum
        End Get
    End Property
#End Region

#Region "Read Power Source 12 Volt BATTERY SHUTTER, BATTERY DOME, 12V Dome shutter, 12V DOME EXTERNAL"

    ''' <summary>
    ''' Each voltage read is a fresh random Double from 0 up to, but not including, 15, so any
    ''' threshold in that range is crossed now and then.
    ''' </summary>
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main()
        Get
            Dim ranNum As Single
            Dim randomnum As Double
            Randomize()
            ranNum = 15 * Rnd()
            randomnum = ranNum
            Return randomnum
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter()
        Get
            Dim ranNum As Single
            Dim randomnum As Double
            Randomize()
            ranNum = 15 * Rnd()
            randomnum = ranNum
            Return randomnum
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main()
        Get
            Dim ranNum As Double
            Dim randomnum As Double
            Randomize()
            ranNum = 15.0 * Rnd()
            randomnum = ranNum
            Return randomnum
        End Get
    End Property

    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter()
        Get
            Dim ranNum As Double
            Dim randomnum As Double
            Randomize()
            ranNum = 15.0 * Rnd()
            randomnum = ranNum
            Return randomnum
        End Get
    End Property

#End Region
#Region "Power Failure, Observatory Safe, Rain, Cloud, Scope Home, Free Sensors"
    ''' <summary>
    ''' Returns Checked for roughly one read in ten. The rounded value reaches 90 or more only when
    ''' Rnd times 100 is at least 89.5.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)

            Dim Temp As CheckState
            ' The same 90 threshold is used by the other random sensor inputs below.
            If randomnum < 90 Then
                Temp = CheckState.Unchecked
            Else
                Temp = CheckState.Checked
            End If
            ' Only the power-failure reading is remembered, in m_PowerFailure.
            m_PowerFailure = Temp

            Return Temp
        End Get
    End Property

    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)

            Dim Temp As CheckState


            If randomnum < 90 Then
                Temp = CheckState.Unchecked
            Else
                Temp = CheckState.Checked
            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)

            Dim Temp As CheckState

            If randomnum < 90 Then
                Temp = CheckState.Unchecked
            Else
                Temp = CheckState.Checked
            End If

            Return Temp
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState
        Get
            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)

            Dim Temp As CheckState


            If randomnum < 90 Then
                Temp = CheckState.Unchecked
            Else
                Temp = CheckState.Checked
            End If

            Return Temp
        End Get
    End Property
    ''' <summary>
    ''' Unlike the random sensors, this one is Checked exactly when myDome.DomeRotateCounter is 0.
    ''' CardState_Current copies it into the AtHome input.
    ''' </summary>
    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        Get

            Dim Temp As CheckState
            If (myDome.DomeRotateCounter = 0) Then
                Temp = CheckState.Checked
            Else
                Temp = CheckState.Unchecked

            End If

            Return Temp
        End Get
    End Property


    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get

            Dim ranNum As Single
            Dim randomnum As Integer
            Randomize()
            ranNum = 100 * Rnd()
            randomnum = CInt(ranNum)

            Dim Temp As CheckState


            If randomnum < 90 Then
                Temp = CheckState.Unchecked
            Else
                Temp = CheckState.Checked
            End If

            Return Temp
        End Get
    End Property

    ''' <summary>
    ''' This flag is stored only; it does not switch the WeatherProtect relay.
    ''' </summary>
    Public Property WeatherProtect() As CheckState
        Get
            Return s_WeatherProtect
        End Get
        Set(ByVal Value As CheckState)
            s_WeatherProtect = Value
        End Set
    End Property

    ''' <summary>
    ''' Recomputes the raw power status from the enabled checks. Each check uses fresh random
    ''' values, so successive reads can differ. GetPowerStatus works on the m_Power_Status left by
    ''' the last call here.
    ''' </summary>
    Public ReadOnly Property ReadPowerSoursceStatus() As CardIo.PowerStatus
        Get
            ' Each read starts from PowerOk, so a failure is reported only for as long as a check
            ' fails on that read.
            m_Power_Status = CardIo.PowerStatus.PowerOk

            If My.Settings.Def_Use_Card_NoPower_Sensor Then
                If Input_PowerFailure() = CheckState.Checked Then
                    m_Power_Status = CardIo.PowerStatus.PowerFail
                End If
            End If

            ' For example, with a shutter threshold of 11, any random voltage below 11 marks
            ' PowerFail.
            If My.Settings.Def_Use_Low_Shutter_Battery_Treshold Then
                If Multimeter_PowerSource12V_Battery_Shutter < My.Settings.Def_Low_Battery_Treshold_Shutter Then
                    m_Power_Status = CardIo.PowerStatus.PowerFail

                End If
            End If

            If My.Settings.Def_Use_Low_Dome_Battery_Treshold Then
                If Multimeter_PowerSource12V_Battery_Main < My.Settings.Def_Low_Battery_Treshold_Dome Then
                    m_Power_Status = CardIo.PowerStatus.PowerFail

                End If
            End If

            Return m_Power_Status
        End Get

    End Property

    ''' <summary>
    ''' Reports the status with a settling period. Consecutive PowerOk reads count up to the
    ''' maximum, and any other status resets the count. A failure seen before the count reaches the
    ''' maximum is reported as PowerGoToFail. Once the count reaches the maximum it no longer
    ''' changes, so later failures report PowerFail directly.
    ''' </summary>
    Public ReadOnly Property GetPowerStatus() As CardIo.PowerStatus
        Get
            ' For example, with a maximum of 3, three Ok reads bring the count to 3. After that
            ' this block is skipped and the count stays at 3.
            If (m_Pover_Status_Counter < m_Power_Status_Counter_Max) Then
                Select Case m_Power_Status
                    Case CardIo.PowerStatus.PowerOk
                        m_Pover_Status_Counter += 1
                    Case Else
                        m_Pover_Status_Counter = 0
                End Select

            End If

            ' This keeps PowerFail as it is once the settling count is complete.
            If (m_Pover_Status_Counter >= m_Power_Status_Counter_Max) And (m_Power_Status = CardIo.PowerStatus.PowerFail) Then
                m_Power_Status = CardIo.PowerStatus.PowerFail
            End If

            ' The status is overwritten in the shared field, so a following call sees
            ' PowerGoToFail and resets the count again until ReadPowerSoursceStatus runs.
            If (m_Pover_Status_Counter < m_Power_Status_Counter_Max) And (m_Power_Status = CardIo.PowerStatus.PowerFail) Then
                m_Power_Status = CardIo.PowerStatus.PowerGoToFail
            End If
            Return m_Power_Status
        End Get
    End Property

    Public Sub Thermostats_Set_Settings_In_Card()
    End Sub
#End Region
#End Region

#Region "NEW Counter Shutter And Set Max Values of Shutters Counter Max"
    ''' <summary>
    ''' Each read is one simulation tick: without an encoder, the count moves by one per read while
    ''' a shutter relay is on. It then snaps to 0 or to the maximum according to the end sensors.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long

        Get
            ' With an encoder configured the count is not stepped here, and only the sensor
            ' snapping below applies.
            If (My.Settings.Def_Shutter_1_Have_Encoder = False) Then
                If (Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked) Then
                    m_shutter_1_counter += 1
                End If

                If (Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked) Then
                    m_shutter_1_counter -= 1
                End If
            End If

            ' An overshoot raises the learned full-travel count and saves it. For example, a
            ' maximum of 100 with the open relay still on goes 100, then 101, and the maximum
            ' becomes 101.
            If (m_shutter_1_counter > m_shutter_1_Counter_MaxValue) Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If

            ' Reading Shutter_1_State refreshes the shutter state from the end sensors before the
            ' count snaps to it.
            If (Shutter_1_State = CardIo.TShutterState.ShutterIsClose) Then
                m_shutter_1_counter = 0
            End If

            If (Shutter_1_State = CardIo.TShutterState.ShutterIsOpen) Then
                m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            End If

            Return m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            m_shutter_1_counter = value
        End Set


    End Property

    ''' <summary>
    ''' Works the same way as Shutter_1_Counter. Here Shutter_2_State also considers the relays, but
    ''' the end sensors still take priority for the snapping.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long

        Get

            If (My.Settings.Def_Shutter_2_Have_Encoder = False) Then
                If (Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked) Then
                    m_shutter_2_counter += 1
                End If

                If (Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked) Then
                    m_shutter_2_counter -= 1
                End If
            End If

            ' The learned maximum for shutter 2 is saved to its own setting.
            If (m_shutter_2_counter > m_shutter_2_Counter_MaxValue) Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter

                My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If

            If (Shutter_2_State = CardIo.TShutterState.ShutterIsClose) Then
                m_shutter_2_counter = 0
            End If


            If (Shutter_2_State = CardIo.TShutterState.ShutterIsOpen) Then
                m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            End If


            Return m_shutter_2_counter
        End Get
        Set(ByVal value As Long)

            m_shutter_2_counter = value

        End Set


    End Property

    ''' <summary>
    ''' Returns the stored count without stepping it, unlike Shutter_1_Counter.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Counter_Get() As Long
        Get

            Return m_shutter_1_counter

        End Get
    End Property

    Public ReadOnly Property Shutter_2_Counter_Get() As Long
        Get

            Return m_shutter_2_counter

        End Get
    End Property

    ''' <summary>
    ''' These setters keep the maximum away from 0 so the degree calculation never divides by zero.
    ''' Negative values are stored as given.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue

        End Get
        Set(ByVal value As Long)
            ' For example, assigning 0 stores 1.
            If (value = 0) Then value = 1


            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue

        End Get
        Set(ByVal value As Long)
            If (value = 0) Then value = 1

            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the travel count linearly into degrees. For example, a 90 degree opening with count
    ''' 25 out of 100 gives 22.5. The zero check covers a maximum loaded as 0 from settings, which
    ''' the setter's guard does not see.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            If (m_shutter_1_Counter_MaxValue = 0) Then
                Return 0
            Else
                ' Multiplying by 1.0 forces floating-point division, so counts below the maximum
                ' do not truncate to 0.
                Return (m_shutter_1_MaxOpening_Degree * ((1.0 * m_shutter_1_counter) / (1.0 * m_shutter_1_Counter_MaxValue)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same linear scaling as shutter 1, with the shutter 2 angle, count and maximum.
    ''' </summary>
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If (m_shutter_2_Counter_MaxValue = 0) Then
                Return 0
            Else
                Return m_shutter_2_MaxOpening_Degree * ((1.0 * m_shutter_2_counter) / (1.0 * m_shutter_2_Counter_MaxValue))
            End If
        End Get
    End Property

#End Region


End Class
