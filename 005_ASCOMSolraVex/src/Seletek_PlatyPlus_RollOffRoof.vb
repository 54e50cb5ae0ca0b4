' Drives a roll-off roof observatory through a Seletek_PlatyPlus card object. It exposes the dome
' rotation, two shutters, auxiliary relays, sensors, counters and thermostat name tables through
' one property set. Every hardware read and write goes through the card's indexed property
' Card(seletec_port, n). CardOpen links the card, calling CardInit when nothing is linked yet.
' After that, each read of CardState_Current refreshes the mInp and mOut caches, which all the
' dome, shutter, relay and sensor getters read. Writes go through setStateOutDigitalChannel, which
' checks that cache and maps a role to a card index through OutRole, while link health is shared
' with the rest of the program through myDome.CardError.ErrorNum.
Option Strict Off
Option Explicit On

Public Class Seletek_PlatyPlus_RollOffRoof

#Region "   Relays Number For Thermostate   "
    ''' <summary>
    ''' Relay numbers used by the thermostat conversions. Thermostate_RelayName_To_RelayNumber
    ''' returns these same values as plain bytes, so a name converted to a number and back gives the
    ''' same name: "rel3" becomes 4, which is r_3, which gives "REL3". r_cw and r_ccw have no name
    ''' in either direction, so they come back as "NONE".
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
#End Region

#Region "   Constant and Variables   "
    Public CardType As CardIo.TCardTypes = CardIo.TCardTypes.stSeletek_PlatyPlus_RollOffRoof
    ''' <summary>
    ''' Default input names indexed like mInp. Slot 0 is an empty placeholder and slots 1 to 13
    ''' match the input loops in CardInit and CardState_Current, which makes 14 entries for the 14
    ''' slots of mInp(13).
    ''' </summary>
    Public DefInputName() As String = New String() {"", _
        "AzCounter", "RotateCCW", "AtHome", "Shutter 1 Open", "Shutter 1 Close", "PowerFailure", "Observatory Safe", "Cloud Sensor", "Rain Sensor", "Scope At Home", "Free Input", "Shutter 2 Open", "Shutter 2 Close"}
    ''' <summary>
    ''' Nineteen entries to match the 19 slots of mOut(18): slot 0 is empty and slots 1 to 18 name
    ''' one output each.
    ''' </summary>
    Public DefOutputName() As String = New String() {"", "Rotate CCW", "Rotate CW", _
            "Shutter Open", "Shutter Close", "Telescope", "CCD", "Light", "FAN", "Relase 1", "Relase 2", "Relase 3", "Relase 4", "Shutter 2 Open", "Shutter 2 Close", "Shift", "Scope Sync", "Wind Sync", "Weather Protect"}
    ''' <summary>
    ''' Port passed as the first index on every Card(...) read and write. It is declared without a
    ''' type, so it is an Object holding 0 unless a caller changes it.
    ''' </summary>
    Public seletec_port = 0

    ''' <summary>
    ''' Input cache used in slots 1 to 13. Only CardState_Current fills it, so Inp, the shutter
    ''' states and the Input_ properties all show the values from the last refresh.
    ''' </summary>
    Private mInp(13) As CheckState
    ''' <summary>
    ''' Output cache indexed by role, slots 1 to 18. Every dome, shutter and relay getter reads it,
    ''' and setStateOutDigitalChannel checks it to decide whether to write to the card.
    ''' </summary>
    Private mOut(18) As CheckState
    ''' <summary>
    ''' Arrays are reference types, so this field and DefInputName point to the same array, and a
    ''' name set through InputName also shows in DefInputName. Field initializers run in declaration
    ''' order, so DefInputName is already filled when this line runs.
    ''' </summary>
    Private mInputName() As String = DefInputName
    ''' <summary>
    ''' Shares the DefOutputName array in the same way, so GetOutputNamesFromDefSettings writes into
    ''' both.
    ''' </summary>
    Private mOutputName() As String = DefOutputName
    ''' <summary>
    ''' Role table per input slot, filled by GetInputRoleFromDefSettings. GetInput reads it to
    ''' decide which physical input answers for a slot.
    ''' </summary>
    Private mInpRole(13) As CardIo.TInpRole
    ''' <summary>
    ''' Role-to-channel table read by OutRoleToOutput. It gives the card index that
    ''' CardSetDigitalChannel and CardClearDigitalChannel write.
    ''' </summary>
    Private mOutRole(18) As CardIo.TOutRole
    Private Card As New Seletek_PlatyPlus
    ''' <summary>
    ''' Untyped, so an Object. It holds 0 when no card is linked and 1 after linking, and CardOpen,
    ''' CardClose, CardExists and the status texts all test it against 0.
    ''' </summary>
    Private CardCounts = 0
    Private CardList(63)() As Byte
    ''' <summary>
    ''' Running total built by CardState_Current and reset to 0 at the start of every read.
    ''' </summary>
    Private CardState As ULong = 0
    Private CardStateCurrent As ULong = 0
    Private CardStateOld As ULong = 0
    Private CardActionCurrent As CardIo.TAction
    Private CardActionOld As CardIo.TAction
    ''' <summary>
    ''' Last result of DomeState, kept so DomeStateTxt can describe it without reading the outputs
    ''' again.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    ''' <summary>
    ''' Last result of Shutter_1_State, which Shutter_1_StateTxt reads. m_Shutter_2_State plays the
    ''' same part for shutter 2.
    ''' </summary>
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    Private m_CounterAz As Long = 0
    Private mSavePosition As Boolean = True
    Private m_CardRotateCounter As Long = 0
    Private mpower As CheckState = CheckState.Checked
    ''' <summary>
    ''' Untyped, so an Object holding CheckState.Unchecked. Input_PowerFailure returns it.
    ''' </summary>
    Private m_PowerFailure = CheckState.Unchecked
    ''' <summary>
    ''' Starts from the saved setting. Reads of Shutter_1_Counter step it while shutter 1 moves and
    ''' no encoder is configured.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    ''' <summary>
    ''' Full-travel counts loaded from settings. The counter getters raise them when a count goes
    ''' past them and write the new value back into My.Settings.
    ''' </summary>
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    ''' <summary>
    ''' Opening angle at full travel, used to scale the counter into degrees.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree
#End Region

#Region "   Funzioni Card "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Clears both caches to Unchecked, then loads input roles, output roles, output names and
    ''' input names, so the role tables exist before any channel is read. The link step runs only
    ''' when CardCounts is 0 and sets it to 1. The error check then also gives 1 when ErrorNum is 0.
    ''' Returns the count to CardOpen.
    ''' </summary>
    Private Function CardInit()
        For j As Integer = 1 To 13
            Inp(j) = CheckState.Unchecked
        Next j

        For j As Integer = 1 To 18
            Out(j) = CheckState.Unchecked
        Next j
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
        ' Estabilish connection with the Card

        If CardCounts = 0 Then
            ' Link is set True here and False in CardClose. The check that follows reads the
            ' shared error number after this step.
            Card.Link = True
            CardCounts = 1
        End If
        If myDome.CardError.ErrorNum = 0 Then
            CardCounts = 1
        End If
        Return CardCounts
    End Function
    'Ritorna Numero schede collegate
    Public Function CardOpen()
        ' Connects to a card

        If CardCounts = 0 Then CardInit()
        ' With a card counted and no pending error, the default shutter, debounce and battery
        ' settings are pushed through their properties. A failed or skipped link ends with error
        ' 100. The return value is the card count, 0 or 1.
        If CardCounts > 0 Then
            If myDome.CardError.ErrorNum = 0 Then
                ' Division runs before the subtraction. For example, with 3600 counts per turn and
                ' home at 90°, each count is 0.1°, so 90 / 0.1 = 900 and the result is 3600 − 900
                ' = 2700. CUInt rounds the result to a whole count.
                Dim HomeSensorPosition As UInteger = CUInt(My.Settings.Def_DomeAzCounterFor360 - My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360))
                Shutters_Config = 0
                Shutters_Set_Auto_Close_Order()

                CardSetDebounceTime_Counter(My.Settings.Def_DebounceTime_Counter)
                CardSetDebounceTime_Sensors(My.Settings.Def_DebounceTime_Sensors)

                Dim i_newValue As Integer = 5 * My.Settings.Def_GoToPowerFail_Counter_Max
                Low_Battery_Treshold_Dome = My.Settings.Def_Low_Battery_Treshold_Dome
                Low_Battery_Treshold_Shutter = My.Settings.Def_Low_Battery_Treshold_Shutter
                Dim ShutterAutoCloseEvents = Shutter_AutoClose_Events
            End If
        Else : CardCounts = 0
        End If
        ' Error 100 is one of the codes CardCriticalErrors treats as critical, so CardExists
        ' reports False after a failed open.
        If CardCounts = 0 Then
            myDome.CardError.ErrorNum = 100
        End If
        Return CardCounts
    End Function

    ''' <summary>
    ''' Unlinks only when a card is counted and the pending error is not 20. With error 20, both the
    ''' link and CardCounts stay as they are. Both operands of And are evaluated, unlike AndAlso.
    ''' </summary>
    Public Sub CardClose()
        'Move controllers to a safe state and break communications.
        If CardCounts > 0 And myDome.CardError.ErrorNum <> 20 Then
            Card.Link = False
            CardCounts = 0
        End If
    End Sub

    Public ReadOnly Property CardName()
        Get
            Return "Seletek PlatyPlus"
        End Get
    End Property

    ''' <summary>
    ''' Returns the card name, with " not found" appended while CardCounts is 0.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        'Ottiene il Nome della scheda
        Get
            If CardCounts > 0 Then
                Return CardName
            Else
                Return CardName & " not found"
            End If
        End Get
    End Property

#End Region

#Region " Input / Output configurazione / stato "

    ''' <summary>
    ''' Reads and writes only the cached value, never the card, so a value here is as fresh as the
    ''' last CardState_Current read. The index is used directly as an array slot, so values outside
    ''' 0 to 13 throw IndexOutOfRangeException.
    ''' </summary>
    Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Inp = mInp(i)
        End Get
        Set(ByVal Value As CheckState)
            mInp(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Default property, so Me(i) inside this class lands here. The role stored for slot i, not i
    ''' itself, picks the physical input: if slot 4 holds the Shutter_1_Open role, the result is
    ''' Inp4, which is card index 3. A role with no case leaves the result at its default,
    ''' Unchecked.
    ''' </summary>
    Private Default ReadOnly Property GetInput(ByVal i As CardIo.TInpRole) As CheckState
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

    'Ritorna lo stato di un relè / luce
    Private ReadOnly Property GetOutput(ByVal i As CardIo.TOutRole) As CheckState
        Get
            ' Unlike GetInput, this picks the physical output straight from the role value with no
            ' OutRole lookup, so the role alone decides which channel is read.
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
    ''' Turns a role into the channel number stored for it in mOutRole. For example, Shift gives 29
    ''' after GetOutRoleFromDefSettings has run.
    ''' </summary>
    Private Function OutRoleToOutput(ByVal i As CardIo.TOutRole) As CardIo.TOutRole

        OutRoleToOutput = OutRole(i)

    End Function

#Region " Digital Inputs "

    ''' <summary>
    ''' Inputs 1 to 8 read card indices 0 to 7 on seletec_port, and CType turns each value into a
    ''' CheckState.
    ''' </summary>
    Private ReadOnly Property Inp1() As CheckState
        Get
            Inp1 = CType(Card(seletec_port, 0), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp2() As CheckState
        Get
            Inp2 = CType(Card(seletec_port, 1), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp3() As CheckState
        Get
            Inp3 = CType(Card(seletec_port, 2), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp4() As CheckState
        Get
            Inp4 = CType(Card(seletec_port, 3), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp5() As CheckState
        Get
            Inp5 = CType(Card(seletec_port, 4), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp6() As CheckState
        Get
            Inp6 = CType(Card(seletec_port, 5), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp7() As CheckState
        Get
            Inp7 = CType(Card(seletec_port, 6), CheckState)
        End Get
    End Property

    Private ReadOnly Property Inp8() As CheckState
        Get
            Inp8 = CType(Card(seletec_port, 7), CheckState)
        End Get
    End Property

    ''' <summary>
    ''' Inputs 9 to 13 have no card channel here and always report Indeterminate, which
    ''' CardState_Current adds into its total and the Input_ sensor properties pass on.
    ''' </summary>
    Private ReadOnly Property Inp9() As CheckState
        Get
            Inp9 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Inp10() As CheckState
        Get
            Inp10 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Inp11() As CheckState
        Get
            Inp11 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Inp12() As CheckState
        Get
            Inp12 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Inp13() As CheckState
        Get
            Inp13 = CheckState.Indeterminate
        End Get
    End Property

#End Region

#Region " Digital Outputs "

    ''' <summary>
    ''' Outputs 1 to 8 read the same card indices 0 to 7 as Inp1 to Inp8, through the same indexed
    ''' property.
    ''' </summary>
    Private ReadOnly Property Out1() As CheckState
        Get
            Out1 = CType(Card(seletec_port, 0), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out2() As CheckState
        Get
            Out2 = CType(Card(seletec_port, 1), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out3() As CheckState
        Get
            Out3 = CType(Card(seletec_port, 2), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out4() As CheckState
        Get
            Out4 = CType(Card(seletec_port, 3), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out5() As CheckState
        Get
            Out5 = CType(Card(seletec_port, 4), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out6() As CheckState
        Get
            Out6 = CType(Card(seletec_port, 5), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out7() As CheckState
        Get
            Out7 = CType(Card(seletec_port, 6), CheckState)
        End Get
    End Property

    Private ReadOnly Property Out8() As CheckState
        Get
            Out8 = CType(Card(seletec_port, 7), CheckState)
        End Get
    End Property

    ''' <summary>
    ''' Outputs 9 to 18 report Indeterminate. After a CardState_Current refresh, the getters built
    ''' on them never report Checked, and setStateOutDigitalChannel always finds them different from
    ''' a Checked or Unchecked request, so it writes on every set.
    ''' </summary>
    Private ReadOnly Property Out9() As CheckState
        Get
            Out9 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out10() As CheckState
        Get
            Out10 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out11() As CheckState
        Get
            Out11 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out12() As CheckState
        Get
            Out12 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out13() As CheckState
        Get
            Out13 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out14() As CheckState
        Get
            Out14 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out15() As CheckState
        Get
            Out15 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out16() As CheckState
        Get
            Out16 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out17() As CheckState
        Get
            Out17 = CheckState.Indeterminate
        End Get
    End Property

    Private ReadOnly Property Out18() As CheckState
        Get
            Out18 = CheckState.Indeterminate
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Cached output value indexed by role. Writing here changes only the cache, not the card, and
    ''' the next CardState_Current read overwrites it from the card.
    ''' </summary>
    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal Value As CheckState)
            mOut(i) = Value
        End Set
    End Property
    'Ritorna o modifica il nome identificativo di un ingresso
    Public Property InputName(ByVal i As CardIo.TInpRole) As String
        Get
            InputName = mInputName(i)
        End Get
        Set(ByVal Value As String)
            mInputName(i) = Value
        End Set
    End Property
    'Ritorna o modifica il nome identificativo di un'uscita
    Public Property OutputName(ByVal i As CardIo.TOutRole) As String
        Get
            OutputName = mOutputName(i)
        End Get
        Set(ByVal Value As String)
            mOutputName(i) = Value
        End Set
    End Property

    'Return assigned function
    Public Property InpRole(ByVal i As CardIo.TInpRole) As CardIo.TInpRole
        Get
            InpRole = mInpRole(i)
        End Get
        Set(ByVal Value As CardIo.TInpRole)
            mInpRole(i) = Value
        End Set
    End Property
    'Return assigned function
    Public Property OutRole(ByVal i As CardIo.TOutRole) As CardIo.TOutRole
        Get
            OutRole = mOutRole(i)
        End Get
        Set(ByVal Value As CardIo.TOutRole)
            mOutRole(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Performs the same role and name reload as CardInit, roles first, without touching the caches
    ''' or the link.
    ''' </summary>
    Public Sub SetInpOutRolesAndNamesFromDefSettings()
        GetInputRoleFromDefSettings()
        GetOutRoleFromDefSettings()
        GetOutputNamesFromDefSettings()
        GetInputNamesFromDefSettings()
    End Sub
    'Get current card status
    Public ReadOnly Property CardStateTxt() As String
        Get
            If CardCounts = 0 Then
                Return CardName & " not found"
            Else
                Return CardName & " connected"
            End If

        End Get
    End Property

    ''' <summary>
    ''' Only error numbers 1, 2, 3 and 100 count as critical, and 100 is what CardOpen sets when no
    ''' card is linked. Other codes, such as 20 tested in CardClose or 112 tested in DomeState,
    ''' leave this False.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Dim err As Boolean = False
        If myDome.CardError.ErrorNum = 1 Or myDome.CardError.ErrorNum = 2 Or myDome.CardError.ErrorNum = 3 Or myDome.CardError.ErrorNum = 100 Then
            err = True
        End If
        Return err

    End Function

    ''' <summary>
    ''' True only when a card is counted and no critical error is pending. CardState_Current skips
    ''' every card read while this is False.
    ''' </summary>
    Public ReadOnly Property CardExists() As Boolean
        Get
            CardExists = False
            If CardCounts > 0 Then
                CardExists = True
                If CardCriticalErrors() = True Then
                    CardExists = False
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' With Option Strict Off, the Byte index converts to the role type implicitly before being
    ''' forwarded to InputName, so the same array bounds apply.
    ''' </summary>
    Public Property GetInputName(ByVal i As Byte) As String
        Get
            GetInputName = InputName(i)
        End Get
        Set(ByVal Value As String)
            InputName(i) = Value
        End Set
    End Property
    Public Property GetOutputName(ByVal i As Byte) As String
        Get
            GetOutputName = OutputName(i)
        End Get
        Set(ByVal Value As String)
            OutputName(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Splits the 64-bit value into bits, bit 0 being the lowest bit of the first byte from
    ''' BitConverter. On a little-endian machine, value 5 gives Checked for bits 0 and 2 and
    ''' Unchecked for bit 1. When the length test fails, the function returns its default,
    ''' Unchecked.
    ''' </summary>
    Public Shared Function getBit(ByVal value As Long, ByVal BitNumber As Integer) As CheckState
        Dim b As New System.Collections.BitArray(BitConverter.GetBytes(value))
        If b.Length >= BitNumber Then
            If b(BitNumber) Then
                getBit = CheckState.Checked
            Else : getBit = CheckState.Unchecked
            End If
        End If
    End Function
#End Region

#Region " Dome Status (input / Outputs)"

    ''' <summary>
    ''' Plain storage for an earlier CardState_Current total; nothing in this class writes it.
    ''' </summary>
    Public Property CardState_Old As ULong
        Get
            Return CardStateOld
        End Get
        Set(ByVal Value As ULong)
            CardStateOld = Value
        End Set
    End Property

    ' Read CardState & Card Inputs
    Public ReadOnly Property CardState_Current() As ULong
        Get
            ' Reading this property is the only step that refreshes mOut and mInp from the card:
            ' all 18 outputs first, then all 13 inputs. Each value adds its number to the total
            ' (Unchecked 0, Checked 1, Indeterminate 2), so two Checked channels and one
            ' Indeterminate channel add 4. Different states can give the same total, for example
            ' one channel turning on while another turns off. Without a card the result is 0 and
            ' the caches keep their old values.
            CardState = 0
            If CardExists = True Then

                CardState = 0
                ' With an error pending, Pause_Soft(100) runs before reading. The total still
                ' starts from 0, so the loops below sum only the fresh readings.
                If myDome.CardError.ErrorNum <> 0 Then
                    Dome_TopLevel_Command.Pause_Soft(100)
                End If
                For i As Integer = 1 To 18
                    ' If the card returns a Boolean, True converts to -1 in Visual Basic, and
                    ' Math.Abs turns that into 1, which is Checked.
                    Out(i) = CType(Math.Abs(GetOutput(i)), CheckState)
                    CardState = CULng(CardState + Out(i))
                Next i
                For i As Integer = 1 To 13
                    ' Me(i) calls the default GetInput, so slot i is filled from whichever
                    ' physical input its role selects.
                    Inp(CByte(i)) = CType(Math.Abs(Me(CByte(i))), CheckState)
                    CardState = CULng(CardState + Inp(CByte(i)))
                Next i


            End If

            Return CardState
        End Get
    End Property
#Region "   N.A.  "
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command = Value
        End Set
    End Property

    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Later checks win. Both rotate outputs off gives DomeStop, even while DomeCommand is
    ''' DomeRotateTo. One output on alone gives that direction. Both on gives DomeRotateTo if that
    ''' is the command, otherwise DomeUnknown. Error 112 overrides all of these with DomeOnStanBy.
    ''' The result is also stored in Dome_State for DomeStateTxt.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState
        Get
            Dome_State = CardIo.TDomeState.DomeUnknown
            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then Dome_State = CardIo.TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop

            If myDome.CardError.ErrorNum = 112 Then Dome_State = CardIo.TDomeState.DomeOnStanBy
            Return Dome_State
        End Get
    End Property


    ''' <summary>
    ''' Describes Dome_State as DomeState last left it, so read DomeState first. DomeUnknown reads
    ''' as "Card Error", and a state with no case gives an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String
        Get
            Dim txt As String = ""
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    txt = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    txt = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    txt = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    txt = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    txt = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    txt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    txt = "Card Error"
            End Select
            Return txt
        End Get
    End Property

    Public Sub FindHome()

    End Sub

    'Get or set current Dome Status
    Public Property DomeRotateCCW() As CheckState
        Get
            ' Checked only when the cached CCW output is on and the CW output is off. Setting goes
            ' through setStateOutDigitalChannel to the card index OutRole holds for RotateCCW.
            DomeRotateCCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then DomeRotateCCW = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCCW, Value)
        End Set
    End Property
    ' Get or Set current Dome Status
    Public Property DomeRotateCW() As CheckState
        Get
            ' Mirror of DomeRotateCCW: CW on and CCW off in the cache.
            DomeRotateCW = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then DomeRotateCW = CheckState.Checked
        End Get

        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.RotateCW, Value)
        End Set

    End Property
    ' Get or Set current Dome Status
    Public Property DomeStop() As CheckState
        Get
            ' Checked when both cached rotate outputs are off.
            DomeStop = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then DomeStop = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            ' Any value, even Unchecked, switches off card indices 0 to 3 directly, bypassing both
            ' the role map and the cache comparison. GetOutput reads the rotate outputs and both
            ' shutter 1 outputs from these indices, so stopping the dome stops shutter 1 too. The
            ' cache shows the change only after the next refresh.
            Card(seletec_port, 0) = False
            Card(seletec_port, 1) = False
            Card(seletec_port, 2) = False
            Card(seletec_port, 3) = False
        End Set
    End Property

    ''' <summary>
    ''' Clamps the count to the 16-bit range so Convert.ToUInt16 cannot overflow: 70000 becomes
    ''' 65535 and −5 becomes 0.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        If DeltaAzCounter > &HFFFFL Then DeltaAzCounter = &HFFFFL
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

    End Sub
#End Region

#End Region


#Region " Shutter 1 Status (Input / Output)"
    Public Property Shutter_1_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command = Value
        End Set
    End Property
    Public Property Shutter_1_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_1_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_1_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Later checks win, which sets the priority from highest to lowest: open output active, close
    ''' output active, closed limit input, open limit input, both outputs off (Stop), and otherwise
    ''' ShutterUnknown. For example, open limit on with the close output on gives ShutterIsClosing.
    ''' The result is stored for Shutter_1_StateTxt.
    ''' </summary>
    Public ReadOnly Property Shutter_1_State() As CardIo.TShutterState
        Get
            m_Shutter_1_State = CardIo.TShutterState.ShutterUnknown
            If Shutter_1_Stop <> CheckState.Unchecked Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterStop
            End If
            If Inp(CardIo.TInpRole.Shutter_1_Open) <> CheckState.Unchecked Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Inp(CardIo.TInpRole.Shutter_1_Close) <> CheckState.Unchecked Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClose
            End If
            If Shutter_1_Close <> CheckState.Unchecked Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Shutter_1_Open <> CheckState.Unchecked Then
                m_Shutter_1_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return m_Shutter_1_State
        End Get
    End Property

    ''' <summary>
    ''' Reads m_Shutter_1_State as the last Shutter_1_State call left it. A state with no case keeps
    ''' "Shutter Error".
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
    ''' Checked only when the open output is on and the close output is off. With both on, neither
    ''' Open nor Close reads Checked and Stop does not either, so Shutter_1_State falls back on the
    ''' limit inputs.
    ''' </summary>
    Public Property Shutter_1_Open() As CheckState
        Get
            Shutter_1_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then Shutter_1_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, value)
        End Set
    End Property

    Public Property Shutter_1_Close() As CheckState
        Get
            Shutter_1_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then Shutter_1_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, value)
        End Set
    End Property

    Public Property Shutter_1_Stop() As CheckState
        Get
            Shutter_1_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then Shutter_1_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            ' Ignores value. It clears close and then open through the cache comparison, and then
            ' DomeStop forces card indices 0 to 3 off directly. Those are the indices GetOutput
            ' reads for shutter 1, so they go off even when the comparison skipped a write.
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            DomeStop = CheckState.Checked
        End Set
    End Property
#End Region

#Region " Shutter 2 Status (Input / Output)"
    Public Property Shutter_2_Command() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command = Value
        End Set
    End Property
    Public Property Shutter_2_CommandOld() As CardIo.TShutterState
        Get
            Return m_Shutter_2_Command_Old
        End Get
        Set(ByVal Value As CardIo.TShutterState)
            m_Shutter_2_Command_Old = Value
        End Set
    End Property

    ''' <summary>
    ''' Same priority order as Shutter_1_State. After a refresh, outputs 13 and 14 read
    ''' Indeterminate, so neither the output checks nor Stop can match, and only the limit inputs
    ''' can set a state.
    ''' </summary>
    Public ReadOnly Property Shutter_2_State() As CardIo.TShutterState
        Get
            m_Shutter_2_State = CardIo.TShutterState.ShutterUnknown
            If Shutter_2_Stop <> CheckState.Unchecked Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterStop
            End If

            If Inp(CardIo.TInpRole.Shutter_2_Open) <> CheckState.Unchecked Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpen
            End If
            If Inp(CardIo.TInpRole.Shutter_2_Close) <> CheckState.Unchecked Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClose
            End If
            If Shutter_2_Close <> CheckState.Unchecked Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsClosing
            End If
            If Shutter_2_Open <> CheckState.Unchecked Then
                m_Shutter_2_State = CardIo.TShutterState.ShutterIsOpening
            End If
            Return m_Shutter_2_State
        End Get
    End Property


    Public ReadOnly Property Shutter_2_StateTxt() As String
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
        End Get
    End Property


    Public Property Shutter_2_Open() As CheckState
        Get
            Shutter_2_Open = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then Shutter_2_Open = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Open, value)
        End Set
    End Property

    Public Property Shutter_2_Close() As CheckState
        Get
            Shutter_2_Close = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then Shutter_2_Close = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shutter_2_Close, value)
        End Set
    End Property

    Public Property Shutter_2_Stop() As CheckState
        Get
            Shutter_2_Stop = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then Shutter_2_Stop = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            ' Unlike Shutter_1_Stop, this clears both outputs through the role map with no cache
            ' comparison and leaves the dome outputs alone.
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Open)
            CardClearDigitalChannel(CardIo.TOutRole.Shutter_2_Close)
        End Set
    End Property

#End Region

#Region " Relay Control (input / Output)"

    ''' <summary>
    ''' The relay getters report Checked only for a cached Checked, so Indeterminate reads as
    ''' Unchecked. Setters use the card index OutRole maps the role to.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        Get
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then TelescopeOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property


    Public Property CCDOnOff() As CheckState
        Get
            CCDOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.CCDOnOff) = CheckState.Checked Then CCDOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff() As CheckState
        Get
            LightOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then LightOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property

    Public Property FanOnOff() As CheckState
        Get
            FanOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then FanOnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property

    Public Property REL1_OnOff() As CheckState
        Get
            REL1_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel1) = CheckState.Checked Then REL1_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel1, value)
        End Set
    End Property

    Public Property REL2_OnOff() As CheckState
        Get
            REL2_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel2) = CheckState.Checked Then REL2_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel2, value)
        End Set
    End Property

    Public Property REL3_OnOff() As CheckState
        Get
            REL3_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel3) = CheckState.Checked Then REL3_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel3, value)
        End Set
    End Property

    Public Property REL4_OnOff() As CheckState
        Get
            REL4_OnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.Rel4) = CheckState.Checked Then REL4_OnOff = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Rel4, value)
        End Set
    End Property


    ''' <summary>
    ''' Shift, ScopeSync, WindSync and WeatherProtect take the fixed channel numbers 29 to 32 from
    ''' GetOutRoleFromDefSettings, not from a setting.
    ''' </summary>
    Public Property Shift() As CheckState
        Get
            Shift = CheckState.Unchecked
            If Out(CardIo.TOutRole.Shift) = CheckState.Checked Then Shift = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.Shift, value)
        End Set
    End Property

    Public Property ScopeSync() As CheckState
        Get
            ScopeSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.ScopeSync) = CheckState.Checked Then ScopeSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.ScopeSync, value)
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get
            WindSync = CheckState.Unchecked
            If Out(CardIo.TOutRole.WindSync) = CheckState.Checked Then WindSync = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WindSync, value)
        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get
            WeatherProtect = CheckState.Unchecked
            If Out(CardIo.TOutRole.WeatherProtect) = CheckState.Checked Then WeatherProtect = CheckState.Checked
        End Get
        Set(ByVal value As CheckState)
            setStateOutDigitalChannel(CardIo.TOutRole.WeatherProtect, value)
        End Set
    End Property

#End Region

#Region " Utility Tool Function "

    Public Sub CardSetDebounceTime_Counter(ByVal DebounceTime As Integer)

    End Sub
    Public Sub CardSetDebounceTime_Sensors(ByVal DebounceTime As Integer)

    End Sub
    Public Sub CardClearAllDigital()

    End Sub
    ''' <summary>
    ''' Writes True to the card index OutRole holds for the role, not to the role's own number. The
    ''' cache is not updated here.
    ''' </summary>
    Public Sub CardSetDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card(seletec_port, CInt(OutRoleToOutput(Channel))) = True
    End Sub
    Public Sub CardClearDigitalChannel(ByVal Channel As CardIo.TOutRole)
        Card(seletec_port, CInt(OutRoleToOutput(Channel))) = False
    End Sub
    ''' <summary>
    ''' Writes only when the cached value differs from the request, so the cache must be current for
    ''' a write to go out. A requested Indeterminate matches no case and writes nothing.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal Channel As CardIo.TOutRole, ByVal state As CheckState)
        If Out(Channel) <> state Then
            Select Case state
                Case CheckState.Unchecked
                    CardClearDigitalChannel(Channel)
                Case CheckState.Checked
                    CardSetDigitalChannel(Channel)
            End Select
        End If
    End Sub
    Public Sub CardResetCounter(ByVal CounterNr As Integer)

    End Sub
    ''' <summary>
    ''' Last value stored by CardReadCounter.
    ''' </summary>
    Public ReadOnly Property CounterAz() As Long
        Get
            Return m_CounterAz
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when no error is pending. With an error pending, it returns the last stored
    ''' azimuth count after Pause_Soft(100). A negative count wraps by one full turn: with 3600
    ''' counts per 360°, −10 becomes 3590. The result is stored for CounterAz.
    ''' </summary>
    Public Function CardReadCounter(ByVal CounterNr As Integer, ByVal direction As CardIo.TDomeState) As Integer
        Dim x As Integer = 0
        If myDome.CardError.ErrorNum <> 0 Then
            x = CInt(m_CounterAz)
            Dome_TopLevel_Command.Pause_Soft(100)
        End If
        If x < 0 Then x = My.Settings.Def_DomeAzCounterFor360 + x
        m_CounterAz = x
        Return (x)
    End Function
    Public Property OnOffAllState() As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(ByVal Value As CheckState)
            mOnOfAllState = Value
        End Set
    End Property
    Public ReadOnly Property CardVersionFirmware() As String
        Get
            Return "0"
        End Get
    End Property
    Public ReadOnly Property CardVersionFirmwareRotary() As String
        Get
            Return "0"
        End Get
    End Property
    Public ReadOnly Property CardVersionDll() As String
        Get
            Return "0"
        End Get
    End Property

    Public Sub RestartUSBPort()

    End Sub
    Public Property Shutter_AutoClose_Events() As Integer
        Get

            Return 0
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Public Property SavePosition() As Boolean
        Get
            Return mSavePosition
        End Get
        Set(ByVal Value As Boolean)
            mSavePosition = Value
        End Set
    End Property

    Public ReadOnly Property CardRotateCounter_Read() As Long
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property CardRotateCounter_Get() As Long
        Get
            Return m_CardRotateCounter
        End Get
    End Property
    Public Sub CardRotateCounter_Reset()

    End Sub

    Public ReadOnly Property ErrorNumStr() As String
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property ErrorInfo() As Object
        Get
            Return (0)
        End Get
    End Property

    ''' <summary>
    ''' Plain storage that starts Checked; it does not touch the card.
    ''' </summary>
    Public Property PowerOnOff() As CheckState
        Get
            Return mpower
        End Get
        Set(ByVal Value As CheckState)
            mpower = Value
        End Set
    End Property

    Public Sub SafeCommunication_Start()

    End Sub
    Public Sub SafeCommunication_Stop()

    End Sub
#End Region

#Region " Multimeter "

    Public ReadOnly Property Multimeter_LinkStrength As Object
        Get
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Card reading plus the calibration offset from settings: a reading of 18.5 with an offset of
    ''' −1.5 gives 17.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_In As Object
        Get
            Return Card.TemperatureIn + My.Settings.Def_Temp_Offset_In
        End Get
    End Property
    ''' <summary>
    ''' Same offset scheme using the outside offset setting.
    ''' </summary>
    Public ReadOnly Property Multimeter_Temperature_Out As Object
        Get
            Return Card.TemperatureOut + My.Settings.Def_Temp_Offset_Out
        End Get
    End Property
    Public ReadOnly Property Multimeter_Temperature_HumiditySensor As Object
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Multimeter_Humidity As Object
        Get
            Return 100
        End Get
    End Property
    Public ReadOnly Property Multimeter_Preassure As Object
        Get
            Return 1000
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Main As Object
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Internal_Shutter As Object
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Main As Object
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Multimeter_PowerSource12V_Battery_Shutter As Object
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Input_PowerFailure() As CheckState
        Get
            Return m_PowerFailure
        End Get
    End Property
    ''' <summary>
    ''' The sensor properties return the cached slot for each role. After a refresh, any slot whose
    ''' InpRole selects inputs 9 to 13 reports Indeterminate.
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
    Public Property Low_Battery_Treshold_Shutter() As Single
        Get
            Return 0
        End Get
        Set(ByVal Value As Single)

        End Set
    End Property
    Public Property Low_Battery_Treshold_Dome() As Single
        Get
            Return 0
        End Get
        Set(ByVal Value As Single)

        End Set
    End Property

#End Region

#Region " Thermostate and Humidistate"

    ''' <summary>
    ''' Case-insensitive through ToUpper. The parameter is untyped, so ToUpper is late bound and
    ''' needs a String at run time. Unknown names give 0, the enum's none. REL1 maps to 2 and REL2
    ''' to 1, matching r_1 and r_2, so relay numbers are not the REL digits.
    ''' </summary>
    Public Function Thermostate_RelayName_To_RelayNumber(ByVal RelayName) As Byte
        Dim RelayNumber As Byte = 0
        Select Case RelayName.ToUpper

            Case "TELESCOPE" : RelayNumber = 6
            Case "CCD" : RelayNumber = 7
            Case "LIGHT" : RelayNumber = 10
            Case "FAN" : RelayNumber = 5
            Case "REL1" : RelayNumber = 2
            Case "REL2" : RelayNumber = 1
            Case "REL3" : RelayNumber = 4
            Case "REL4" : RelayNumber = 3
            Case "REL_SHUTTER_1_OPEN" : RelayNumber = 11
            Case "REL_SHUTTER_1_CLOSE" : RelayNumber = 13
            Case "REL_SHUTTER_2_OPEN" : RelayNumber = 12
            Case "REL_SHUTTER_2_CLOSE" : RelayNumber = 14

        End Select
        Return RelayNumber
    End Function

    ''' <summary>
    ''' Inverse of the name-to-number map over the same twelve names. Anything else, including none,
    ''' r_cw and r_ccw, returns "NONE". The untyped parameter accepts either a Byte or the enum.
    ''' </summary>
    Public Function Thermostate_RelayNumber_To_RelayName(ByVal ThermostateNumber) As String
        Dim RelayName = "NONE"
        Select Case ThermostateNumber
            Case Relays_Number_For_Thermostate.r_scope : RelayName = "TELESCOPE"
            Case Relays_Number_For_Thermostate.r_ccd : RelayName = "CCD"
            Case Relays_Number_For_Thermostate.r_light : RelayName = "LIGHT"
            Case Relays_Number_For_Thermostate.r_fan : RelayName = "FAN"
            Case Relays_Number_For_Thermostate.r_1 : RelayName = "REL1"
            Case Relays_Number_For_Thermostate.r_2 : RelayName = "REL2"
            Case Relays_Number_For_Thermostate.r_3 : RelayName = "REL3"
            Case Relays_Number_For_Thermostate.r_4 : RelayName = "REL4"
            Case Relays_Number_For_Thermostate.r_open1 : RelayName = "REL_SHUTTER_1_OPEN"
            Case Relays_Number_For_Thermostate.r_close1 : RelayName = "REL_SHUTTER_1_CLOSE"
            Case Relays_Number_For_Thermostate.r_open2 : RelayName = "REL_SHUTTER_2_OPEN"
            Case Relays_Number_For_Thermostate.r_close2 : RelayName = "REL_SHUTTER_2_CLOSE"

        End Select
        Return RelayName
    End Function
    ''' <summary>
    ''' Mode 0, 1 or 2 becomes None, Lower or Biger, and any other value gives "None".
    ''' </summary>
    Public Function Thermostate_Mode_To_HeatingMode(ByVal mode) As String
        Dim HeatingMode = "None"
        Select Case mode
            Case 0 : HeatingMode = "None"
            Case 1 : HeatingMode = "Lower"
            Case 2 : HeatingMode = "Biger"
        End Select
        Return HeatingMode
    End Function

    ''' <summary>
    ''' Inverse mapping, case-insensitive. An unknown name gives 0, the same as "NONE", so "Bigger"
    ''' spelled with two g's gives 0.
    ''' </summary>
    Public Function Thermostate_HeatingMode_To_Mode(ByVal CstrMode As String) As Byte
        Dim mode As Byte = 0
        Select Case CstrMode.ToUpper

            Case "LOWER" : mode = 1
            Case "BIGER" : mode = 2
            Case "NONE" : mode = 0

        End Select
        Return mode

    End Function


    Public Sub Thermostats_Get_Settings_From_Card()

    End Sub

    Public Sub Thermostats_Set_Settings_In_Card()


    End Sub

#End Region

#Region "   Shutters Handling   "
    ' Counter Gestion

#Region "   Shutters Counter    "
    ''' <summary>
    ''' Reading has side effects. Without an encoder, each read steps the counter by one while
    ''' opening or closing, so it counts reads, and every extra read in one poll adds another step.
    ''' A counter past the maximum raises the maximum and copies it into My.Settings. The limit
    ''' inputs then pin the value: closed gives 0, open gives the maximum. Example: with maximum 100
    ''' and counter 100 while opening, the counter becomes 101 and so does the maximum.
    ''' </summary>
    Public Property Shutter_1_Counter() As Long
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
            If Shutter_1_State = CardIo.TShutterState.ShutterIsClose Then m_shutter_1_counter = 0
            If Shutter_1_State = CardIo.TShutterState.ShutterIsOpen Then m_shutter_1_counter = m_shutter_1_Counter_MaxValue
            Return m_shutter_1_counter
        End Get
        Set(ByVal value As Long)
            m_shutter_1_counter = value
        End Set
    End Property
    ''' <summary>
    ''' Same steps as Shutter_1_Counter, using the shutter 2 state, settings, counter and maximum.
    ''' </summary>
    Public Property Shutter_2_Counter() As Long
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
            If Shutter_2_State = CardIo.TShutterState.ShutterIsClose Then m_shutter_2_counter = 0
            If Shutter_2_State = CardIo.TShutterState.ShutterIsOpen Then m_shutter_2_counter = m_shutter_2_Counter_MaxValue
            Return m_shutter_2_counter
        End Get
        Set(ByVal value As Long)
            m_shutter_2_counter = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored count without stepping or pinning, unlike Shutter_1_Counter.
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
    ''' A requested 0 becomes 1, so a maximum set through here never makes
    ''' Shutter_1_Degrees_Position divide by zero. Negative values pass through unchanged.
    ''' </summary>
    Public Property Shutter_1_Counter_MaxValue() As Long
        Get
            Return m_shutter_1_Counter_MaxValue
        End Get
        Set(ByVal Value As Long)
            If Value = 0 Then Value = 1
            m_shutter_1_Counter_MaxValue = Value
        End Set
    End Property
    Public Property Shutter_2_Counter_MaxValue() As Long
        Get
            Return m_shutter_2_Counter_MaxValue
        End Get
        Set(ByVal Value As Long)
            If Value = 0 Then Value = 1
            m_shutter_2_Counter_MaxValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Scales the stored count to an angle: a 90° opening with counter 45 and maximum 90 gives 45°.
    ''' Reading it uses the stored count, so it never steps the counter. The zero guard covers a
    ''' maximum loaded from settings, and Long / Long yields a Double in Visual Basic, so nothing is
    ''' truncated.
    ''' </summary>
    Public ReadOnly Property Shutter_1_Degrees_Position() As Double
        Get

            If m_shutter_1_Counter_MaxValue = 0 Then Return 0
            Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
        End Get
    End Property
    Public ReadOnly Property Shutter_2_Degrees_Position() As Double
        Get

            If m_shutter_2_Counter_MaxValue = 0 Then Return 0
            Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
        End Get
    End Property
#End Region

#Region "   CardShutterConfig   "
    Public Property Shutters_Config() As Byte
        Get
            Return 0

        End Get
        Set(ByVal Value As Byte)

        End Set
    End Property
#End Region

#Region "   Shutters auto close Order   "


    ''' <summary>
    ''' Builds one flag for each of the nine pairings of the two close-sequence settings over
    ''' "none", "1" and "2", using case-sensitive string equality.
    ''' </summary>
    Public Sub Shutters_Set_Auto_Close_Order()

        Dim CondShutter1_2 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "none"
        Dim CondShutter1_2_0 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "1"
        Dim CondShutter2_2_0 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "none" And My.Settings.Def_Shutter_Sequence_Close_2 = "2"

        Dim CondShutter1_2_1 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "none"
        Dim CondShutter1_12_1 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "1"
        Dim CondShutter1_2_1_2 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "1" And My.Settings.Def_Shutter_Sequence_Close_2 = "2"

        Dim CondShutter1_2_2 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "none"
        Dim CondShutter1_12_2 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "1"
        Dim CondShutter1_2_2_2 As Boolean = My.Settings.Def_Shutter_Sequence_Close_1 = "2" And My.Settings.Def_Shutter_Sequence_Close_2 = "2"


    End Sub
#End Region

    Public Sub FullSystemCal()



    End Sub
    Public ReadOnly Property IsFullSystemCalReq() As Boolean
        Get

        End Get

    End Property

#End Region

#Region "   Default Sensor & Outputs names"
    ''' <summary>
    ''' Output names 1 to 14 come from the Def_Relays_Name settings in role order, and the last four
    ''' are fixed text. The writes land in the array shared with DefOutputName.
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
        OutputName(CardIo.TOutRole.Shift) = "Shift"
        OutputName(CardIo.TOutRole.ScopeSync) = "Scope Sync"
        OutputName(CardIo.TOutRole.WindSync) = "Wind Sync"
        OutputName(CardIo.TOutRole.WeatherProtect) = "Weather Protect"
    End Sub
    ''' <summary>
    ''' Only seven input names are loaded. The other slots keep whatever DefInputName, which shares
    ''' this array, holds.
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
    ''' Role numbers come from settings and convert implicitly under Option Strict Off. Shift
    ''' through WeatherProtect get the fixed channel numbers 29 to 32.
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
        OutRole(CardIo.TOutRole.Rel1) = CInt(My.Settings.Def_Relays_Role_Number_09_REL1)
        OutRole(CardIo.TOutRole.Rel2) = My.Settings.Def_Relays_Role_Number_10_REL2
        OutRole(CardIo.TOutRole.Rel3) = My.Settings.Def_Relays_Role_Number_11_REL3
        OutRole(CardIo.TOutRole.Rel4) = My.Settings.Def_Relays_Role_Number_12_REL4
        OutRole(CardIo.TOutRole.Shutter_2_Open) = My.Settings.Def_Relays_Role_Number_13_Shutter2_Open
        OutRole(CardIo.TOutRole.Shutter_2_Close) = My.Settings.Def_Relays_Role_Number_14_Shutter2_Close

        OutRole(CardIo.TOutRole.Shift) = 29
        OutRole(CardIo.TOutRole.ScopeSync) = 30
        OutRole(CardIo.TOutRole.WindSync) = 31
        OutRole(CardIo.TOutRole.WeatherProtect) = 32

    End Sub
    ''' <summary>
    ''' CByte rounds a non-integer setting and throws OverflowException for one outside 0 to 255.
    ''' CardInit calls this before linking, so such a setting stops the open before the card is
    ''' linked.
    ''' </summary>
    Private Sub GetInputRoleFromDefSettings()
        InpRole(CardIo.TInpRole.AzCounter) = CByte(My.Settings.Def_Sensor_Role_Number_01_Az_Counter)
        InpRole(CardIo.TInpRole.RotateCCW) = CByte(My.Settings.Def_Sensor_Role_Number_02_Rotate_CCW)
        InpRole(CardIo.TInpRole.AtHome) = CByte(My.Settings.Def_Sensor_Role_Number_03_Home)
        InpRole(CardIo.TInpRole.Shutter_1_Open) = CByte(My.Settings.Def_Sensor_Role_Number_04_Shutter_1_Open)
        InpRole(CardIo.TInpRole.Shutter_1_Close) = CByte(My.Settings.Def_Sensor_Role_Number_05_Shutter_1_Close)
        InpRole(CardIo.TInpRole.Shutter_2_Open) = CByte(My.Settings.Def_Sensor_Role_Number_06_Shutter_2_Open)
        InpRole(CardIo.TInpRole.Shutter_2_Close) = CByte(My.Settings.Def_Sensor_Role_Number_07_Shutter_2_Close)
        InpRole(CardIo.TInpRole.ScopeAthome) = CByte(My.Settings.Def_Sensor_Role_Number_08_Scope_At_Home)
        InpRole(CardIo.TInpRole.RainSensor) = CByte(My.Settings.Def_Sensor_Role_Number_09_Rain_Sensor)
        InpRole(CardIo.TInpRole.CloudSensor) = CByte(My.Settings.Def_Sensor_Role_Number_10_Cloud_Sensor)
        InpRole(CardIo.TInpRole.ObservatorySafe) = CByte(My.Settings.Def_Sensor_Role_Number_11_Observatory_Safe)
        InpRole(CardIo.TInpRole.PowerFailure) = CByte(My.Settings.Def_Sensor_Role_Number_12_Power_Failure)
        InpRole(CardIo.TInpRole.FreeInput) = CByte(My.Settings.Def_Sensor_Role_Number_13_Free_Input)
    End Sub

#End Region


End Class
