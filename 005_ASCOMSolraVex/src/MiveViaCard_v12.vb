' Drives one MiveVia USB dome-control card through the DCMlib class and exposes its relays and
' sensors as CheckState properties for dome rotation, two shutters, power switches and auxiliary
' flags. CardOpen, through CardInit, finds and opens the first device and loads the role and name
' tables from My.MySettings. CardState_Current must then be polled: it reads all digital lines
' into one bit word and copies them into the mInp and mOut caches, which most getters read. Output
' setters write to the card only when the cached value differs, so a stale cache can suppress a
' write. Card calls report through the shared myDome.CardError.ErrorNum, which CardExists,
' CardCriticalErrors and DomeState inspect.
Option Explicit On
Imports System.Environment
Imports System.Collections.BitArray
Imports ASCOM.SolraVex.CardIo
Public Class MiveViaCard_v12
    ''' <summary>
    ''' Default sensor labels, with index 0 left empty so entries 1 to 13 can be addressed by input
    ''' role number; the array has 14 entries to match mInp.
    ''' </summary>
    Public DefInputName() As String = {"", "AzCounter", _
                                           "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", _
                                           "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", _
                                           "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    ''' <summary>
    ''' Default relay labels with 19 entries, index 0 empty and entries 15 to 18 empty, so every
    ''' output role from 1 to 18 has a slot matching mOut.
    ''' </summary>
    Public DefOutputName() As String = {"", "Rotate CCW", "Rotate CW", "Shutter Open", "Shutter Close", _
                                            "Telescope", "CCD", "Light", "FAN", _
                                            "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", _
                                            "", "", "", ""}
    ''' <summary>
    ''' Card model identifier, exposed publicly for callers that handle several card types.
    ''' </summary>
    Public CardType As TCardTypes = TCardTypes.stMiveViaUSBCard_v12

    ''' <summary>
    ''' Cached input states indexed by input role 1 to 13; slot 0 is never written by the loops in
    ''' CardInit or CardState_Current.
    ''' </summary>
    Private mInp(13) As CheckState
    ''' <summary>
    ''' Cached output states indexed by output role 1 to 18, refreshed from the card bit word by
    ''' CardState_Current.
    ''' </summary>
    Private mOut(18) As CheckState

    ''' <summary>
    ''' An array is a reference type, so this field points at the same array object as DefInputName;
    ''' writing InputName therefore also changes DefInputName for this instance, and the same holds
    ''' for the output names below.
    ''' </summary>
    Private mInputName() As String = DefInputName 'di default è quella standard dell'ente...
    Private mOutputName() As String = DefOutputName
    ''' <summary>
    ''' Maps each logical input role to the role whose physical line GetInput reads.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    ''' <summary>
    ''' Maps each logical output role to the physical channel number passed to the card by
    ''' CardSetDigitalChannel and CardClearDigitalChannel.
    ''' </summary>
    Private mOutRole(18) As CardIo.TOutRole
    ''' <summary>
    ''' Library object that performs every device call; each call receives CardHandler and writes
    ''' its result code into myDome.CardError.ErrorNum.
    ''' </summary>
    Private Card As New DCMlib_1_0.DCMClass_1_0

    ''' <summary>
    ''' Typed as Object, so comparisons such as CardHandler &gt; 0 are resolved at run time by late
    ''' binding.
    ''' </summary>
    Dim CardHandler As Object = 0 'Handler of the card (0 = NOT_VALID_HANDLE)
    ''' <summary>
    ''' Stays 0 until CardInit finds devices; CardOpen, CardExists, CardStateTxt and FTDIDeviceName
    ''' all branch on it.
    ''' </summary>
    Dim CardCounts As Object = 0 'Numbers of card found
    ''' <summary>
    ''' Filled by Card.FindDevices; entry 0 is the device that CardOpen opens, and its first eight
    ''' elements form the name shown by FTDIDeviceName.
    ''' </summary>
    Dim CardList As Object = Nothing

    ''' <summary>
    ''' Raw bit word from the last ReadAllDigital call; every InpN and OutN getter extracts one bit
    ''' from it.
    ''' </summary>
    Private CardState As ULong = 0
    Private CardStateCurrent As ULong = 0
    ''' <summary>
    ''' Starts at 1 and is set back to 1 by the auxiliary flag setters further down.
    ''' </summary>
    Private CardStateOld As ULong = 1

    Private CardActionCurrent As TAction 'Actions
    Private CardActionOld As TAction

    ''' <summary>
    ''' Cached result of the last DomeState read or FindHome call; DomeStateTxt reports this value
    ''' and does not recompute it.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = TDomeState.DomeStop
    Dim Dome_Command As CardIo.TDomeState = TDomeState.DomeStop
    Dim Dome_Command_Old As CardIo.TDomeState = TDomeState.DomeStop

    ''' <summary>
    ''' Shutter 1 command and previous command are only stored and returned here; the state itself
    ''' is derived from outputs and sensors in Shutter_1_State.
    ''' </summary>
    Dim m_Shutter_1_State As CardIo.TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command As CardIo.TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As CardIo.TShutterState = TShutterState.ShutterStop

    ''' <summary>
    ''' Shutter 2 state is cached by Shutter_2_State so that Shutter_2_StateTxt can report it
    ''' without recomputing.
    ''' </summary>
    Dim m_Shutter_2_State As CardIo.TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command As CardIo.TShutterState = TShutterState.ShutterStop
    Dim m_Shutter_2_Command_Old As CardIo.TShutterState = TShutterState.ShutterStop

    Dim mOnOfAllState As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Counts Shutter_2_State reads while a shutter 2 output is driven; it is reset by the shutter
    ''' 2 open and close setters.
    ''' </summary>
    Dim m_Shutter_Move_Counter_2 = 0

    ''' <summary>
    ''' Auxiliary flags held only in memory; their setters do not write to the card.
    ''' </summary>
    Dim m_REL1_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL2_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL3_OnOff As CheckState = CheckState.Unchecked
    Dim m_REL4_OnOff As CheckState = CheckState.Unchecked
    Dim m_Shift As CheckState = CheckState.Unchecked
    Dim Global_TelescopeSync As CheckState = CheckState.Unchecked
    Dim m_WindSync As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Raw, possibly negative azimuth count from the last CardReadCounter call, before wrap-around
    ''' correction.
    ''' </summary>
    Dim m_CounterAz As Long = 0
    ''' <summary>
    ''' Plain flag exposed through Shutter_Power_OnlyAtHomePosition; nothing in this class acts on
    ''' it.
    ''' </summary>
    Dim m_Shutter_Power_OnlyAtHomePosition As Boolean
    ''' <summary>
    ''' Mirrors the last position-save mode sent to the card through SavePosition.
    ''' </summary>
    Dim mSavePosition As Boolean = True
    ''' <summary>
    ''' Power state held only in memory, exposed through PowerOnOff.
    ''' </summary>
    Dim m_PowerState As CheckState = CheckState.Checked
    Dim m_CardRotateCounter As Long = 0 'Used only if not supportd by card with firwmare version less then 1.3
    Dim m_AutoClose_Events As Long
    Dim m_PowerFailure = CheckState.Unchecked
    Dim s_WeatherProtect As CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Shutter position counters start from the stored default; without an encoder they advance by
    ''' one on each Shutter_x_Counter read while the shutter moves.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.MySettings.Default.Def_Shutter_1_Counter
    Dim m_shutter_2_counter As Long = My.MySettings.Default.Def_Shutter_2_Counter

    ''' <summary>
    ''' Largest counter value seen for each shutter; it grows when the counter exceeds it and is
    ''' written back to settings.
    ''' </summary>
    Dim m_shutter_1_Counter_MaxValue As Long = My.MySettings.Default.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_Counter_MaxValue As Long = My.MySettings.Default.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' Opening angle reached at the maximum counter value, used for the linear conversion in
    ''' Shutter_x_Degrees_Position.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.MySettings.Default.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.MySettings.Default.Def_Shutter_2_MaxOpening_Degree

    ''' <summary>
    ''' Loads labels for output roles 1 to 14 from settings; roles 15 to 18 keep the empty entries
    ''' of DefOutputName.
    ''' </summary>
    Private Sub GetOutputNamesFromDefSettings()
        Me.OutputName(TOutRole.RotateCCW) = My.MySettings.Default.Def_Relays_Name_01
        Me.OutputName(TOutRole.RotateCW) = My.MySettings.Default.Def_Relays_Name_02
        Me.OutputName(TOutRole.Shutter_1_Open) = My.MySettings.Default.Def_Relays_Name_03
        Me.OutputName(TOutRole.Shutter_1_Close) = My.MySettings.Default.Def_Relays_Name_04
        Me.OutputName(TOutRole.TelescopeOnOff) = My.MySettings.Default.Def_Relays_Name_05
        Me.OutputName(TOutRole.CCDOnOff) = My.MySettings.Default.Def_Relays_Name_06
        Me.OutputName(TOutRole.LightOnOff) = My.MySettings.Default.Def_Relays_Name_07
        Me.OutputName(TOutRole.FanOnOff) = My.MySettings.Default.Def_Relays_Name_08
        Me.OutputName(TOutRole.Rel1) = My.MySettings.Default.Def_Relays_Name_09
        Me.OutputName(TOutRole.Rel2) = My.MySettings.Default.Def_Relays_Name_10
        Me.OutputName(TOutRole.Rel3) = My.MySettings.Default.Def_Relays_Name_11
        Me.OutputName(TOutRole.Rel4) = My.MySettings.Default.Def_Relays_Name_12
        Me.OutputName(TOutRole.Shutter_2_Open) = My.MySettings.Default.Def_Relays_Name_13
        Me.OutputName(TOutRole.Shutter_2_Close) = My.MySettings.Default.Def_Relays_Name_14
    End Sub

    ''' <summary>
    ''' Only seven of the thirteen input labels are loaded here; the others keep their DefInputName
    ''' text.
    ''' </summary>
    Private Sub GetInputNamesFromDefSettings()
        Me.InputName(CardIo.TInpRole.AzCounter) = My.MySettings.Default.Def_Sensor_Name_01
        Me.InputName(CardIo.TInpRole.RotateCCW) = My.MySettings.Default.Def_Sensor_Name_02
        Me.InputName(CardIo.TInpRole.AtHome) = My.MySettings.Default.Def_Sensor_Name_03
        Me.InputName(CardIo.TInpRole.Shutter_1_Open) = My.MySettings.Default.Def_Sensor_Name_04
        Me.InputName(CardIo.TInpRole.Shutter_1_Close) = My.MySettings.Default.Def_Sensor_Name_05
        Me.InputName(CardIo.TInpRole.Shutter_2_Open) = My.MySettings.Default.Def_Sensor_Name_06
        Me.InputName(CardIo.TInpRole.Shutter_2_Close) = My.MySettings.Default.Def_Sensor_Name_07
    End Sub

    ''' <summary>
    ''' Assigns physical channel numbers for output roles 1 to 14 from settings; this routine does
    ''' not set roles 15 to 18.
    ''' </summary>
    Private Sub GetOutRoleFromDefSettings()

        Me.OutRole(CardIo.TOutRole.RotateCCW) = My.MySettings.Default.Def_Relays_Role_Number_01_Rotation_CCW
        Me.OutRole(CardIo.TOutRole.RotateCW) = My.MySettings.Default.Def_Relays_Role_Number_02_Rotation_CW
        Me.OutRole(CardIo.TOutRole.Shutter_1_Open) = My.MySettings.Default.Def_Relays_Role_Number_03_Shutter_1_Open
        Me.OutRole(CardIo.TOutRole.Shutter_1_Close) = My.MySettings.Default.Def_Relays_Role_Number_04_Shutter_1_Close
        Me.OutRole(CardIo.TOutRole.TelescopeOnOff) = My.MySettings.Default.Def_Relays_Role_Number_05_Scope_On_Off
        Me.OutRole(CardIo.TOutRole.CCDOnOff) = My.MySettings.Default.Def_Relays_Role_Number_06_CCD_On_Off
        Me.OutRole(CardIo.TOutRole.LightOnOff) = My.MySettings.Default.Def_Relays_Role_Number_07_Light_On_Off
        Me.OutRole(CardIo.TOutRole.FanOnOff) = My.MySettings.Default.Def_Relays_Role_Number_08_Fan_On_Off
        Me.OutRole(CardIo.TOutRole.Rel1) = My.MySettings.Default.Def_Relays_Role_Number_09_REL1
        Me.OutRole(CardIo.TOutRole.Rel2) = My.MySettings.Default.Def_Relays_Role_Number_10_REL2
        Me.OutRole(CardIo.TOutRole.Rel3) = My.MySettings.Default.Def_Relays_Role_Number_11_REL3
        Me.OutRole(CardIo.TOutRole.Rel4) = My.MySettings.Default.Def_Relays_Role_Number_12_REL4
        Me.OutRole(CardIo.TOutRole.Shutter_2_Open) = My.MySettings.Default.Def_Relays_Role_Number_13_Shutter2_Open
        Me.OutRole(CardIo.TOutRole.Shutter_2_Close) = My.MySettings.Default.Def_Relays_Role_Number_14_Shutter2_Close
    End Sub

    ''' <summary>
    ''' Assigns the physical line for all 13 input roles, casting each stored number to TInpRole;
    ''' GetInput then switches on these values.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        Me.InpRole(CardIo.TInpRole.AzCounter) = CType(My.MySettings.Default.Def_Sensor_Role_Number_01_Az_Counter, TInpRole)
        Me.InpRole(CardIo.TInpRole.RotateCCW) = CType(My.MySettings.Default.Def_Sensor_Role_Number_02_Rotate_CCW, TInpRole)
        Me.InpRole(CardIo.TInpRole.AtHome) = CType(My.MySettings.Default.Def_Sensor_Role_Number_03_Home, TInpRole)
        Me.InpRole(CardIo.TInpRole.Shutter_1_Open) = CType(My.MySettings.Default.Def_Sensor_Role_Number_04_Shutter_1_Open, TInpRole)
        Me.InpRole(CardIo.TInpRole.Shutter_1_Close) = CType(My.MySettings.Default.Def_Sensor_Role_Number_05_Shutter_1_Close, TInpRole)
        Me.InpRole(CardIo.TInpRole.Shutter_2_Open) = CType(My.MySettings.Default.Def_Sensor_Role_Number_06_Shutter_2_Open, TInpRole)
        Me.InpRole(CardIo.TInpRole.Shutter_2_Close) = CType(My.MySettings.Default.Def_Sensor_Role_Number_07_Shutter_2_Close, TInpRole)
        Me.InpRole(CardIo.TInpRole.ScopeAthome) = CType(My.MySettings.Default.Def_Sensor_Role_Number_08_Scope_At_Home, TInpRole)
        Me.InpRole(CardIo.TInpRole.RainSensor) = CType(My.MySettings.Default.Def_Sensor_Role_Number_09_Rain_Sensor, TInpRole)
        Me.InpRole(CardIo.TInpRole.CloudSensor) = CType(My.MySettings.Default.Def_Sensor_Role_Number_10_Cloud_Sensor, TInpRole)
        Me.InpRole(CardIo.TInpRole.ObservatorySafe) = CType(My.MySettings.Default.Def_Sensor_Role_Number_11_Observatory_Safe, TInpRole)
        Me.InpRole(CardIo.TInpRole.PowerFailure) = CType(My.MySettings.Default.Def_Sensor_Role_Number_12_Power_Failure, TInpRole)
        Me.InpRole(CardIo.TInpRole.FreeInput) = CType(My.MySettings.Default.Def_Sensor_Role_Number_13_Free_Input, TInpRole)

    End Sub

    ''' <summary>
    ''' Clears both caches, reloads roles and names, and searches for devices only when none have
    ''' been counted yet; it returns the device count as Object.
    ''' </summary>
    Private Function CardInit() As Object
        Dim i As Integer

        ' Resetting the caches on every call means a second CardInit wipes states read earlier by
        ' CardState_Current.
        For i = 1 To 13 : Me.Inp(CType(i, CardIo.TInpRole)) = CheckState.Unchecked : Next i
        For i = 1 To 18 : Me.Out(CType(i, CardIo.TOutRole)) = CheckState.Unchecked : Next i

        ' Roles must be loaded before any read, because GetInput looks up InpRole before it picks
        ' a physical line.
        Me.GetInputRoleFromDefSettings() 'Assign roles to Inputs read by default values...
        Me.GetOutRoleFromDefSettings()
        Me.GetOutputNamesFromDefSettings()
        Me.GetInputNamesFromDefSettings()

        ' If devices were already counted the search is skipped, so CardInit returns the earlier
        ' count without touching the card again.
        If CardCounts = 0 Then
            ' Any run-time error raised by FindDevices jumps to CardInitError, so a failing driver
            ' call still returns the current count, normally 0, instead of throwing.
            On Error GoTo CardInitError
            ' FindDevices fills CardList and may set the shared error number; a return of 0 means
            ' no device is available.
            CardCounts = Card.FindDevices(CardList, myDome.CardError.ErrorNum)
            If CardCounts = 0 Then GoTo CardInitError
        End If
        Return CardCounts
' Switching the handler to CardInitExit keeps a second error raised in this block from re-entering
' the same label.
CardInitError:
        On Error GoTo CardInitExit
        Return CardCounts '/* No card found ?! Quit... */
CardInitExit:
        Return CardCounts
    End Function

    'Settings
    Private ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
        Get
            ' Resolves the role through the InpRole table first, so a logical input can be routed
            ' to another physical line; an unmatched role falls out of the Select and returns the
            ' default CheckState, Unchecked.
            Select Case InpRole(i)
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

    'Setting
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            ' Unlike GetInput, outputs are selected by the role value itself without the OutRole
            ' table; that table is used only when writing channels.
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
    ''' Translates a logical output role into the channel number stored for it in the OutRole table.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Return OutRole(i)
    End Function

    ''' <summary>
    ''' Each InpN reads one fixed bit of CardState; for example a CardState of 12288 has bits 12 and
    ''' 13 set, so Inp1 and Inp3 return Checked.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            'Card board therads the inregdient with black neutral as 1
            Return (getBit(CardState, 12)) ''   AzCounter
        End Get
    End Property
    ''' <summary>
    ''' This physical input is not read from the card and always reports Unchecked.
    ''' </summary>
    Private ReadOnly Property Inp2() As CheckState
        Get
            Return CheckState.Unchecked 'ok 
        End Get
    End Property
    Private ReadOnly Property Inp3() As CheckState
        Get
            Return (getBit(CardState, 13)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp4() As CheckState
        Get
            Return (getBit(CardState, 14)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp5() As CheckState
        Get
            Return (getBit(CardState, 15)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp6() As CheckState
        Get
            Return (getBit(CardState, 26)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp7() As CheckState
        Get
            Return (getBit(CardState, 27)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp8() As CheckState
        Get
            Return (getBit(CardState, 17)) 'ok
        End Get
    End Property
    Private ReadOnly Property Inp9() As CheckState 'ok Rain sensor
        Get
            Return (getBit(CardState, 32))
        End Get
    End Property
    Private ReadOnly Property Inp10() As CheckState 'ok Cloud sensor
        Get
            Return (getBit(CardState, 19))
        End Get
    End Property
    Private ReadOnly Property Inp11() As CheckState
        Get
            Return (getBit(CardState, 18)) '  Observatory safe
        End Get
    End Property
    Private ReadOnly Property Inp12() As CheckState 'ok Power failure
        Get
            Return CheckState.Unchecked 'ALWAYS UNCHECK BECAUSE DO NOT EXISTS.
        End Get
    End Property
    ''' <summary>
    ''' Bit 16 of the card word; any role mapped to FreeInput in InpRole reads this line.
    ''' </summary>
    Private ReadOnly Property Inp13() As CheckState
        Get
            Return CType(getBit(CardState, 16), CheckState)
        End Get
    End Property

    ''' <summary>
    ''' Each OutN extracts one fixed bit of CardState as the state of a relay output; the colour
    ''' labels name the wiring of each line.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState    'AUXOUT 2 BROWN
        Get
            Return (getBit(CardState, 18))
        End Get
    End Property
    Private ReadOnly Property Out2() As CheckState  ' AUXOUT 1 RED  AC 120
        Get
            Return (getBit(CardState, 16))
        End Get
    End Property
    Private ReadOnly Property Out3() As CheckState   'AUXOUT 4 YELLOW
        Get
            Return (getBit(CardState, 19))
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState   'AUXOUT 3 ORANGE
        Get
            Return (getBit(CardState, 17))
        End Get
    End Property
    Private ReadOnly Property Out5() As CheckState   'AUXOUT REL1 GREEN
        Get
            Return (getBit(CardState, 20))
        End Get
    End Property
    Private ReadOnly Property Out6() As CheckState   'AUXOUT 6 BLUE
        Get
            Return (getBit(CardState, 21))
        End Get
    End Property
    Private ReadOnly Property Out7() As CheckState   'AUXOUT 7 VIOLET
        Get
            Return (getBit(CardState, 22))
        End Get
    End Property
    Private ReadOnly Property Out8() As CheckState   'AUXOUT 8 GREY
        Get
            Return (getBit(CardState, 23))
        End Get
    End Property
    ''' <summary>
    ''' Outputs 9 to 14 are not taken from the card word and always report Unchecked, so the
    ''' matching mOut entries are cleared on every CardState_Current poll.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Private ReadOnly Property Out10() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Private ReadOnly Property Out11() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Private ReadOnly Property Out12() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Private ReadOnly Property Out13() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    Private ReadOnly Property Out14() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property
    ''' <summary>
    ''' Outputs 15 to 18 use bits 28 to 31 of the card word.
    ''' </summary>
    Private ReadOnly Property Out15() As CheckState
        Get
            Return (getBit(CardState, 28))
        End Get
    End Property
    Private ReadOnly Property Out16() As CheckState
        Get
            Return (getBit(CardState, 29))
        End Get
    End Property
    Private ReadOnly Property Out17() As CheckState
        Get
            Return (getBit(CardState, 30))
        End Get
    End Property
    Private ReadOnly Property Out18() As CheckState
        Get
            Return (getBit(CardState, 31))
        End Get
    End Property

    ''' <summary>
    ''' Builds an eight-character name from the first eight elements of the first device entry,
    ''' converting each code with Chr.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                Dim S As String = ""
                For I As Integer = 0 To 7
                    ' String concatenation in the loop assumes CardList(0) holds at least eight
                    ' elements; fewer would raise an index error.
                    S = S & Chr(CardList(0)(I))
                Next
                Return S
            Else
                Return "No FTDI Found"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The role value is used directly as the array index, so values outside 0 to 13 raise an
    ''' exception, and negative values already fail in CByte.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get ''TCheckBox
            Return mInp(CByte(i))
        End Get
        Set(ByVal Value As CheckState)
            mInp(CByte(i)) = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed by role value 0 to 18; both the CardState_Current poll and the shutter 2 setters
    ''' write these entries.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get ''TCheckBox
            Return mOut(CInt(i))
        End Get
        Set(ByVal Value As CheckState)
            mOut(CInt(i)) = Value
        End Set
    End Property
    ''' <summary>
    ''' Writing a name here also changes DefInputName, because mInputName points at that array.
    ''' </summary>
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            Return mInputName(CByte(i))
        End Get
        Set(ByVal value As String)
            mInputName(CByte(i)) = value
        End Set
    End Property

    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            Return mOutputName(CInt(i))
        End Get
        Set(ByVal value As String)
            mOutputName(CInt(i)) = value
        End Set
    End Property

    ''' <summary>
    ''' Configured physical line for each input role, filled from settings by
    ''' GetInputRoleFromDefSettings.
    ''' </summary>
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            Return mInpRole(CByte(i))
        End Get
        Set(ByVal value As CardIo.TInpRole)
            mInpRole(CByte(i)) = value
        End Set
    End Property

    ''' <summary>
    ''' Configured physical channel for each output role, filled from settings by
    ''' GetOutRoleFromDefSettings.
    ''' </summary>
    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            Return mOutRole(CInt(i))
        End Get
        Set(ByVal value As CardIo.TOutRole)
            mOutRole(CInt(i)) = value
        End Set
    End Property
    Public ReadOnly Property CardName()
        Get
            Return "MiveViaUSBCard v1.2"
        End Get
    End Property

    ''' <summary>
    ''' Public entry point that reloads all role and name tables from settings without searching for
    ''' or reopening the card.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub

    ''' <summary>
    ''' Backed directly by the settings store, so a write here changes the stored value used by
    ''' CardReadCounter for wrap-around.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInt32
        Get
            Return My.MySettings.Default.Def_DomeAzCounterFor360
        End Get
        Set(ByVal value As UInt32)
            My.MySettings.Default.Def_DomeAzCounterFor360 = value
        End Set
    End Property
    ''' <summary>
    ''' Clears the shared error, discovers devices when needed, opens the first one and pushes
    ''' counter limits and debounce time to it; the return value is the device count.
    ''' </summary>
    Public Function CardOpen() As Object
        ' Clearing the error first lets CardExists return True again after an earlier failure,
        ' provided the open succeeds.
        myDome.CardError.ErrorNum = 0
        ' On a first call CardInit also resets the caches and loads roles and names from settings.
        If CardCounts = 0 Then CardInit()

        If CardCounts > 0 Then 'A card found and CardInit return true
            ' Only device 0 is opened; the handle returned here is used by every later card call.
            Me.CardHandler = Card.OpenDevices(Me.CardList(0), myDome.CardError.ErrorNum) 'Start treating with Card[0], [1] = Slave1, [2] = Slave2
            If myDome.CardError.ErrorNum = 0 Then
                'Card read 13 bit...(from 0..8191)
                Card.SetCounterMax(CardHandler, My.MySettings.Default.Def_DomeAzCounter_Max, myDome.CardError.ErrorNum)
                ' Each of the following calls writes the same shared error number, so after this
                ' block it holds the result of the last call.
                Card.SetCounterMin(CardHandler, My.MySettings.Default.Def_DomeAzCounter_Min, myDome.CardError.ErrorNum)
                ' The counter debounce time from settings is sent as a UInt16;
                ' CardSetDebounceTime_Counter shows the accepted range.
                CardSetDebounceTime_Counter(My.MySettings.Default.Def_DebounceTime_Counter)
                ' Writes the setting's own value back through the property, converting it to
                ' UInt32.
                DomeAzCounterFor360 = CUInt(My.MySettings.Default.Def_DomeAzCounterFor360)
            End If
        Else : Me.CardHandler = 0
        End If

        ' Error 100 marks that no device was found; CardCriticalErrors counts it as critical.
        If CardCounts = 0 Then myDome.CardError.ErrorNum = 100

        Return CardCounts
    End Function

    ''' <summary>
    ''' Closes the device only when a handle greater than 0 was obtained from CardOpen.
    ''' </summary>
    Public Sub CardClose()
        If Me.CardHandler > 0 Then Card.CloseDevice(CType(Me.CardHandler, Integer), myDome.CardError.ErrorNum) 'Card close
    End Sub

    Public ReadOnly Property CardStateTxt() As String
        Get
            If CardCounts = 0 Then
                Return "MiveViaUSB Card ver. 1.2 not found"
            Else : Return "MiveViaUSB Card ver. 1.2 connected"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the shared error number is 1, 2, 3 or 100; any other value, including 0,
    ''' gives False.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean 'ON OFF Counter only
        Dim r As Boolean = False
        If (myDome.CardError.ErrorNum = 1 Or _
            myDome.CardError.ErrorNum = 2 Or _
            myDome.CardError.ErrorNum = 3 Or _
            myDome.CardError.ErrorNum = 100) Then r = True
        Return r
    End Function

    ''' <summary>
    ''' True only when a device was counted and the shared error number is 0 or below; any positive
    ''' error from any card call turns it False until CardOpen clears the error again.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean 'Card is connected and readable
        Get ' True = Card present and don't give errors in communication
            Dim r As Boolean

            If CardCounts > 0 Then 'Set it true or false according to same error...
                r = True
                If myDome.CardError.ErrorNum > 0 Then r = False
            Else : r = False
            End If
            Return r
        End Get
    End Property

    ''' <summary>
    ''' Byte-indexed wrapper that casts the index to TInpRole and forwards it to InputName.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            Return InputName(CType(i, CardIo.TInpRole))
        End Get
        Set(ByVal value As String)
            InputName(CType(i, CardIo.TInpRole)) = value
        End Set
    End Property

    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            Return OutputName(CType(i, CardIo.TOutRole))
        End Get
        Set(ByVal value As String)
            OutputName(CType(i, CardIo.TOutRole)) = value
        End Set
    End Property

    ''' <summary>
    ''' Converts the value to its eight bytes, so bits 0 to 63 can be addressed; for example, value
    ''' 32768 with BitNumber 15 gives Checked, and with BitNumber 14 gives Unchecked.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim r As CheckState
        ' BitArray stores the bytes from the least significant bit of each byte onward, and
        ' BitConverter returns the bytes in machine order.
        Dim oBitArray As New BitArray(System.BitConverter.GetBytes(value))
        If (oBitArray.Length >= BitNumber) Then
            If oBitArray.Item(BitNumber) = True Then
                r = CheckState.Checked
            Else
                r = CheckState.Unchecked
            End If
        End If
        Return r
    End Function

    ''' <summary>
    ''' Plain stored value that starts at 1; the auxiliary flag setters reset it to 1.
    ''' </summary>
    Public Property CardState_Old() As ULong
        Get ' StateOld = 1
            Return CardStateOld
        End Get
        Set(ByVal value As ULong)
            CardStateOld = value
        End Set
    End Property
    ''' <summary>
    ''' Polls the card and refreshes both caches, so it should be read before getters or setters
    ''' that depend on mInp or mOut.
    ''' </summary>
    Public ReadOnly Property CardState_Current() As ULong
        Get
            Dim i As Integer

            ' Clearing the word first means that without a card CardStateCurrent becomes 0, while
            ' mInp and mOut keep their previous contents because the loops below are skipped.
            CardState = 0 'Reset the actual card state...

            ' When CardExists is False the card is not read at all, so after any positive error
            ' this poll stops reading until the error is cleared.
            If Me.CardExists Then
                ' ReadAllDigital returns the packed line states that every InpN and OutN getter
                ' decodes.
                CardState = Card.ReadAllDigital(CardHandler, myDome.CardError.ErrorNum)
                'Actions
                For i = 1 To 18
                    ' Outputs are refreshed first; they do not depend on the role tables, because
                    ' GetOutput switches on the role itself.
                    Me.Out(CType(i, CardIo.TOutRole)) = Me.GetOutput(CType(i, CardIo.TOutRole))
                Next i

                ' Each input role is refreshed through GetInput, which applies the InpRole mapping
                ' before reading a bit.
                For i = 1 To 13
                    Me.Inp(CType(CByte(i), CardIo.TInpRole)) = Me.GetInput(CType(CByte(i), CardIo.TInpRole))
                Next i

            End If

            Me.CardStateCurrent = CardState 'Set State Current

            ' This call runs even without a card; it refreshes the cached rotation count that
            ' CardRotateCounter_Get returns, and its result is not used here.
            Dim Value As Long = Me.CardRotateCounter_Read

            Return CardState
        End Get
    End Property


    ''' <summary>
    ''' The stored command is consulted by DomeState only for DomeRotateTo; other values are just
    ''' kept for callers.
    ''' </summary>
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Me.Dome_Command
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Me.Dome_Command_Old
        End Get
        Set(ByVal value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Later tests override earlier ones: RotateTo, then CCW, then CW, then Stop, with error 112
    ''' last. For example, both rotate outputs off give DomeStop even while the command is RotateTo;
    ''' both on match none of the three output tests and leave RotateTo or Unknown.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            ' Recomputing from Unknown each time means the FindHome value is replaced on the next
            ' read.
            Dome_State = TDomeState.DomeUnknown
            If Me.DomeCommand = TDomeState.DomeRotateTo Then Dome_State = TDomeState.DomeRotateTo
            If Me.DomeRotateCCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCCW
            If Me.DomeRotateCW = CheckState.Checked Then Dome_State = TDomeState.DomeRotateCW
            ' DomeStop reports Checked only when both rotate outputs are off in the cache.
            If Me.DomeStop = CheckState.Checked Then Dome_State = TDomeState.DomeStop
            ' Error number 112 takes precedence over every output-based state.
            If myDome.CardError.ErrorNum = 112 Then Dome_State = TDomeState.DomeOnStanBy
            Return Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Reports the state cached by the last DomeState read or FindHome call; a value outside the
    ''' listed cases returns the empty string set on entry.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            ' Assigning the property name gives the empty result that the getter returns when no
            ' case matches.
            DomeStateTxt = ""
            Select Case Dome_State
                Case TDomeState.DomeStop : Return "Stop"
                Case TDomeState.DomeRotateCW : Return "Rotate CW"
                Case TDomeState.DomeRotateCCW : Return "Rotate CCW"
                Case TDomeState.DomeRotateTo : Return "Rotate To"
                Case TDomeState.DomeOnStanBy : Return "StandBy"
                Case TDomeState.DomeFindHome : Return "FindHome"
                Case TDomeState.DomeUnknown : Return "Card Error"
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Only marks the cached state for DomeStateTxt; no card command is sent, and the next
    ''' DomeState read overwrites it.
    ''' </summary>
    Public Sub FindHome()
        Dome_State = TDomeState.DomeFindHome
    End Sub


    ''' <summary>
    ''' Checked only while the CCW output is on and the CW output is off in the cache, so both on
    ''' reads as not rotating.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        Get
            DomeRotateCCW = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.RotateCCW) And _
                CheckState.Unchecked = Me.Out(CardIo.TOutRole.RotateCW) Then DomeRotateCCW = CheckState.Checked
            Return DomeRotateCCW
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.RotateCW, value)
        End Set
    End Property


    ''' <summary>
    ''' Checked only while CW is on and CCW is off in the cached outputs.
    ''' </summary>
    Public Property DomeRotateCW() As CheckState
        Get
            DomeRotateCW = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.RotateCW) And _
                CheckState.Unchecked = Me.Out(CardIo.TOutRole.RotateCCW) Then DomeRotateCW = CheckState.Checked
            Return DomeRotateCW
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.RotateCCW, value)
        End Set
    End Property

    ''' <summary>
    ''' The getter is Checked when neither rotate output is on; the setter stops both directions
    ''' whatever value is passed.
    ''' </summary>
    Public Property DomeStop() As CheckState
        Get
            DomeStop = CheckState.Unchecked
            If CheckState.Unchecked = Me.Out(CardIo.TOutRole.RotateCCW) And _
                CheckState.Unchecked = Me.Out(CardIo.TOutRole.RotateCW) Then DomeStop = CheckState.Checked
            Return DomeStop
        End Get
        Set(ByVal value As CheckState)
            ' Both channels are cleared directly on the card, without the cache comparison used by
            ' setStateOutDigitalChannel.
            Me.CardClearDigitalChannel(CardIo.TOutRole.RotateCCW)
            Me.CardClearDigitalChannel(CardIo.TOutRole.RotateCW)
        End Set
    End Property

    ''' <summary>
    ''' Asks the card to turn by a number of counter steps in the given direction; directions other
    ''' than CCW and CW send nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long) 'Conta quanto girare

        ' Clamping keeps the later UInt16 conversions from overflowing; for example 70000 becomes
        ' 65535 and -5 becomes 0.
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0

        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' The card performs the motion itself; this method only passes the direction and the step
        ' count.
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCCW
                Card.CCWRotation(Me.CardHandler, CType(DeltaAzCounter, UInt16), myDome.CardError.ErrorNum)
            Case CardIo.TDomeState.DomeRotateCW
                Card.CWRotation(Me.CardHandler, CType(DeltaAzCounter, UInt16), myDome.CardError.ErrorNum)
        End Select

    End Sub

    ''' <summary>
    ''' Stored command for shutter 1; Shutter_1_State does not consult it.
    ''' </summary>
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_1_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command = value
        End Set
    End Property

    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_1_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Later tests override earlier ones: Stop, open sensor, closed sensor, closing output, opening
    ''' output. For example, an open output with the open sensor active reads ShutterIsOpening, and
    ''' both outputs on with no sensor active stay ShutterUnknown.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            Dim s As TShutterState = TShutterState.ShutterUnknown
            ' Shutter_1_Stop is Checked when both shutter 1 outputs are off in the cache.
            If Me.Shutter_1_Stop <> CheckState.Unchecked Then s = TShutterState.ShutterStop
            If Me.Inp(CardIo.TInpRole.Shutter_1_Open) <> CheckState.Unchecked Then s = TShutterState.ShutterIsOpen
            If Me.Inp(CardIo.TInpRole.Shutter_1_Close) <> CheckState.Unchecked Then s = TShutterState.ShutterIsClose
            If Me.Shutter_1_Close <> CheckState.Unchecked Then s = TShutterState.ShutterIsClosing
            ' The drive outputs are tested last, so motion wins over any limit sensor reading.
            If Me.Shutter_1_Open <> CheckState.Unchecked Then s = TShutterState.ShutterIsOpening
            Shutter_1_State = s
            Return (s)
        End Get
    End Property

    ''' <summary>
    ''' Each read recomputes Shutter_1_State, so it reflects the caches from the last poll.
    ''' </summary>
    Public ReadOnly Property Shutter_1_StateTxt() As String
        Get
            Shutter_1_StateTxt = "Shutter Error"
            Select Case Me.Shutter_1_State
                Case CardIo.TShutterState.ShutterIsOpen : Return "Open"
                Case CardIo.TShutterState.ShutterIsClose : Return "Close"
                Case CardIo.TShutterState.ShutterStop : Return "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing : Return "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening : Return "Opening Now"
                Case CardIo.TShutterState.ShutterUnknown : Return "Shutter Error"
            End Select
            Return Shutter_1_StateTxt
        End Get
    End Property

    ''' <summary>
    ''' Checked only while the open output is on and the close output is off in the cache.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.Shutter_1_Open) And _
                 CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_1_Close) Then Shutter_1_Open = CheckState.Checked
            Return Shutter_1_Open
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.Shutter_1_Close, value)
        End Set
    End Property


    ''' <summary>
    ''' Checked only while the close output is on and the open output is off in the cache.
    ''' </summary>
    Public Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_1_Open) And _
                   CheckState.Checked = Me.Out(CardIo.TOutRole.Shutter_1_Close) Then Shutter_1_Close = CheckState.Checked
            Return Shutter_1_Close
        End Get

        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    ''' <summary>
    ''' The setter clears both shutter 1 channels on the card whatever value is passed.
    ''' </summary>
    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_1_Open) And _
                 CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_1_Close) Then Shutter_1_Stop = CheckState.Checked
            Return Shutter_1_Stop
        End Get

        Set(ByVal value As CheckState)
            ' Channels are cleared directly on the card; the cache is updated only on the next
            ' CardState_Current poll.
            Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_1_Open)
            Me.CardClearDigitalChannel(CardIo.TOutRole.Shutter_1_Close)
        End Set
    End Property


    ''' <summary>
    ''' Stored command for shutter 2, kept for callers only.
    ''' </summary>
    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_2_Command
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command = value
        End Set
    End Property

    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return Me.m_Shutter_2_Command_Old
        End Get
        Set(ByVal value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same priority as shutter 1, then runs a timeout. While an output is driven, each
    ''' read increments the move counter and clears both shutter 2 sensor entries; on the 1001st
    ''' read the matching sensor entry is set and both outputs are cleared in the cache.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            Dim s As TShutterState = TShutterState.ShutterUnknown
            If Me.Shutter_2_Stop <> CheckState.Unchecked Then s = TShutterState.ShutterStop
            If Me.Inp(CardIo.TInpRole.Shutter_2_Open) <> CheckState.Unchecked Then s = TShutterState.ShutterIsOpen
            If Me.Inp(CardIo.TInpRole.Shutter_2_Close) <> CheckState.Unchecked Then s = TShutterState.ShutterIsClose
            If Me.Shutter_2_Close <> CheckState.Unchecked Then s = TShutterState.ShutterIsClosing
            If Me.Shutter_2_Open <> CheckState.Unchecked Then s = TShutterState.ShutterIsOpening
            ' The state s was fixed above, so the read that ends the timeout still returns Opening
            ' or Closing, and the following read returns ShutterIsOpen or ShutterIsClose.
            If Me.Shutter_2_Open = CheckState.Checked Or Me.Shutter_2_Close = CheckState.Checked Then
                ' Every caller that reads Shutter_2_State advances this counter, including the
                ' four reads made inside each Shutter_2_Counter read.
                m_Shutter_Move_Counter_2 += 1
                Me.Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Unchecked
                Me.Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Unchecked
                ' For example, after Shutter_2_Open is set the counter reaches 1001 on the 1001st
                ' read, which marks the open sensor and clears the outputs.
                If m_Shutter_Move_Counter_2 > 1000 Then
                    If Me.Shutter_2_Close = CheckState.Checked Then Me.Inp(CardIo.TInpRole.Shutter_2_Close) = CheckState.Checked
                    If Me.Shutter_2_Open = CheckState.Checked Then Me.Inp(CardIo.TInpRole.Shutter_2_Open) = CheckState.Checked
                    ' This setter only clears the two shutter 2 entries in mOut; no card command
                    ' is sent.
                    Me.Shutter_2_Stop = CheckState.Checked
                End If
            End If

            ' Caching the result lets Shutter_2_StateTxt report it without advancing the timeout
            ' counter again.
            Me.m_Shutter_2_State = s
            Shutter_2_State = s

            Return (s)
        End Get
    End Property

    ''' <summary>
    ''' Reports the state from the last Shutter_2_State read; unmatched values fall through to
    ''' "Shutter Error".
    ''' </summary>
    Public ReadOnly Property Shutter_2_StateTxt() As String
        Get
            Select Case Me.m_Shutter_2_State
                Case TShutterState.ShutterUnknown : Return "Shutter Error"
                Case TShutterState.ShutterStop : Return "Stopped"
                Case TShutterState.ShutterIsOpening : Return "Opening Now"
                Case TShutterState.ShutterIsClosing : Return "Closing Now"
                Case TShutterState.ShutterIsOpen : Return "Open"
                Case TShutterState.ShutterIsClose : Return "Close"
            End Select
            Return "Shutter Error"
        End Get
    End Property

    ''' <summary>
    ''' The setter works only on the caches: it sets the open output, clears the close output,
    ''' restarts the timeout counter and mirrors the value into the open sensor entry.
    ''' </summary>
    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.Shutter_2_Open) And _
                 CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_2_Close) Then Shutter_2_Open = CheckState.Checked
            Return Shutter_2_Open
        End Get
        Set(ByVal value As CheckState)
            ' CardState_Current rewrites this entry from the card on each poll while the card is
            ' present.
            Me.Out(CardIo.TOutRole.Shutter_2_Open) = value
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            ' Setting the sensor entry together with the output lets Shutter_2_State report motion
            ' until the timeout counter expires.
            Me.Inp(CardIo.TInpRole.Shutter_2_Open) = value
        End Set
    End Property

    ''' <summary>
    ''' Mirror of Shutter_2_Open for closing: it updates the cache, restarts the timeout counter and
    ''' mirrors the value into the close sensor entry.
    ''' </summary>
    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.Shutter_2_Close) And _
                   CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_2_Open) Then Shutter_2_Close = CheckState.Checked
            Return Shutter_2_Close
        End Get
        Set(ByVal value As CheckState)
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = value
            Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
            m_Shutter_Move_Counter_2 = 0
            Me.Inp(CardIo.TInpRole.Shutter_2_Close) = value
        End Set
    End Property

    ''' <summary>
    ''' The getter is Checked when both shutter 2 outputs are off; the setter clears both entries
    ''' whatever value is passed.
    ''' </summary>
    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_2_Open) And _
                 CheckState.Unchecked = Me.Out(CardIo.TOutRole.Shutter_2_Close) Then Shutter_2_Stop = CheckState.Checked
            Return Shutter_2_Stop
        End Get

        Set(ByVal value As CheckState)
            ' Only the mOut cache is changed here; no card channel is cleared.
            Me.Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked
            Me.Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked
        End Set
    End Property

    ''' <summary>
    ''' Reads the cached output, so it reflects the last CardState_Current poll rather than a live
    ''' card read.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.TelescopeOnOff) Then TelescopeOnOff = CheckState.Checked
            Return TelescopeOnOff
        End Get
        Set(ByVal value As CheckState)
            ' The write is skipped when the cache already holds the requested state; the same
            ' applies to the CCD, light and fan setters below.
            setStateOutDigitalChannel(TOutRole.TelescopeOnOff, value)
        End Set
    End Property

    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.CCDOnOff) Then CCDOnOff = CheckState.Checked
            Return CCDOnOff
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.LightOnOff) Then LightOnOff = CheckState.Checked
            Return LightOnOff
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.LightOnOff, value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If CheckState.Checked = Me.Out(CardIo.TOutRole.FanOnOff) Then FanOnOff = CheckState.Checked
            Return FanOnOff
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(TOutRole.FanOnOff, value)
        End Set
    End Property

    ''' <summary>
    ''' The relay flags are held in memory only; setting one resets CardState_Old to 1 and sends
    ''' nothing to the card.
    ''' </summary>
    Public Property REL1_OnOff() As CheckState
        Get
            Return m_REL1_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL1_OnOff = value
            ' 1 is the same value CardStateOld starts with.
            Me.CardStateOld = 1
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            Return m_REL2_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL2_OnOff = value
            Me.CardStateOld = 1
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            Return m_REL3_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL3_OnOff = value
            Me.CardStateOld = 1
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            Return m_REL4_OnOff
        End Get
        Set(ByVal value As CheckState)
            m_REL4_OnOff = value
            Me.CardStateOld = 1
        End Set
    End Property
    ''' <summary>
    ''' Shift, ScopeSync and WindSync follow the same pattern as the relay flags: store in memory
    ''' and reset CardState_Old to 1.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Return m_Shift
        End Get
        Set(ByVal value As CheckState)
            m_Shift = value
            Me.CardStateOld = 1
        End Set
    End Property

    ''' <summary>
    ''' Backed by Global_TelescopeSync; no card call is made.
    ''' </summary>
    Public Property ScopeSync() As CheckState
        Get
            Return Global_TelescopeSync
        End Get
        Set(ByVal value As CheckState)
            Global_TelescopeSync = value
            Me.CardStateOld = 1
        End Set

    End Property

    ''' <summary>
    ''' Backed by m_WindSync; no card call is made.
    ''' </summary>
    Public Property WindSync() As CheckState
        Get
            Return m_WindSync
        End Get
        Set(ByVal value As CheckState)
            m_WindSync = value
            Me.CardStateOld = 1
        End Set
    End Property
    ''' <summary>
    ''' CType to UInt16 raises an overflow exception for values outside 0 to 65535, before the card
    ''' is called.
    ''' </summary>
    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)
        'DebounceTime value in mS from 1 to 100
        'Setting value == to 3 means 1 mS time delay do not change
        'Input changement take 3 mS at least
        Card.SetCounterDebounceTime(CardHandler, CType(DebounceTime, UInt16), myDome.CardError.ErrorNum)
    End Sub

    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)
        'DebounceTime value in mS from 1 to 100
        'Setting value == to 3 means 1 mS time delay do not change
        'Input changement take 3 mS at least
    End Sub

    ''' <summary>
    ''' Sends one card command that clears the digital outputs; the caches change only on the next
    ''' poll.
    ''' </summary>
    Public Sub CardClearAllDigital()
        'Pone tutte le uscite a 0 senza relay 1
        Card.ClearAllDigital(CardHandler, myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' The role is translated through the OutRole table; for example, if OutRole(RotateCW) holds 2
    ''' the card sets channel 2, and a channel number above 255 fails in CByte.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.SetDigitalChannel(CardHandler, CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Same role translation as CardSetDigitalChannel, used by the stop setters and by
    ''' setStateOutDigitalChannel.
    ''' </summary>
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card.ClearDigitalChannel(CardHandler, CByte(OutRoleToOutput(Channel)), myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Switches a channel only when the cached output differs from the requested state, so without
    ''' a fresh poll a needed write can be skipped or a repeated one sent.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)

        ' Indeterminate matches neither case below, so it sends nothing.
        If (Me.Out(Channel) <> state) Then
            Select Case state 'NON SAPPIAMO QUALE E' TRUE... MA IL PRIMO DEVE ESSERE FASULLO!!
                Case CheckState.Unchecked : Me.CardClearDigitalChannel(Channel)
                Case CheckState.Checked : Me.CardSetDigitalChannel(Channel)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Resets the card's azimuth counter through the open handle.
    ''' </summary>
    Public Sub CardResetCounter(ByVal CounterNr As Integer)
        Card.ResetCounter(CardHandler, myDome.CardError.ErrorNum)
    End Sub
    ''' <summary>
    ''' Raw value stored by the last CardReadCounter call, which can be negative.
    ''' </summary>
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property

    ''' <summary>
    ''' Reads the card counter and wraps a negative value once by adding the counts per revolution
    ''' from settings.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        Dim RValue As Integer
        ' The raw value is cached before the wrap, so CounterAz keeps the signed reading.
        RValue = (Card.ReadCounter(CardHandler, myDome.CardError.ErrorNum))
        m_CounterAz = RValue
        ' For example, with 1000 counts per revolution a reading of -25 returns 975; a reading of
        ' -1200 returns -200 because only one revolution is added.
        If RValue < 0 Then RValue = My.MySettings.Default.Def_DomeAzCounterFor360 + RValue
        Return RValue
    End Function

    ''' <summary>
    ''' Kept in memory only; no card call is made.
    ''' </summary>
    Public Property OnOffAllState() As CheckState
        Get
            Return Me.mOnOfAllState
        End Get
        Set(ByVal value As Windows.Forms.CheckState)
            Me.mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Each read queries the card, so SavePosition and CardRotateCounter make a card call every
    ''' time they compare firmware versions.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return CType(Card.ReadVersionFirmware(CardHandler, myDome.CardError.ErrorNum), String)
        End Get
    End Property

    Public ReadOnly Property CardVersionDll() As String
        Get
            Return CType(Card.ReadVersionDll(), String)
        End Get
    End Property

    ''' <summary>
    ''' Issues a reset of the USB device through the open handle.
    ''' </summary>
    Public Sub RestartUSBPort()
        Card.FtReset(Me.CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' Untyped property backed by a Boolean field, so assigned values are converted to Boolean.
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
    ''' The setter acts only when the firmware reports a version greater than
    ''' myDome.mNewFirmvareVersion; otherwise neither the card nor mSavePosition changes.
    ''' </summary>
    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(ByVal value As Boolean)
            ' CardVersionFirmware is a String, so this comparison follows Visual Basic rules for
            ' the operand types involved.
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                If value = True Then
                    Card.EPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = True
                Else
                    Card.DPOSSAVE(CardHandler, myDome.CardError.ErrorNum)
                    mSavePosition = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Newer firmware keeps the rotation count on the card; older firmware falls back to the value
    ''' stored in settings.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter() As Long
        Get
            'Card.SaveValuesInEeprom() no more used... real time update with die every rotation
            If CardVersionFirmware > myDome.mNewFirmvareVersion Then
                Return (Card.ReadCounterExt(CardHandler, myDome.CardError.ErrorNum))
            Else
                Return My.MySettings.Default.Def_Dome_Counter_Rotate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors CardRotateCounter: the card's extended counter is reset on newer firmware, otherwise
    ''' the stored settings value is set to 0.
    ''' </summary>
    Public Sub ResetCardRotateCounter()
        If CardVersionFirmware > myDome.mNewFirmvareVersion Then
            Card.ResetCounterExt(CardHandler, myDome.CardError.ErrorNum)
        Else
            My.MySettings.Default.Def_Dome_Counter_Rotate = 0
        End If
    End Sub
    ''' <summary>
    ''' Text form of the shared error number that every card call writes.
    ''' </summary>
    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return CType(myDome.CardError.ErrorNum, String)
        End Get
    End Property
    Public ReadOnly Property ErrorInfo()
        Get
            Return myDome.CardError.ErrorNum
        End Get
    End Property

    ''' <summary>
    ''' Power state held in memory only; nothing is sent to the card.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            Return Me.m_PowerState
        End Get
        Set(ByVal value As CheckState)
            m_PowerState = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the extended counter from the card on every access and caches it for
    ''' CardRotateCounter_Get.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            m_CardRotateCounter = Card.ReadCounterExt(CardHandler, myDome.CardError.ErrorNum)
            Return m_CardRotateCounter
        End Get
    End Property
    ''' <summary>
    ''' Returns the value cached by the last CardRotateCounter_Read, without a card call.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property
    ''' <summary>
    ''' Resets the card's extended counter unconditionally, without the firmware check made by
    ''' ResetCardRotateCounter.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        Card.ResetCounterExt(CardHandler, myDome.CardError.ErrorNum)
    End Sub

    ''' <summary>
    ''' A seven-bit mask of auto-close triggers, from rain (bit 0, value 1) to low dome battery (bit
    ''' 6, value 64). The getter turns settings flags on for set bits but never turns them off.
    ''' </summary>
    Public Property Shutter_AutoClose_Events() As Integer
        Get
            Dim CloseEvents As Long = Me.m_AutoClose_Events
            ' For example, a mask of 5 sets bits 0 and 2, turning on the rain and power-loss
            ' settings.
            If getBit(CloseEvents, 0) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_Rain_Sensor = True
            If getBit(CloseEvents, 1) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_Cloud_Sensor = True
            If getBit(CloseEvents, 2) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_NoPower_Sensor = True
            If getBit(CloseEvents, 3) = CheckState.Checked Then My.MySettings.Default.Def_Use_Low_Shutter_Battery_Treshold = True
            If getBit(CloseEvents, 4) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_PCLink_Sensor = True
            If getBit(CloseEvents, 5) = CheckState.Checked Then My.MySettings.Default.Def_Use_Card_FreeInput_Sensor = True
            If getBit(CloseEvents, 6) = CheckState.Checked Then My.MySettings.Default.Def_Use_Low_Dome_Battery_Treshold = True
            ' Returns the stored mask unchanged after the settings have been updated.
            Return CInt(CloseEvents)
        End Get
        Set(ByVal value As Integer)

            ' The mask is rebuilt from the seven settings flags; for example, rain plus shutter
            ' battery gives 1 + 8 = 9.
            Dim CloseEvents As Integer = 0
            If My.MySettings.Default.Def_Use_Card_Rain_Sensor Then CloseEvents += 1
            If My.MySettings.Default.Def_Use_Card_Cloud_Sensor Then CloseEvents += 2
            If My.MySettings.Default.Def_Use_Card_NoPower_Sensor Then CloseEvents += 4
            If My.MySettings.Default.Def_Use_Low_Shutter_Battery_Treshold Then CloseEvents += 8
            If My.MySettings.Default.Def_Use_Card_PCLink_Sensor Then CloseEvents += 16
            If My.MySettings.Default.Def_Use_Card_FreeInput_Sensor Then CloseEvents += 32
            If My.MySettings.Default.Def_Use_Low_Dome_Battery_Treshold Then CloseEvents += 64
            m_AutoClose_Events = CloseEvents
        End Set
    End Property

    ''' <summary>
    ''' Fixed readings: link strength is always 100 and the temperature, humidity, pressure and
    ''' power values below are always 0.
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
    ''' <summary>
    ''' Returns the stored power-failure field.
    ''' </summary>
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Return m_PowerFailure
        End Get
    End Property

    ''' <summary>
    ''' Fixed sensor results: observatory safe is always Checked, and rain, cloud, scope-at-home and
    ''' free input are always Unchecked.
    ''' </summary>
    Public ReadOnly Property Input_ObservatorySafe() As CheckState
        Get
            Return CheckState.Checked
        End Get
    End Property

    Public ReadOnly Property Input_RainSensor() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property Input_CloudSensor() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property Input_ScopeAtHomeSensor() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    Public ReadOnly Property Input_FreeInputSensor() As CheckState
        Get
            Return CheckState.Unchecked
        End Get
    End Property

    ''' <summary>
    ''' Weather protection flag held in memory only.
    ''' </summary>
    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = s_WeatherProtect
        End Get
        Set(ByVal value As CheckState)
            s_WeatherProtect = value
        End Set
    End Property

    ''' <summary>
    ''' Each read acts as one position tick. Without an encoder it moves the counter by one while
    ''' opening or closing, raises and saves the maximum when it is exceeded, then snaps to 0 at the
    ''' closed sensor or to the maximum at the open sensor.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
        Get
            ' With an encoder the counter is changed only by the setter or by the limit snaps
            ' below.
            If (My.MySettings.Default.Def_Shutter_1_Have_Encoder = False) Then
                If (Me.Shutter_1_State = TShutterState.ShutterIsOpening) Then m_shutter_1_counter += 1
                If (Me.Shutter_1_State = TShutterState.ShutterIsClosing) Then m_shutter_1_counter -= 1
            End If

            ' Growing the maximum during travel calibrates the full opening; the new maximum is
            ' written back to settings.
            If (m_shutter_1_counter > m_shutter_1_Counter_MaxValue) Then
                m_shutter_1_Counter_MaxValue = m_shutter_1_counter
                My.MySettings.Default.Def_Shutter_1_Counter_MaxValue = m_shutter_1_Counter_MaxValue
            End If
            ' Limit states override the counted value; for example, a closed sensor reads 0
            ' whatever was counted during the run.
            If (Me.Shutter_1_State = TShutterState.ShutterIsClose) Then m_shutter_1_counter = 0
            If (Me.Shutter_1_State = TShutterState.ShutterIsOpen) Then m_shutter_1_counter = m_shutter_1_Counter_MaxValue

            Return (m_shutter_1_counter)
        End Get
        Set(ByVal value As Long)
            m_shutter_1_counter = value
        End Set
    End Property

    ''' <summary>
    ''' Same counting scheme as shutter 1, but each of the four Shutter_2_State reads here also
    ''' advances the shutter 2 timeout counter.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
        Get
            ' Without an encoder the count depends on how often this property is read while the
            ' shutter moves.
            If (My.MySettings.Default.Def_Shutter_2_Have_Encoder = False) Then
                If (Me.Shutter_2_State = TShutterState.ShutterIsOpening) Then m_shutter_2_counter += 1
                If (Me.Shutter_2_State = TShutterState.ShutterIsClosing) Then m_shutter_2_counter -= 1
            End If

            If (m_shutter_2_counter > m_shutter_2_Counter_MaxValue) Then
                m_shutter_2_Counter_MaxValue = m_shutter_2_counter
                My.MySettings.Default.Def_Shutter_2_Counter_MaxValue = m_shutter_2_Counter_MaxValue
            End If
            ' Reading the state again here can itself end the shutter 2 timeout, changing the
            ' state seen by the next test.
            If (Me.Shutter_2_State = TShutterState.ShutterIsClose) Then m_shutter_2_counter = 0
            If (Me.Shutter_2_State = TShutterState.ShutterIsOpen) Then m_shutter_2_counter = m_shutter_2_Counter_MaxValue

            Return (m_shutter_2_counter)
        End Get
        Set(ByVal value As Long)
            m_shutter_2_counter = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the cached counter without counting a tick or applying the limit snaps.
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
    ''' A value of 0 is stored as 1, so a maximum set through this property never causes a division
    ''' by zero in Shutter_1_Degrees_Position.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return (m_shutter_1_Counter_MaxValue)
        End Get
        Set(ByVal value As Long)
            ' The field can still be 0 when loaded from settings, which the degrees properties
            ' check separately.
            If (value = 0) Then value = 1
            m_shutter_1_Counter_MaxValue = value
        End Set
    End Property

    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return (m_shutter_2_Counter_MaxValue)
        End Get
        Set(ByVal value As Long)
            If (value = 0) Then value = 1
            m_shutter_2_Counter_MaxValue = value
        End Set
    End Property

    ''' <summary>
    ''' Linear scaling: for example, a maximum opening of 90 degrees, a counter of 50 and a maximum
    ''' of 200 give 90 * 50 / 200 = 22.5.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get
            ' Guards the division when the maximum loaded from settings is 0.
            If (m_shutter_1_Counter_MaxValue = 0) Then Return (0)
            'RETURN IN DEGREE
            Return (m_shutter_1_MaxOpening_Degree * (CDbl(m_shutter_1_counter) / CDbl(m_shutter_1_Counter_MaxValue)))
        End Get
    End Property

    ''' <summary>
    ''' Same linear scaling as shutter 1, using the shutter 2 counter, maximum and opening angle.
    ''' </summary>
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get
            If (m_shutter_2_Counter_MaxValue = 0) Then Return (0)
            'RETURN IN DEGREE
            Return (m_shutter_2_MaxOpening_Degree * (CDbl(m_shutter_2_counter) / CDbl(m_shutter_2_Counter_MaxValue)))
        End Get
    End Property

    ''' <summary>
    ''' The integer 1 is converted to the string "1" on return.
    ''' </summary>
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return (1)
        End Get
    End Property

    Public Sub Thermostats_Set_Settings_In_Card()

    End Sub

    Public Sub SafeCommunication_Start()

    End Sub


    Public Sub SafeCommunication_Stop()

    End Sub

End Class
