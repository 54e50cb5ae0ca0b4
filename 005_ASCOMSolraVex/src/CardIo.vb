' Wraps a dome controller card object chosen at run time and adds dome and shutter logic on top of
' it. Card_Select must run first: it stores one of the MiveVia card classes in the late-bound Card
' field, and nearly every other member forwards to that object without checking for Nothing.
' Members that drive the hardware are wrapped by WaitForCommandEnd and the mCommandInProgres flag,
' so each command waits for the one before it to finish or for that wait to time out. Around these
' forwarding members sits further logic: azimuth arithmetic (converting between degrees and
' counter units, rotate-range limits and derotation limits), debouncing of power failures, and
' shutter start and travel timeouts. The class also measures, stores and applies a dome inertia
' table that trims each rotation request.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions


Public Class CardIo

    ''' <summary>
    ''' PowerGoToFail is what PowerSoursceStatus_Get reports while a failure reading has not yet
    ''' repeated often enough to count as PowerFail.
    ''' </summary>
    Public Enum PowerStatus As Byte
        PowerFail
        PowerOk
        PowerGoToFail
    End Enum


    Public Enum TBoardRole As Byte
        Main = 0
        Rotary = 1
        Complex = 2
        unknown = 3
    End Enum
    ''' <summary>
    ''' DomeState returns DomeUnknown when none of the card's command or direction flags match, and
    ''' DomeStateTxt shows that value as "Card Error".
    ''' </summary>
    Public Enum TDomeState As Integer
        DomeUnknown = -1
        DomeStop = 0
        DomeRotateCCW = 1
        DomeRotateCW = 2
        DomeRotateTo = 3
        DomeFindHome = 4
        DomeOnStanBy = 5
    End Enum

    ''' <summary>
    ''' These values are the indexes passed to the card's Out property and to
    ''' setStateOutDigitalChannel.
    ''' </summary>
    Public Enum TOutRole As Integer
        RotateCCW = 0&
        RotateCW = 1&
        Power_Reset_Main = 2&
        Power_Reset_Shutter = 3&
        TelescopeOnOff = 4&
        CCDOnOff = 5&
        Heater_Main_InBox = 6&
        Heater_Main_Motor = 7&
        Heater_PWM_1_Main = 8&
        Heater_PWM_2_Main = 9&
        Shutter_1_Open = 10&
        Shutter_1_Close = 11&
        Shutter_2_Open = 12&
        Shutter_2_Close = 13&
        Shutter_1_Selector = 14&
        Shutter_2_Selector = 15&
        Shutter_3_Selector = 16&
        LightOnOff = 17&
        FanOnOff = 18&
        Heater_Shutter_InBox = 19&
        Heater_Shutter_Motor = 20&
        Heater_PWM_1_Slave = 21&
        Heater_PWM_2_Slave = 22&
        Unknown_Output = 23&
    End Enum

    Public Enum TInpRole As Byte
        none = 0
        Dome_Encoder_Sensor = 1
        Dome_At_Home = 2
        Dome_Telescope_AtHome = 3
        Dome_LS_Open = 4
        Dome_Ls_Close = 5
        Dome_Rain = 6
        Dome_Cloud = 7
        Dome_Cloudy = 8
        Dome_230V_Detect = 9
        Shutter_Encoder_Sensor = 10
        Shutter_At_Home = 11
        Shutter_Telescope_AtHome = 12
        Shutter_1_Open = 13
        Shutter_1_Close = 14
        Shutter_2_Open = 15
        Shutter_2_Close = 16
        Shutter_3_Open = 17
        Shutter_3_Close = 18
        Shutter_Rain = 19
        Shutter_Cloud = 20
        Shutter_Cloudy = 21
        Shutter_230V_Detect = 22
        ShutterLink = 23
        Rain_Sensor = 24
        Cloud_Sensor = 25
        Cloud_Sensor_From_Log_File = 26
    End Enum
    ''' <summary>
    ''' ShutterUnknown is what Shutter_Command returns when no card is detected.
    ''' </summary>
    Public Enum TShutterState As Integer
        ShutterUnknown = -1
        ShutterStop = 0&
        ShutterIsOpening = 1&
        ShutterIsClosing = 2&
        ShutterIsOpen = 3&
        ShutterIsClose = 4&
    End Enum
    Public Enum TButtonRole As Byte
        Button_Dome_CW = 0
        Button_Dome_CCW = 1
        Button_Power_Reset_Dome = 2
        Button_Scope_On_Off = 3
        Button_CCD_On_Off = 4
        Button_Shutter_1_Open = 5
        Button_Shutter_1_Close = 6
        Button_Power_Reset_Shutter = 7
        Button_Light_On_Off = 8
        Button_Fan_On_Off = 9
        Button_Dome_Stop = 10
        Button_Weather_Protect = 11
        Button_Telescope_Sync = 12
        Button_Wind_Sync = 13
        Button_Track_Sky = 14
        Button_Pair_Main = 15
        Button_Pair_Shutter = 16
    End Enum

    ''' <summary>
    ''' Holds the selected card object. Because it is typed Object, every member used on it is bound
    ''' at run time, so a wrong name or signature shows up only as a run-time exception. VB names
    ''' are case-insensitive, so card and Card below refer to this same field.
    ''' </summary>
    Public Card As Object


    ''' <summary>
    ''' Set while a hardware command is being sent, and polled by WaitForCommandEnd. It is a plain
    ''' field, not a lock, and WaitForCommandEnd clears it itself after its timeout.
    ''' </summary>
    Private mCommandInProgres As Boolean = False
    Private m_Detected_Card_Type As Class_Card_Types.TCardTypes
    Private mDirection_Old As TDomeState = TDomeState.DomeStop
    Private m_dome_type As Class_Dome_Types.TDomeTypes = Class_Dome_Types.TDomeTypes.unknown
    ''' <summary>
    ''' The track-sky state is kept only here, not on the card; TrackSky mirrors it to the matching
    ''' button.
    ''' </summary>
    Private m_TrackSky As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Rotate range limits in counter units, filled in by CardOpen from the degree settings.
    ''' </summary>
    Private s_RotateLimitFrom As Long = 0
    Private s_RotateLimitTo As Long = 0
    ''' <summary>
    ''' Success flag of the last GoToAz_Cross_From_To_Limits call; GoToAz_In_Range returns it.
    ''' </summary>
    Private m_GoToAz_In_Range As Boolean = True
    Private m_Power_Status As PowerStatus = PowerStatus.PowerOk
    ''' <summary>
    ''' Counts consecutive PowerSoursceStatus_Get reads that saw PowerFail. It is compared with the
    ''' maximum below, which is read from settings once, when the object is created.
    ''' </summary>
    Private m_Pover_Status_Counter As Integer = 0
    Private m_Power_Status_Counter_Max As Integer = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax
    ''' <summary>
    ''' Per-shutter watchdog flags and timers, indexed directly by shutter selectors 1 to 3. Four
    ''' slots let those selectors be used without an offset; the settings lookups never use slot 0.
    ''' </summary>
    Private m_Check_Shutter_StartTime(3) As Boolean
    Private m_Check_Shutter_MoveTime(3) As Boolean

    Private m_DeltaT_Shutter_StartDelay() As TimeSpan = {TimeSpan.MinValue, TimeSpan.MinValue, TimeSpan.MinValue, TimeSpan.MinValue}

    ''' <summary>
    ''' Start time of the current shutter move. Both Check_Shutter watchdogs measure elapsed time
    ''' from it, so it must be set when a move begins.
    ''' </summary>
    Private m_timeCounter_Shutter_Start_Move() As DateTime = {Now, Now, Now, Now}

    ''' <summary>
    ''' Replaces any previous card object. Card types not matched here, including unknown ones, get
    ''' the dome card. Opening the card is left to CardOpen.
    ''' </summary>
    Public Sub Card_Select(CardType As Class_Card_Types.TCardTypes)

        card = Nothing

        Select Case CardType

            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13

                card = New MiveViaCard_Arduino_Clamshell_v10_f13

            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13

                card = New MiveViaCard_Arduino_Dome_v10_f13

            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13

                card = New MiveViaCard_Arduino_RollOffRoof_v10_f13

            Case Else
                card = New MiveViaCard_Arduino_Dome_v10_f13
        End Select
    End Sub

    ''' <summary>
    ''' When no card is selected, a new Arduino instance is returned instead of Nothing. If reading
    ''' card.arduino throws, the exception is swallowed and Nothing is returned.
    ''' </summary>
    Public ReadOnly Property arduino As ArduinoLibrary.Arduino
        Get

            Try
                If Not (card Is Nothing) Then
                    Return card.arduino
                Else
                    Return New ArduinoLibrary.Arduino
                End If
            Catch ex As Exception

            End Try

            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Passes the board role and up to seven string parameters straight to the card; parameters not
    ''' supplied default to empty strings.
    ''' </summary>
    Public Function Arduino_Command(board As TBoardRole, command As ArduinoLibrary.Arduino.Commands, Optional param1 As String = "", Optional param2 As String = "", Optional param3 As String = "", Optional param4 As String = "", Optional param5 As String = "", Optional param6 As String = "", Optional param7 As String = "") As String
        Return card.Arduino_Command(board, command, param1, param2, param3, param4, param5, param6, param7)
    End Function

    ReadOnly Property Status_Main As ArduinoLibrary.Arduino.Card_Status
        Get
            Return card.Status_Main
        End Get
    End Property
    ReadOnly Property Status_Slave As ArduinoLibrary.Arduino.Card_Status
        Get
            Return card.Status_Slave
        End Get
    End Property
    ReadOnly Property Status_Complex As ArduinoLibrary.Arduino.Card_Status_Complex
        Get
            Return card.Status_Complex
        End Get
    End Property
    Public Sub Background_Worker_Start_Card_State()
        card.Background_Worker_Start_Card_State()
    End Sub
    Public Sub Background_Worker_Stop_Card_State()
        card.Background_Worker_Stop_Card_State()
    End Sub


    ReadOnly Property CardType As Class_Card_Types.TCardTypes
        Get
            Return card.CardType
        End Get
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object. The text comes from Class_Card_Types.Get_Name
    ''' for the card's own type.
    ''' </summary>
    ReadOnly Property CardName
        Get
            Return Class_Card_Types.Get_Name(CardType)
        End Get
    End Property


    ''' <summary>
    ''' Polls the command flag every 30 ms. After 21 polls (about 630 ms) it waits a further 205 ms,
    ''' clears the flag itself and returns. A flag left set, for example by an exception between
    ''' setting and clearing it, therefore holds up later commands for roughly 0.8 s at most.
    ''' </summary>
    Private Sub WaitForCommandEnd()

        Dim cnt As Integer = 0
        Do While (mCommandInProgres = True)

            Pause_Soft(30)
            cnt = cnt + 1
            If (cnt > 20) Then
                Pause_Soft(205)
                mCommandInProgres = False
                Exit Do
            End If

        Loop

    End Sub

    ReadOnly Property FTDIDeviceName() As String
        Get
            Return card.FTDIDeviceName
        End Get

    End Property

    ''' <summary>
    ''' Stored only in this class; unlike CardType, it is not read from the card.
    ''' </summary>
    Property Detected_Card_Type() As Class_Card_Types.TCardTypes
        Get
            Return m_Detected_Card_Type
        End Get
        Set(ByVal value As Class_Card_Types.TCardTypes)
            m_Detected_Card_Type = value
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property, so cardIo(role) reads an input; the card's value is converted to
    ''' CheckState with CType.
    ''' </summary>
    Default Property Inp(ByVal i As TInpRole) As CheckState
        Get
            Return CType(card.Inp(i), CheckState)
        End Get
        Set(ByVal value As CheckState)
            card.Inp(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Card errors are swallowed. A failed read returns Nothing, which for the CheckState enum is
    ''' Unchecked, and a failed write is dropped silently.
    ''' </summary>
    Property [Out](ByVal i As TOutRole) As CheckState
        Get

            Try
                Return CType(card.Out(i), CheckState)
            Catch ex As Exception

            End Try

            Return Nothing
        End Get
        Set(ByVal value As CheckState)

            Try
                card.Out(i) = value
            Catch ex As Exception

            End Try


        End Set
    End Property

    Property Button(ByVal i As TButtonRole) As CheckState
        Get
            Return CType(card.Button(i), CheckState)
        End Get
        Set(ByVal value As CheckState)
            card.Button(i) = value
        End Set
    End Property

    Public Property CardCounts() As Integer
        Get
            Return card.CardCounts
        End Get
        Set(ByVal value As Integer)
            card.CardCounts = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the card, then converts the rotate range from degrees to counter units: counts =
    ''' degrees / (360 / counts per turn). With 3600 counts per turn, a range of 90 to 270 degrees
    ''' becomes 900 to 2700. Assigning the Double to a Long rounds it. The limits are recomputed on
    ''' every open, so changed settings take effect after reopening.
    ''' </summary>
    Function CardOpen(Card_Type As Class_Card_Types.TCardTypes) As Integer

        Dim res As Integer
        res = card.CardOpen(Card_Type)


        RotateLimitFrom = My.Settings.Def_Rotate_Range_From / (360 / My.Settings.Def_DomeAzCounterFor360)
        RotateLimitTo = My.Settings.Def_Rotate_Range_To / (360 / My.Settings.Def_DomeAzCounterFor360)
        ' Written back through the setter, which stores the absolute value.
        Max_Derotate_Angle = My.Settings.Def_Rotate_Range_Max_Angle
        Return res

    End Function

    ''' <summary>
    ''' Does nothing when no card has been selected.
    ''' </summary>
    Public Sub CardClose()
        If card Is Nothing Then Return
        card.CardClose()
    End Sub
    Public Function CardCriticalErrors() As Boolean
        Return card.CardCriticalErrors
    End Function

    ''' <summary>
    ''' MiveViaUSB_cardExists_Top is checked first, and its Return 0 converts to False. Any
    ''' exception from the card also gives False.
    ''' </summary>
    ReadOnly Property CardExists() As Boolean
        Get
            Dim temp As Boolean = False

            Try
                If (MiveViaUSB_cardExists_Top(card) = False) Then Return 0
                temp = card.CardExists
            Catch ex As Exception
                temp = False
            End Try

            Return (temp)
        End Get
    End Property

    Property CardState() As String
        Get
            Return card.CardState
        End Get
        Set(ByVal value As String)
            card.CardState = value
        End Set
    End Property

    Property CardStateOld() As String
        Get
            Return card.CardStateOld
        End Get
        Set(ByVal value As String)
            card.CardStateOld = value
        End Set
    End Property

    ''' <summary>
    ''' Stored on the card; DomeState reads it alongside the direction flags.
    ''' </summary>
    Property DomeCommand() As TDomeState
        Get
            Return CType(card.DomeCommand, TDomeState)
        End Get
        Set(ByVal value As TDomeState)
            card.DomeCommand() = value
        End Set
    End Property

    Property DomeCommandOld() As TDomeState
        Get
            Return CType(card.DomeCommandOld, TDomeState)
        End Get
        Set(ByVal value As TDomeState)
            card.DomeCommandOld() = value
        End Set
    End Property

    ''' <summary>
    ''' The checks run in order, and a later match overrides an earlier one. The card's command
    ''' gives Stop or RotateTo; the CCW flag, the CW flag and the DomeStop flag are then tested in
    ''' that order, so a set DomeStop flag wins over both directions. A CardError.ErrorNum of 112
    ''' replaces whatever was found with DomeOnStanBy. With no match at all, the result stays
    ''' DomeUnknown.
    ''' </summary>
    ReadOnly Property DomeState() As TDomeState
        Get
            Dim res As TDomeState

            res = TDomeState.DomeUnknown
            If (card.DomeCommand = TDomeState.DomeStop) Then res = TDomeState.DomeStop
            If (card.DomeCommand = TDomeState.DomeRotateTo) Then res = TDomeState.DomeRotateTo
            If (card.DomeRotateCCW = CheckState.Checked) Then res = TDomeState.DomeRotateCCW
            If (card.DomeRotateCW = CheckState.Checked) Then res = TDomeState.DomeRotateCW
            If (card.DomeStop = CheckState.Checked) Then res = TDomeState.DomeStop

            If (CardError.ErrorNum = 112) Then res = TDomeState.DomeOnStanBy

            Return res
        End Get
    End Property


    ''' <summary>
    ''' Returns an empty string for a value outside the enum.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt(DomeState As TDomeState) As String
        Get

            Dim StateTxt As String = ""
            Select Case DomeState
                Case TDomeState.DomeStop : StateTxt = "Stop"
                Case TDomeState.DomeRotateCW : StateTxt = "Rotate CW"
                Case TDomeState.DomeRotateCCW : StateTxt = "Rotate CCW"
                Case TDomeState.DomeRotateTo : StateTxt = "Rotate To"
                Case TDomeState.DomeOnStanBy : StateTxt = "StandBy"
                Case TDomeState.DomeFindHome : StateTxt = "FindHome"
                Case TDomeState.DomeUnknown : StateTxt = "Card Error"
            End Select

            Return StateTxt

        End Get
    End Property


    ''' <summary>
    ''' The card flags are tested as Booleans, so any nonzero CheckState counts as set. CCW is
    ''' tested last and wins if both directions are set; "unknown" remains when no flag is set.
    ''' </summary>
    ReadOnly Property DomeRotateDirectionTxt() As String
        Get
            Dim Direction As String = "unknown"
            If (card.DomeStop) Then Direction = "Stop"
            If (card.DomeRotateCW) Then Direction = "Rotate CW"
            If (card.DomeRotateCCW) Then Direction = "Rotate CCW"
            Return Direction
        End Get
    End Property


    Property DomeRotateCCW() As CheckState
        Get
            Return CType(card.DomeRotateCCW, CheckState)
        End Get
        Set(ByVal value As CheckState)
            ' Like the other command setters, this write waits for any command in progress and
            ' holds the flag while the card is written.
            WaitForCommandEnd()
            mCommandInProgres = True
            card.DomeRotateCCW() = value
            mCommandInProgres = False
        End Set
    End Property

    Property DomeRotateCW() As CheckState
        Get
            Return CType(card.DomeRotateCW, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.DomeRotateCW() = value
            mCommandInProgres = False
        End Set
    End Property

    Property DomeStop() As CheckState
        Get
            Return CType(card.DomeStop, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.DomeStop() = value
            mCommandInProgres = False
        End Set
    End Property


    ''' <summary>
    ''' Entry i of the table holds the counts the dome actually moved when commanded i counts, so
    ''' this lookup works the table backwards. The scan stops at the first entry equal to the
    ''' request and returns that index, or at the first larger entry and returns the index before
    ''' it. With entries 0, 1, 2, 4, 7, 11, a request of 7 returns 4. A request of 5 stops at 7
    ''' (index 4) and returns 3, whose measured move of 4 does not exceed the request.
    ''' </summary>
    Private Function Calculate_DeltaAzCounter_From_Dome_Inertia_Table(Direction As TDomeState, DeltaAzCounter As Long) As UShort

        ' On MiveVia_2M domes, requests of 0 to 3 counts do not use the table: 0 stays 0, and 1
        ' to 3 become a single count.
        If (Dome_Type = Class_Dome_Types.TDomeTypes.MiveVia_2M) Then
            If (DeltaAzCounter = 0) Then Return 0
            If (DeltaAzCounter = 1) Then Return 1
            If (DeltaAzCounter = 2) Then Return 1
            If (DeltaAzCounter = 3) Then Return 1
        End If

        Dim Next_Step As Long = 0
        Dim Prev_Step As Long = -1
        Dim P_Found As Boolean = False
        Dim Next_Step_Value As Integer = 0

        Dim Max_Step As Integer = 0
        Dim Max_Step_Delta As Integer = 0


        While ((Prev_Step < Dome_Inertia_Table_MaxSteps - 1) And (Next_Step_Value <= DeltaAzCounter))
            Prev_Step = Prev_Step + 1
            Next_Step_Value = Dome_Inertia_Table(Prev_Step)
            Dim Local_Max_Step_Delta As Long = Next_Step_Value - Prev_Step

            If (Next_Step_Value > Max_Step) Then Max_Step = Prev_Step
            ' Max_Step_Delta keeps the largest measured-minus-commanded gap seen; it is used below
            ' only for requests beyond the end of the table.
            If (Max_Step_Delta < Local_Max_Step_Delta) Then Max_Step_Delta = Local_Max_Step_Delta

            If (Next_Step_Value = DeltaAzCounter) Then
                P_Found = True
                Next_Step = Prev_Step
                Return Next_Step
            End If
            P_Found = False

            Next_Step = Max_Step

            If (Next_Step_Value > DeltaAzCounter) Then
                Next_Step = Prev_Step - 1
                Return Next_Step
            End If
        End While


        ' Beyond the end of the table, the largest gap is subtracted instead: if that gap was 31
        ' counts, a request of 100 returns 69. Otherwise a message box is shown and the request is
        ' returned unchanged.
        If ((DeltaAzCounter > Max_Step)) Then
            Next_Step = DeltaAzCounter - Max_Step_Delta
            Return Next_Step
        Else
            My_Msg_Box("There is the problem with Calculate_DeltaAzCounter_From_Dome_Inertia_Table", MsgBoxStyle.Information, "")
        End If


        Return DeltaAzCounter

    End Function

    ''' <summary>
    ''' Trims a rotation request for dome inertia, then sends it to the card. Convert.ToUInt16
    ''' accepts 0 to 65535 and throws OverflowException for anything else, before the command flag
    ''' is set. A Stop direction or a zero count sends nothing and releases the flag.
    ''' </summary>
    Sub DomeRotate(Direction As TDomeState, DeltaAzCounter As Long)
        DeltaAzCounter = Math.Abs(Convert.ToUInt16(DeltaAzCounter))
        Dim NewDeltaAzCounter As UShort = DeltaAzCounter
        WaitForCommandEnd()
        mCommandInProgres = True

        If ((Direction = TDomeState.DomeStop) Or (DeltaAzCounter = 0)) Then mCommandInProgres = False : Exit Sub

        If (DeltaAzCounter > 65535) Then DeltaAzCounter = 65535
        If (DeltaAzCounter < 0) Then DeltaAzCounter = 0


        If (Dome_Inertia_Table_Exists) Then
            NewDeltaAzCounter = Calculate_DeltaAzCounter_From_Dome_Inertia_Table(Direction, DeltaAzCounter)
        Else
            ' Without an inertia table, a fixed correction from Def_DomeInertia is used. Requests
            ' of up to 25 counts stay unchanged, 26 to 65 are reduced by half the inertia, and
            ' larger moves by the full inertia. With Def_DomeInertia at 10, a request of 40
            ' becomes 35 and a request of 100 becomes 90.
            Select Case DeltaAzCounter
                Case 0 To 25
                    NewDeltaAzCounter = DeltaAzCounter
                Case 26 To 65
                    NewDeltaAzCounter = DeltaAzCounter - Math.Round(My.Settings.Def_DomeInertia / 2)
                Case Else
                    NewDeltaAzCounter = DeltaAzCounter - (My.Settings.Def_DomeInertia)
            End Select
        End If


        If (NewDeltaAzCounter < 0) Then NewDeltaAzCounter = 0

        card.DomeRotate(Direction, NewDeltaAzCounter)
        mDirection_Old = Direction
        mCommandInProgres = False
    End Sub

    ''' <summary>
    ''' True when the home input is checked, or when the rounded azimuth lies within
    ''' HomeSensorAccuracy of the home position as tested by InRange360. Return 0 gives False when
    ''' no card is detected.
    ''' </summary>
    Function GetDomeAtHome() As Boolean
        If MiveViaUSB_cardExists_Top(card) = False Then Return 0
        Dim temp As CheckState = CType(card.Inp(TInpRole.Dome_At_Home), CheckState)
        Dim HomePosition = Math.Round(My.Settings.Def_DomeHomePosition, 0)
        GetDomeAtHome = (temp = CheckState.Checked) Or (InRange360(HomePosition - HomeSensorAccuracy, HomePosition + HomeSensorAccuracy, Math.Round(DomeAz, 0)))
    End Function

    ''' <summary>
    ''' Same window test around the park position; there is no park input, so only the azimuth
    ''' decides.
    ''' </summary>
    Function GetDomeAtpark() As Boolean
        If MiveViaUSB_cardExists_Top(card) = False Then Return 0
        Dim temp As Boolean = False
        Dim ParkPosition = Math.Round(My.Settings.Def_DomeParkPosition, 0)
        temp = (InRange360(ParkPosition - HomeSensorAccuracy, ParkPosition + HomeSensorAccuracy, Math.Round(DomeAz, 0)))
        GetDomeAtpark = temp
    End Function

    Sub setPark(ScriptName As String)
        ' The position returned by setposition becomes the park azimuth. Reload after Save
        ' re-reads the stored settings.
        My.Settings.Def_DomeParkPosition = setposition("Park")
        ' Kept in the driver profile too: the driver loads its settings from there at start.
        DomeProfile.WriteValue(csDriverID, "Def_DomeParkPosition", My.Settings.Def_DomeParkPosition)
        My.Settings.Save()
        My.Settings.Reload()
    End Sub

    ''' <summary>
    ''' Home is first written as 0 and saved; after a 3 s pause it is replaced by 360 minus the
    ''' value setposition returns, so a return of 30 stores 330. Unlike setPark, this does not
    ''' update the driver profile.
    ''' </summary>
    Sub setHome(ScriptName As String)

        My.Settings.Def_DomeHomePosition = 0
        My.Settings.Save()
        My.Settings.Reload()

        Pause_Soft(3000)

        My.Settings.Def_DomeHomePosition = 360 - 1 * setposition("Home")
        My.Settings.Save()
        My.Settings.Reload()
    End Sub

    ''' <summary>
    ''' The getter re-reads the type from Def_Dome_Type on every call, so a value written through
    ''' the setter lasts only until the next read.
    ''' </summary>
    Property Dome_Type As Class_Dome_Types.TDomeTypes
        Get

            Dim Dome_Types As New Class_Dome_Types
            m_dome_type = Dome_Types.Get_Id(My.Settings.Def_Dome_Type)

            Return m_dome_type
        End Get
        Set(ByVal Value As Class_Dome_Types.TDomeTypes)
            m_dome_type = Value
        End Set
    End Property


    ''' <summary>
    ''' The dome counts as moving when either direction flag is set on the card; with no card
    ''' detected the result is False.
    ''' </summary>
    Function Slewing_ASCOM_Dome() As Boolean

        Dim temp_Slewing_ASCOM As Boolean = False
        If MiveViaUSB_cardExists_Top(card) Then
            temp_Slewing_ASCOM = False

            If (card.DomeRotateCCW = CheckState.Checked) Then temp_Slewing_ASCOM = True
            If (card.DomeRotateCW = CheckState.Checked) Then temp_Slewing_ASCOM = True
            Return temp_Slewing_ASCOM
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' A shutter counts as moving only if Shutter_is_Active accepts its selector and its open or
    ''' close flag is set. Any pending ASCOM open, close, stop or slew-to-alt request also counts,
    ''' so a request the card has not started yet still reports slewing.
    ''' </summary>
    Function Slewing_ASCOM_Shutter() As Boolean


        Dim temp_Slewing_ASCOM As Boolean = False
        If MiveViaUSB_cardExists_Top(card) Then
            temp_Slewing_ASCOM = False


            If (Shutter_is_Active(1, False)) Then
                If (card.Shutter_Open(1) = CheckState.Checked) Then temp_Slewing_ASCOM = True
                If (card.Shutter_Close(1) = CheckState.Checked) Then temp_Slewing_ASCOM = True
            End If

            If (Shutter_is_Active(2, False)) Then
                If (card.Shutter_Open(2) = CheckState.Checked) Then temp_Slewing_ASCOM = True
                If (card.Shutter_Close(2) = CheckState.Checked) Then temp_Slewing_ASCOM = True
            End If

            If (Shutter_is_Active(3, False)) Then
                If (card.Shutter_Open(3) = CheckState.Checked) Then temp_Slewing_ASCOM = True
                If (card.Shutter_Close(3) = CheckState.Checked) Then temp_Slewing_ASCOM = True
            End If

            If ((st_Ascom_Shutter_Close_InProgress) Or (st_Ascom_Shutter_Open_InProgress) Or (st_Ascom_Shutter_Stop_InProgress) Or (st_Ascom_Shutter_SlewToAlt_InProgress)) Then temp_Slewing_ASCOM = True

            Return temp_Slewing_ASCOM
        Else
            Return False
        End If

    End Function

    Function Slewing_ASCOM() As Boolean

        Dim temp_Slewing_ASCOM As Boolean = False

        ' Both parts are evaluated, because VB's Or does not short-circuit.
        temp_Slewing_ASCOM = (Slewing_ASCOM_Dome() Or Slewing_ASCOM_Shutter())

        Return temp_Slewing_ASCOM
    End Function

    Sub FindHome()
        WaitForCommandEnd()
        mCommandInProgres = True
        card.FindHome()
        mCommandInProgres = False
    End Sub

    ''' <summary>
    ''' Only the getter checks that a card is detected; the setter writes the card directly.
    ''' </summary>
    Property Shutter_Command(ByVal Shutter_Selector As Byte) As TShutterState
        Get
            If MiveViaUSB_cardExists_Top(card) = True Then
                Return CType(card.Shutter_Command(Shutter_Selector), TShutterState)
            Else
                Return TShutterState.ShutterUnknown
            End If
        End Get

        Set(ByVal value As TShutterState)
            card.Shutter_Command(Shutter_Selector) = value
        End Set
    End Property

    Property Shutter_CommandOld(ByVal Shutter_Selector As Byte) As TShutterState
        Get
            Return CType(card.Shutter_CommandOld(Shutter_Selector), TShutterState)
        End Get
        Set(ByVal value As TShutterState)
            card.Shutter_CommandOld(Shutter_Selector) = value
        End Set
    End Property

    Property Shutter_State(ByVal Shutter_Selector As Byte) As TShutterState
        Get
            Return CType(card.Shutter_State(Shutter_Selector), TShutterState)
        End Get
        Set(ByVal value As TShutterState)
            card.Shutter_State(Shutter_Selector) = value
        End Set
    End Property

    ReadOnly Property Shutter_State_To_Txt(state As TShutterState) As String
        Get
            Return card.Shutter_State_To_Txt(state)
        End Get
    End Property

    Property Shutter_Open(ByVal Shutter_Selector As Byte) As CheckState
        Get
            Return CType(card.Shutter_Open(Shutter_Selector), CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.Shutter_Open(Shutter_Selector) = value
            mCommandInProgres = False
        End Set
    End Property

    Property Shutter_Close(ByVal Shutter_Selector As Byte) As CheckState
        Get
            Return CType(card.Shutter_Close(Shutter_Selector), CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.Shutter_Close(Shutter_Selector) = value
            mCommandInProgres = False
        End Set
    End Property


    ''' <summary>
    ''' The card is written only when the requested state differs from its current one, so repeated
    ''' stop requests from Check_Shutter skip the write.
    ''' </summary>
    Property Shutter_Stop(ByVal Shutter_Selector As Byte) As CheckState
        Get
            Return CType(card.Shutter_Stop(Shutter_Selector), CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True

            Dim temp_value = card.Shutter_Stop(Shutter_Selector)
            If (temp_value <> value) Then
                card.Shutter_Stop(Shutter_Selector) = value
            End If


            mCommandInProgres = False
        End Set
    End Property

    ''' <summary>
    ''' Unlike Out, this goes through the command flag and passes the board explicitly.
    ''' </summary>
    Sub setStateOutDigitalChannel(Board As TBoardRole, Channel As TOutRole, state As CheckState)
        WaitForCommandEnd()
        mCommandInProgres = True
        card.setStateOutDigitalChannel(Board, Channel, state)
        mCommandInProgres = False
    End Sub

    Property TelescopeOnOff() As CheckState
        Get
            Return CType(card.TelescopeOnOff, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.TelescopeOnOff = value
            mCommandInProgres = False
        End Set
    End Property


    Property CCDOnOff() As CheckState
        Get
            Return CType(card.CCDOnOff, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.CCDOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Property LightOnOff() As CheckState
        Get
            Return CType(card.LightOnOff, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.LightOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Property FanOnOff() As CheckState
        Get
            Return CType(card.FanOnOff, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.FanOnOff = value
            mCommandInProgres = False
        End Set
    End Property

    Property REL_Reset_OnOff() As CheckState
        Get
            Return CType(card.REL_PowerReset_OnOff, CheckState)
        End Get
        Set(ByVal value As CheckState)
            WaitForCommandEnd()
            mCommandInProgres = True
            card.REL_PowerReset_OnOff = value
            mCommandInProgres = False
        End Set
    End Property

    ''' <summary>
    ''' The card is written, and the change logged, only when the value differs from the card's.
    ''' Separately, unchecking while the mode is Sync_With_Scope resets the mode to Dome_Do_Nothing,
    ''' even if the card was already unchecked.
    ''' </summary>
    Property ScopeSync() As CheckState
        Get
            Return CType(card.ScopeSync, CheckState)
        End Get
        Set(ByVal value As CheckState)
            If (value <> card.ScopeSync) Then
                WaitForCommandEnd()
                mCommandInProgres = True
                card.ScopeSync = value
                mCommandInProgres = False
                If (value = CheckState.Checked) Then log.AddToLog(13, DomeAzCounter, "Scope Sync On")
                If (value = CheckState.Unchecked) Then log.AddToLog(14, DomeAzCounter, "Scope Sync Off")
            End If

            If (value = CheckState.Unchecked And Action_Mode.Sync_With_Scope = Mode) Then Mode = Action_Mode.Dome_Do_Nothing
        End Set
    End Property

    ''' <summary>
    ''' On a change, the wind-sync button is set to match inside the same command wrap. Button does
    ''' not go through WaitForCommandEnd, so setting it while the flag is held does not wait on
    ''' itself.
    ''' </summary>
    Property WindSync() As CheckState
        Get
            Return CType(card.WindSync, CheckState)
        End Get
        Set(ByVal value As CheckState)
            If (value <> card.WindSync) Then
                WaitForCommandEnd()
                mCommandInProgres = True
                card.WindSync = value
                Button(TButtonRole.Button_Wind_Sync) = value
                mCommandInProgres = False
                If (value = CheckState.Checked) Then log.AddToLog(19, DomeAzCounter, "Wind Sync On")
                If (value = CheckState.Unchecked) Then log.AddToLog(20, DomeAzCounter, "Wind Sync Off")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning protection off also clears the wind-sync button on the card and returns the mode to
    ''' Dome_Do_Nothing; the card's WindSync state itself is not written here.
    ''' </summary>
    Property WeatherProtect() As CheckState
        Get
            Return CType(card.WeatherProtect, CheckState)
        End Get
        Set(ByVal value As CheckState)
            If (value <> card.WeatherProtect) Then
                WaitForCommandEnd()
                mCommandInProgres = True
                card.WeatherProtect() = value
                If (value = CheckState.Unchecked) Then
                    card.button(TButtonRole.Button_Wind_Sync) = CheckState.Unchecked
                    Mode = Action_Mode.Dome_Do_Nothing
                End If
                Button(TButtonRole.Button_Weather_Protect) = value
                mCommandInProgres = False
                If (value = CheckState.Checked) Then log.AddToLog(15, DomeAzCounter, "Weather Protect On")
                If (value = CheckState.Unchecked) Then log.AddToLog(16, DomeAzCounter, "Weather Protect Off")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept only in m_TrackSky; the card sees it only through the track-sky button.
    ''' </summary>
    Property TrackSky() As CheckState
        Get
            Return m_TrackSky
        End Get
        Set(ByVal value As CheckState)
            If (value <> m_TrackSky) Then
                m_TrackSky = value
                Button(TButtonRole.Button_Track_Sky) = value
                If (value = CheckState.Checked) Then log.AddToLog(17, DomeAzCounter, "Sky Sync On")
                If (value = CheckState.Unchecked) Then log.AddToLog(18, DomeAzCounter, "Sky Sync Off")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads are wrapped by the command flag in the same way as the writes, so they wait for any
    ''' command in progress.
    ''' </summary>
    ReadOnly Property Firmware_Version_Main() As String
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim temp As String = card.Firmware_Version_Main
            mCommandInProgres = False
            Return temp
        End Get
    End Property

    ReadOnly Property Firmware_Version_Rotary() As String
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim temp As String = card.Firmware_Version_Rotary
            mCommandInProgres = False
            Return temp
        End Get
    End Property

    ReadOnly Property CardVersionDll() As String
        Get
            Return card.CardVersionDll
        End Get
    End Property

    ''' <summary>
    ''' Takes the command flag even when no card is selected; the flag is cleared either way.
    ''' </summary>
    Sub Thermostat_Set_Settings_In_Card(board As TBoardRole, thermometer_id As Class_Thermometers.Thermometer_Id, enabled As Boolean, mode As Class_Thermometers.Thermostate_Mode, _
                                        Temperature As Double, Histeresis As Double, Relay_Number_1 As TOutRole, Relay_Number_2 As TOutRole, thermometer_Compare_id As Class_Thermometers.Thermometer_Id)

        WaitForCommandEnd()
        mCommandInProgres = True

        If (Not (card Is Nothing)) Then card.Thermostat_Set_Settings_In_Card(board, thermometer_id, enabled, mode, Temperature, Histeresis, Relay_Number_1, Relay_Number_2, thermometer_Compare_id)

        mCommandInProgres = False

    End Sub

    ''' <summary>
    ''' Does not use the command flag, unlike Thermostat_Set_Settings_In_Card.
    ''' </summary>
    Sub Thermostats_Disable_All()
        If (Not (card Is Nothing)) Then card.Thermostats_Disable_All()
    End Sub

    ReadOnly Property CardRotateCounter_Get(CounterNr As Integer, direction As CardIo.TDomeState) As Long
        Get
            Return card.CardRotateCounter_Get(CounterNr, direction)
        End Get
    End Property


    Sub CardRotateCounter_Reset()
        WaitForCommandEnd()
        mCommandInProgres = True
        card.CardRotateCounter_Reset()
        mCommandInProgres = False
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns Object.
    ''' </summary>
    ReadOnly Property CardRotateCounter_Read()

        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim temp = card.CardRotateCounter_Read
            mCommandInProgres = False
            Return temp
        End Get

    End Property

    ''' <summary>
    ''' As a side effect, reads counter 0 from the card into the shared DomeAzCounter, then converts
    ''' it with GetDomeAzPosition. Callers such as GetDomeAtHome therefore also refresh that shared
    ''' counter.
    ''' </summary>
    Function DomeAz() As Double

        DomeAzCounter = card.CardRotateCounter_Get(0, Direction)

        Dim LocalAz As Double = GetDomeAzPosition(DomeAzCounter)

        DomeAz = LocalAz


    End Function

    Property RotateLimitFrom() As Long
        Get
            RotateLimitFrom = s_RotateLimitFrom
        End Get
        Set(ByVal value As Long)
            s_RotateLimitFrom = value
        End Set
    End Property

    Property RotateLimitTo() As Long
        Get
            RotateLimitTo = s_RotateLimitTo
        End Get
        Set(ByVal value As Long)
            s_RotateLimitTo = value
        End Set
    End Property

    ''' <summary>
    ''' Rotate_Range_From and Rotate_Range_To are in degrees and live in settings; RotateLimitFrom
    ''' and RotateLimitTo are the counter equivalents that CardOpen computes.
    ''' </summary>
    Property Rotate_Range_From() As Double
        Get
            Return My.Settings.Def_Rotate_Range_From
        End Get
        Set(ByVal value As Double)
            My.Settings.Def_Rotate_Range_From = value
        End Set
    End Property

    Property Rotate_Range_To() As Double
        Get
            Return My.Settings.Def_Rotate_Range_To
        End Get
        Set(ByVal value As Double)
            My.Settings.Def_Rotate_Range_To = value
        End Set
    End Property


    ''' <summary>
    ''' Stored and returned as absolute values, so a negative setting acts like its positive.
    ''' </summary>
    Property Max_Derotate_Angle() As Double
        Get
            Return Math.Abs(My.Settings.Def_Rotate_Range_Max_Angle)
        End Get
        Set(ByVal value As Double)
            My.Settings.Def_Rotate_Range_Max_Angle = Math.Abs(value)
        End Set
    End Property


    ''' <summary>
    ''' Maximum derotation in counter units: with 720 degrees and 3600 counts per turn, 720 / 0.1 =
    ''' 7200.
    ''' </summary>
    ReadOnly Property Max_Derotate_Counter() As Double
        Get
            Return Math.Round(Math.Abs(My.Settings.Def_Rotate_Range_Max_Angle / (360 / My.Settings.Def_DomeAzCounterFor360)))
        End Get
    End Property

    ReadOnly Property DomeAzCounter_Max As Long
        Get
            Return My.Settings.Def_DomeAzCounter_Max
        End Get
    End Property

    ReadOnly Property DomeAzCounter_Min As Long
        Get
            Return My.Settings.Def_DomeAzCounter_Min
        End Get
    End Property


    ''' <summary>
    ''' The azimuth is out of limits first when the rotate counter's magnitude exceeds
    ''' Max_Derotate_Counter; a limit of 0 turns that test off. Otherwise, if a rotate range is set,
    ''' From &lt; To is an ordinary span, while From &gt; To wraps through 0. With a range of 300 to
    ''' 60, Az 10 is inside and Az 200 is outside. Equal nonzero ends leave the result False.
    ''' </summary>
    Function DomeAz_OutOff_Limits(Az As Double, RotateCounter As Long) As Boolean
        DomeAz_OutOff_Limits = False
        If ((Math.Abs(RotateCounter) > Max_Derotate_Counter) And (Max_Derotate_Counter > 0)) Then
            DomeAz_OutOff_Limits = True
        Else


            If RotateRange_Value_Sets() Then
                If Rotate_Range_From < Rotate_Range_To Then DomeAz_OutOff_Limits = Not (InRange(Rotate_Range_From, Rotate_Range_To, Az))
                If Rotate_Range_From > Rotate_Range_To Then DomeAz_OutOff_Limits = Not ((InRange(Rotate_Range_From, 360, Az)) Or (InRange(0, Rotate_Range_To, Az)))
            End If

        End If

    End Function

    ''' <summary>
    ''' Swaps CW and CCW; any other state is returned unchanged.
    ''' </summary>
    Function Opisite_Direction(direction As TDomeState) As TDomeState

        Opisite_Direction = direction

        If (direction = CardIo.TDomeState.DomeRotateCCW) Then Opisite_Direction = CardIo.TDomeState.DomeRotateCW
        If (direction = CardIo.TDomeState.DomeRotateCW) Then Opisite_Direction = CardIo.TDomeState.DomeRotateCCW

    End Function

    ''' <summary>
    ''' AzCounter equals Az, so AzPrecise is 0 and ToAzPrecise is the CW angle from Az to GoToAz,
    ''' wrapped into 0 to 360; CCW uses its complement. With Az 350, GoToAz 10 and 3600 counts per
    ''' turn, the 20 degrees CW give 200 counts, and the 340 degrees CCW give 3400. Assigning to
    ''' Long rounds; values that InRange places between 0 and 1 become 1.
    ''' </summary>
    Function Delta_Az_Counter_Precise(Az As Double, GoToAz As Double, direction As TDomeState) As Long

        Dim AzCounter As Double = Az

        Dim AzPrecise As Double = Az - AzCounter
        Dim ToAzPrecise As Double = GoToAz - AzCounter

        If (ToAzPrecise < 0) Then ToAzPrecise = 360 + ToAzPrecise

        Dim DeltaAz As Double = 0
        If (direction = TDomeState.DomeRotateCW) Then DeltaAz = ToAzPrecise
        If (direction = TDomeState.DomeRotateCCW) Then DeltaAz = 360 - ToAzPrecise

        Dim DeltaAzCounter As Long = Math.Abs(DeltaAz / (360 / My.Settings.Def_DomeAzCounterFor360))

        If (InRange(0, 1, DeltaAzCounter)) Then DeltaAzCounter = 1

        Return DeltaAzCounter

    End Function


    Function Delta_Az_Counter(Az As Double, GoToAz As Double, direction As TDomeState) As Long
        ' Angles equal within DomePositionComparePrecision give 0, skipping the one-count minimum
        ' applied by Delta_Az_Counter_Precise.
        If AngleIsEqual(Az, GoToAz, DomePositionComparePrecision) Then Return 0 Else Return Delta_Az_Counter_Precise(Az, GoToAz, direction)
    End Function


    ''' <summary>
    ''' Projects the dome's rotate counter after the move: CCW adds the move's counts, CW subtracts
    ''' them, and other directions leave 0. The move is allowed if the result stays within one count
    ''' of ±Max_Derotate_Counter. With a limit of 7200 and a counter of 7000, a CCW move of 300
    ''' counts gives 7300 and is refused; the same move CW gives 6700 and is allowed.
    ''' </summary>
    Public Function Derotate_Angle_In_Range(Az As Double, GoToAz As Double, direction As TDomeState) As Boolean
        If (Max_Derotate_Angle = 0) Then Return True

        Dim Delta_Az_Count As Long
        Delta_Az_Count = Delta_Az_Counter(Az, GoToAz, direction)

        Dim Dome_Rotate_Counter_Temp As Integer = 0
        Select Case direction
            Case TDomeState.DomeRotateCCW : Dome_Rotate_Counter_Temp = DomeRotateCounter + Delta_Az_Count
            Case TDomeState.DomeRotateCW : Dome_Rotate_Counter_Temp = DomeRotateCounter - Delta_Az_Count
        End Select

        Derotate_Angle_In_Range = (InRange(-Max_Derotate_Counter - 1, Max_Derotate_Counter + 1, Dome_Rotate_Counter_Temp)) Or (Max_Derotate_Angle = 0)

    End Function

    ''' <summary>
    ''' Chooses a direction and length for a move from Az to GoToAz that stays inside the rotate
    ''' range. The result is False when a path was found, which is also recorded in
    ''' m_GoToAz_In_Range. It is True when GoToAz lies outside the range; the ByRef way outputs then
    ''' stay 0 and direction holds the shortest-path direction.
    ''' </summary>
    Function GoToAz_Cross_From_To_Limits(Az As Double, GoToAz As Double, ByRef direction As TDomeState, ByRef Dome_Way_Angle As Double, ByRef Dome_Way_Counter As Long) As Boolean

        GoToAz_Cross_From_To_Limits = True
        direction = CardIo.TDomeState.DomeStop
        Dome_Way_Angle = 0
        Dome_Way_Counter = 0
        m_GoToAz_In_Range = False

        ' All angles are shifted so that the range starts at 0, then wrapped into 0 to 360. For
        ' example, a range of 300 to 60 becomes 0 to 120; Az 50 becomes 110 and GoToAz 310 becomes
        ' 10.
        Dim AzFrom As Double = -Rotate_Range_From
        Dim AzAct As Double = Az - Rotate_Range_From
        Dim GoToAzTemp As Double = GoToAz - Rotate_Range_From
        Dim AzTo As Double = Rotate_Range_To - Rotate_Range_From

        If (AzAct < 0) Then AzAct = 360 + AzAct

        If (GoToAzTemp < 0) Then GoToAzTemp = 360 + GoToAzTemp

        If (AzTo < 0) Then AzTo = 360 + AzTo

        ' The shortest path comes first: a positive difference means CW, otherwise CCW, and a
        ' difference of 180 or more is replaced by its complement with the direction reversed. Az
        ' 260 to GoToAz 10 gives -250, so the short way is 110 degrees CW.
        Dim Delta_way As Double = GoToAz - Az
        If (Delta_way > 0) Then direction = CardIo.TDomeState.DomeRotateCW Else direction = CardIo.TDomeState.DomeRotateCCW

        If (Math.Abs(Delta_way) >= 180) Then Delta_way = 360 - Math.Abs(Delta_way) : direction = Opisite_Direction(direction)

        Delta_way = Math.Abs(Delta_way)
        Dim Delta_way_Secound As Double = 360 - Delta_way

        ' Equal range ends mean no limit, so the shortest path is used.
        If (Rotate_Range_To = Rotate_Range_From) Then
            Dome_Way_Angle = Delta_way
            ' Counts = degrees / (360 / counts per turn), rounded on assignment to Long; 110
            ' degrees at 3600 counts per turn gives 1100.
            Dome_Way_Counter = Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360)
            m_GoToAz_In_Range = True
            GoToAz_Cross_From_To_Limits = False
            Exit Function
        End If

        ' A target outside the shifted range returns True with no way set, so GoToAz_In_Range then
        ' reports False.
        If (GoToAzTemp > AzTo) Then GoToAz_Cross_From_To_Limits = True : GoTo End_GoToAz_Cross_From_To_Limits_Error

        Dim Dome_Rotate_Way_Length_First As Boolean = True
        ' The short way is rejected if it would pass an end of the shifted range: CW beyond AzTo,
        ' or CCW below 0. Rounding to four decimals stops floating-point residue from flagging a
        ' move that ends exactly on a limit.
        Dim CheckCW As Boolean = (((Math.Round(AzAct, 4) + Math.Round(Delta_way, 4)) > (Math.Round(AzTo, 4))) And (direction = CardIo.TDomeState.DomeRotateCW))
        Dim CheckCCW As Boolean = (((Math.Round(AzAct, 4) - Math.Round(Delta_way, 4)) < (Math.Round(0, 4))) And (direction = CardIo.TDomeState.DomeRotateCCW))

        If CheckCW Then
            Dome_Rotate_Way_Length_First = True
        ElseIf CheckCCW Then
            Dome_Rotate_Way_Length_First = True
        Else
            Dome_Rotate_Way_Length_First = False
        End If

        ' If the short way stays inside the range, it is used as it is.
        If Not Dome_Rotate_Way_Length_First Then
            Dome_Way_Angle = Delta_way
            Dome_Way_Counter = Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360)
            m_GoToAz_In_Range = True
            GoToAz_Cross_From_To_Limits = False
            Exit Function
        End If


        ' Otherwise the long way is taken, in the reverse direction. With a range of 0 to 270, Az
        ' 260 and GoToAz 10, the 110 degrees CW would reach 370, past 270, so the dome turns 250
        ' degrees CCW instead, which is 2500 counts at 3600 per turn.
        If Dome_Rotate_Way_Length_First = True Then
            Dome_Way_Angle = Delta_way_Secound
            Dome_Way_Counter = Dome_Way_Angle / (360 / My.Settings.Def_DomeAzCounterFor360)
            direction = Opisite_Direction(direction)
            m_GoToAz_In_Range = True
            GoToAz_Cross_From_To_Limits = False
            Exit Function
        Else
            GoToAz_Cross_From_To_Limits = True
            GoTo End_GoToAz_Cross_From_To_Limits_Error
        End If

End_GoToAz_Cross_From_To_Limits_Error:


    End Function


    ''' <summary>
    ''' When no range is set (both ends 0), the target counts as in range and direction is left
    ''' untouched. Otherwise direction receives the direction chosen by GoToAz_Cross_From_To_Limits,
    ''' and the result is that call's recorded success flag, not its return value.
    ''' </summary>
    Function GoToAz_In_Range(Az As Double, GoToAz As Double, ByRef direction As TDomeState) As Boolean

        If ((Rotate_Range_From = 0) And (Rotate_Range_To = 0)) Then
            GoToAz_In_Range = True
            Exit Function
        End If

        Dim Delta_way As Double, Dome_Way_Counter As Double

        GoToAz_Cross_From_To_Limits(Az, GoToAz, direction, Delta_way, Dome_Way_Counter)

        Return m_GoToAz_In_Range


    End Function

    Function RotateRange_Value_Sets() As Boolean
        ' A range counts as set when either end is nonzero; 0 to 0 means unrestricted.
        Dim res As Boolean = (Rotate_Range_From <> 0) Or (Rotate_Range_To <> 0)
        Return res
    End Function

    ReadOnly Property ErrorNum() As Integer
        Get
            Return card.ErrorNum
        End Get
    End Property

    ''' <summary>
    ''' Recomputes the raw power state on every read and stores it for PowerSoursceStatus_Get, so
    ''' this property must be read first. It starts from PowerOk, and a CardError.ErrorNum of 112
    ''' returns PowerOk without further checks. When enabled, a failure-sensor reading of 1, or
    ''' either battery voltage below the threshold, marks PowerFail.
    ''' </summary>
    ReadOnly Property PowerSoursceStatus_Set() As PowerStatus
        Get

            m_Power_Status = PowerStatus.PowerOk

            If (CardError.ErrorNum = 112) Then Return m_Power_Status

            If My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable Then
                If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Power_Failure_Sensor) = 1 Then m_Power_Status = PowerStatus.PowerFail
            End If

            If My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable Then

                If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage) < My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc Then m_Power_Status = PowerStatus.PowerFail
                If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage) < My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc Then m_Power_Status = PowerStatus.PowerFail

            End If

            Return m_Power_Status
        End Get
    End Property


    ''' <summary>
    ''' Debounces PowerFail. Each read that follows a Fail from PowerSoursceStatus_Set increments
    ''' the counter, and until the counter reaches the maximum the stored state is downgraded to
    ''' PowerGoToFail. For that reason, each Get must be preceded by a fresh Set; otherwise the
    ''' downgraded state resets the counter. With a maximum of 3, successive Set/Get pairs give
    ''' GoToFail, GoToFail, then Fail. The counter stays at the maximum while the failure persists
    ''' and returns to 0 on the first non-Fail state.
    ''' </summary>
    ReadOnly Property PowerSoursceStatus_Get() As PowerStatus
        Get

            If (m_Pover_Status_Counter < m_Power_Status_Counter_Max) Or (m_Power_Status <> PowerStatus.PowerFail) Then
                If (m_Power_Status = PowerStatus.PowerFail) Then
                    m_Pover_Status_Counter = m_Pover_Status_Counter + 1
                Else
                    m_Pover_Status_Counter = 0
                End If
            End If

            If ((m_Pover_Status_Counter >= m_Power_Status_Counter_Max) And (m_Power_Status = PowerStatus.PowerFail)) Then m_Power_Status = PowerStatus.PowerFail

            If ((m_Pover_Status_Counter < m_Power_Status_Counter_Max) And (m_Power_Status = PowerStatus.PowerFail)) Then m_Power_Status = PowerStatus.PowerGoToFail

            Return m_Power_Status
        End Get
    End Property

    Public Property Shutter_Counter(ByVal Shutter_Selector As Byte) As Long
        Get
            Return card.Shutter_Counter(Shutter_Selector)
        End Get
        Set(ByVal value As Long)
            card.Shutter_Counter(Shutter_Selector) = value
        End Set
    End Property

    ''' <summary>
    ''' The setter also copies the value to that shutter's setting and saves settings; selectors
    ''' other than 1 to 3 reach the card but no setting.
    ''' </summary>
    Public Property Shutter_Counter_MaxValue(ByVal Shutter_Selector As Byte) As Long
        Get
            Return card.Shutter_Counter_MaxValue(Shutter_Selector)
        End Get
        Set(ByVal value As Long)
            card.Shutter_Counter_MaxValue(Shutter_Selector) = value
            Select Case Shutter_Selector
                Case 1 : My.Settings.Def_Shutter_1_Counter_MaxValue = value
                Case 2 : My.Settings.Def_Shutter_2_Counter_MaxValue = value
                Case 3 : My.Settings.Def_Shutter_3_Counter_MaxValue = value
            End Select
            My.Settings.Save()
        End Set
    End Property

    ReadOnly Property Shutter_Counter_Get(ByVal Shutter_Selector As Byte) As Long
        Get
            Return (card.Shutter_Counter_Get(Shutter_Selector))
        End Get
    End Property

    ''' <summary>
    ''' Reads the same card value as Shutter_Counter, but waits for the command flag and holds it
    ''' during the read.
    ''' </summary>
    Public ReadOnly Property Shutter_Counter_Read(ByVal Shutter_Selector As Byte) As Long
        Get
            WaitForCommandEnd()
            mCommandInProgres = True
            Dim local_variable = card.Shutter_Counter(Shutter_Selector)
            mCommandInProgres = False
            Return (local_variable)
        End Get
    End Property

    Public Sub Shutter_Counter_Set(ByVal Shutter_Selector As Byte, value As Long)
        WaitForCommandEnd()
        mCommandInProgres = True
        card.Shutter_Counter(Shutter_Selector) = value
        mCommandInProgres = False
    End Sub

    ReadOnly Property Shutter_Degrees_Position(ByVal Shutter_Selector As Byte) As Double
        Get
            Return card.Shutter_Degrees_Position(Shutter_Selector)
        End Get
    End Property

    Property Check_Shutter_StartTime(ByVal Shutter_Selector As Integer) As Boolean
        Get
            Return m_Check_Shutter_StartTime(Shutter_Selector)
        End Get
        Set(ByVal value As Boolean)
            m_Check_Shutter_StartTime(Shutter_Selector) = value
        End Set
    End Property

    Property Check_Shutter_MoveTime(ByVal Shutter_Selector As Integer) As Boolean
        Get
            Return m_Check_Shutter_MoveTime(Shutter_Selector)
        End Get
        Set(ByVal value As Boolean)
            m_Check_Shutter_MoveTime(Shutter_Selector) = value
        End Set
    End Property

    Private Property DeltaT_Shutter_StartDelay(ByVal Shutter_Selector As Integer) As TimeSpan
        Get
            Return m_DeltaT_Shutter_StartDelay(Shutter_Selector)
        End Get
        Set(ByVal value As TimeSpan)
            m_DeltaT_Shutter_StartDelay(Shutter_Selector) = value
        End Set
    End Property

    Property timeCounter_Shutter_Start_Move(ByVal Shutter_Selector As Integer) As DateTime
        Get
            Return m_timeCounter_Shutter_Start_Move(Shutter_Selector)
        End Get
        Set(ByVal value As DateTime)
            m_timeCounter_Shutter_Start_Move(Shutter_Selector) = value
        End Set
    End Property

    ''Return sensor delay in Msec
    Private Property Def_Shutter_SensorDelay(ByVal Shutter_Selector As Integer) As Integer
        Get
            ' Selectors other than 1 to 3 give 0, which Check_Shutter treats as no start check.
            Select Case Shutter_Selector
                Case 1 : Return My.Settings.Def_Shutter_1_SensorDelay
                Case 2 : Return My.Settings.Def_Shutter_2_SensorDelay
                Case 3 : Return My.Settings.Def_Shutter_3_SensorDelay
            End Select
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' Each change is saved immediately.
            Select Case Shutter_Selector
                Case 1 : My.Settings.Def_Shutter_1_SensorDelay = value
                Case 2 : My.Settings.Def_Shutter_2_SensorDelay = value
                Case 3 : My.Settings.Def_Shutter_3_SensorDelay = value
            End Select
            My.Settings.Save()
        End Set
    End Property

    ''Return Max Opening Time
    Private Property Def_Shutter_MaxOpeningTime(ByVal Shutter_Selector As Integer) As Integer
        Get
            ' Check_Shutter compares this with elapsed seconds; a value of 0, which selectors
            ' outside 1 to 3 also get, disables the travel timeout.
            Select Case Shutter_Selector
                Case 1 : Return My.Settings.Def_Shutter_1_MaxOpeningTime
                Case 2 : Return My.Settings.Def_Shutter_2_MaxOpeningTime
                Case 3 : Return My.Settings.Def_Shutter_3_MaxOpeningTime
            End Select
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' Unlike the sensor delay setter, this setter does not save settings, so the change
            ' stays in memory until something else saves them.
            Select Case Shutter_Selector
                Case 1 : My.Settings.Def_Shutter_1_MaxOpeningTime = value
                Case 2 : My.Settings.Def_Shutter_2_MaxOpeningTime = value
                Case 3 : My.Settings.Def_Shutter_3_MaxOpeningTime = value
            End Select
        End Set
    End Property

    Private Property set_Shutter_Not_Start_Error(ByVal Shutter_Selector As Integer) As st_Errors
        Get
            ' Reading this property writes the shutter's not-start log entry and returns its error
            ' code; the setter does nothing. Other selectors log nothing and return the type's
            ' default value.
            Select Case Shutter_Selector
                Case 1 : log.AddToLog(103, DomeAzCounter, CStr(1101UI) + " Shutter " + Shutter_Selector.ToString + " Not Start") : Return st_Errors.Shutter_1_Not_Start
                Case 2 : log.AddToLog(106, DomeAzCounter, CStr(1110UI) + " Shutter " + Shutter_Selector.ToString + " Not Start") : Return st_Errors.Shutter_2_Not_Start
                Case 3 : log.AddToLog(109, DomeAzCounter, CStr(1120UI) + " Shutter " + Shutter_Selector.ToString + " Not Start") : Return st_Errors.Shutter_3_Not_Start
            End Select
        End Get
        Set(ByVal value As st_Errors)
        End Set
    End Property

    Private Property set_Shutter_Open_Too_Long_Error(ByVal Shutter_Selector As Integer) As st_Errors
        Get
            ' Same pattern as the not-start property, for the opening timeout.
            Select Case Shutter_Selector
                Case 1 : log.AddToLog(104, DomeAzCounter, CStr(1102UI) + " Shutter " + Shutter_Selector.ToString + " Open to long") : Return st_Errors.Shutter_1_Open_To_Long
                Case 2 : log.AddToLog(107, DomeAzCounter, CStr(1111UI) + " Shutter " + Shutter_Selector.ToString + " Open to long") : Return st_Errors.Shutter_2_Open_To_Long
                Case 3 : log.AddToLog(110, DomeAzCounter, CStr(1121UI) + " Shutter " + Shutter_Selector.ToString + " Open to long") : Return st_Errors.Shutter_3_Open_To_Long
            End Select
        End Get
        Set(ByVal value As st_Errors)
        End Set
    End Property

    Private Property set_Shutter_Close_Too_Long_Error(ByVal Shutter_Selector As Integer) As st_Errors
        Get
            ' Same pattern as the not-start property, for the closing timeout.
            Select Case Shutter_Selector
                Case 1 : log.AddToLog(105, DomeAzCounter, CStr(1103UI) + " Shutter " + Shutter_Selector.ToString + " Close to long") : Return st_Errors.Shutter_1_Close_To_Long
                Case 2 : log.AddToLog(108, DomeAzCounter, CStr(1112UI) + " Shutter " + Shutter_Selector.ToString + " Close to long") : Return st_Errors.Shutter_2_Close_To_Long
                Case 3 : log.AddToLog(111, DomeAzCounter, CStr(1122UI) + " Shutter " + Shutter_Selector.ToString + " Close to long") : Return st_Errors.Shutter_3_Close_To_Long
            End Select
        End Get
        Set(ByVal value As st_Errors)
        End Set
    End Property
    ''' <summary>
    ''' Polling watchdog for one shutter. When a move starts, the caller sets
    ''' timeCounter_Shutter_Start_Move and arms Check_Shutter_StartTime and Check_Shutter_MoveTime,
    ''' then calls this repeatedly.
    ''' </summary>
    Sub Check_Shutter(ByVal Shutter_Selector As Integer, ScriptName As String)

        ' Start check: if the shutter has not left its starting input within
        ' Def_Shutter_SensorDelay milliseconds, the check is disarmed, the not-start error is
        ' recorded in DriverError and the shutter is stopped. A delay of 0 disables the check.
        ' With a 2000 ms delay, a call 2.5 s after the start fires it.
        If (Me.Check_Shutter_StartTime(Shutter_Selector)) Then

            Me.DeltaT_Shutter_StartDelay(Shutter_Selector) = Now.Subtract(Me.timeCounter_Shutter_Start_Move(Shutter_Selector))


            If (Me.DeltaT_Shutter_StartDelay(Shutter_Selector).TotalMilliseconds > Me.Def_Shutter_SensorDelay(Shutter_Selector)) Then
                If (Me.Def_Shutter_SensorDelay(Shutter_Selector) > 0) Then
                    Me.Check_Shutter_StartTime(Shutter_Selector) = False
                    DriverError.ErrorNum = Me.set_Shutter_Not_Start_Error(Shutter_Selector)
                    Me.Shutter_Stop(Shutter_Selector) = CheckState.Checked
                End If
            End If

        End If


        ' The start check is disarmed once the shutter is opening with its close input unchecked,
        ' or closing with its open input unchecked.
        If ((card.Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpening) And (card.Shutter_Inp_Close_Get(Shutter_Selector) = CheckState.Unchecked)) Then Me.Check_Shutter_StartTime(Shutter_Selector) = False
        If ((card.Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClosing) And (card.Shutter_Inp_Open_Get(Shutter_Selector) = CheckState.Unchecked)) Then Me.Check_Shutter_StartTime(Shutter_Selector) = False

        ' Travel check: once more than Def_Shutter_MaxOpeningTime seconds have passed, a shutter
        ' still opening or closing gets the matching too-long error and is stopped; a value of 0
        ' disables this. The flag stays armed here.
        If (Me.Check_Shutter_MoveTime(Shutter_Selector)) Then
            If (Now.Subtract(Me.timeCounter_Shutter_Start_Move(Shutter_Selector)).TotalSeconds > Me.Def_Shutter_MaxOpeningTime(Shutter_Selector)) Then
                If (Me.Def_Shutter_MaxOpeningTime(Shutter_Selector) > 0) Then
                    If (card.Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpening) Then
                        DriverError.ErrorNum = Me.set_Shutter_Open_Too_Long_Error(Shutter_Selector)
                        Me.Shutter_Stop(Shutter_Selector) = CheckState.Checked
                    End If

                    If (card.Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClosing) Then
                        DriverError.ErrorNum = Me.set_Shutter_Close_Too_Long_Error(Shutter_Selector)
                        Me.Shutter_Stop(Shutter_Selector) = CheckState.Checked
                    End If

                End If
            End If


        End If

        ' The travel check is disarmed once the shutter named by the current DomeAction has
        ' reached the end state that action asks for.
        If (((DomeAction = Action_Command.Shutter_1_Close) And (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClose))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False
        If (((DomeAction = Action_Command.Shutter_2_Close) And (card.Shutter_State(2) = CardIo.TShutterState.ShutterIsClose))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False

        If (((DomeAction = Action_Command.Shutter_3_Close) And (card.Shutter_State(3) = CardIo.TShutterState.ShutterIsClose))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False

        If (((DomeAction = Action_Command.Shutter_1_Open) And (card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpen))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False
        If (((DomeAction = Action_Command.Shutter_2_Open) And (card.Shutter_State(2) = CardIo.TShutterState.ShutterIsOpen))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False
        If (((DomeAction = Action_Command.Shutter_3_Open) And (card.Shutter_State(3) = CardIo.TShutterState.ShutterIsOpen))) Then Me.Check_Shutter_MoveTime(Shutter_Selector) = False

    End Sub

    ''' <summary>
    ''' The setter writes both the settings and the driver profile but does not call Save.
    ''' </summary>
    Property DomeAzCounterFor360() As Long
        Get
            Return My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(ByVal value As Long)
            My.Settings.Def_DomeAzCounterFor360 = value
            DomeProfile.WriteValue(csDriverID, "Def_DomeAzCounterFor360", My.Settings.Def_DomeAzCounterFor360)

        End Set
    End Property

    ''' <summary>
    ''' After the card's own calibration, its counts-per-turn value is copied into settings, which
    ''' are not saved here.
    ''' </summary>
    Sub FullSystemCal(ScriptName As String)
        card.FullSystemCal(ScriptName)
        My.Settings.Def_DomeAzCounterFor360 = card.DomeAzCounterFor360
    End Sub


    ''' <summary>
    ''' The table is allocated here from the calibration-step setting and reallocated only by
    ''' DomeInertia_Table_Load; entry i holds the counts measured for a commanded move of i counts.
    ''' </summary>
    Public Dome_Inertia_Table_MaxSteps As Long = My.Settings.Def_Dome_Inertia_Calibration_Steps
    ''' <summary>
    ''' Default table file, in the parent of the application directory.
    ''' </summary>
    Public Dome_Inertia_Table_FileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) + "\MiveVia_DomeInertia_Table.txt"
    Public Dome_Inertia_Table(Dome_Inertia_Table_MaxSteps - 1) As Long
    ''' <summary>
    ''' Decides whether DomeRotate uses the table. It is set by DomeInertia_Table_Load when the file
    ''' exists and cleared when calibration starts.
    ''' </summary>
    Public Dome_Inertia_Table_Exists As Boolean
    Public Dome_Inertia_Current_Step As Long = 0

    ''' <summary>
    ''' Measures how far the dome actually moves when commanded a given number of counts in one
    ''' direction. The command goes straight to card.DomeRotate, bypassing the inertia trim in
    ''' DomeRotate. If DomeAction has been set to Dome_Do_Nothing, it returns Nothing, which is 0
    ''' for Long.
    ''' </summary>
    Private Function myDome_Calibrate_Dome_Inertia_Get_Counter(steps As Long, direction As CardIo.TDomeState, previousStepValue As Long, ScriptName As String) As Long

        Dim counter As Integer = 0


        While True

            If (DomeAction = Action_Command.Dome_Do_Nothing) Then Return Nothing

            Dome_Inertia_Current_Step = steps

            SaveStartMovePosition()
            Dim LocalStartRotateCounter = DomeRotateCounter
            Pause_Soft(My.Settings.Def_DomeStopPause)

            card.DomeRotate(direction, steps)

            Wait_For_Dome_Stop(ScriptName)

            Dim LocalEndRotateCounter = DomeRotateCounter
            Dim LocalDeltaRotate = LocalEndRotateCounter - LocalStartRotateCounter
            ' Requests of 1 and 2 counts are recorded as exactly that many, whatever was measured.
            If (steps = 1) Then LocalDeltaRotate = 1
            If (steps = 2) Then LocalDeltaRotate = 2

            ' A result is accepted when it exceeds the previous step's result by 0 to 8 counts.
            ' Otherwise the dome is turned back by the measured amount and the step is retried;
            ' after four retries, making five attempts, the last measurement is accepted anyway.
            ' With a previous value of 20, a measurement of 31 is retried and one of 25 is
            ' accepted.
            Dim LocalTest = LocalDeltaRotate - previousStepValue
            If (((LocalTest > 8) Or (LocalTest < 0)) And (counter < 4)) Then
                counter = counter + 1


                Dim rev_direction As CardIo.TDomeState
                rev_direction = Opisite_Direction(direction)

                card.DomeRotate(rev_direction, Math.Abs(LocalDeltaRotate))

                Pause_Soft(1000)
                Wait_For_Dome_Stop(ScriptName)


                DomeAction_List_Log_Add(Action_Command_To_Txt(DomeAction, "", "") + " : " + "Error", "", "")

            Else
                log.AddToLog(11, steps, LocalStartRotateCounter.ToString + " | " + LocalDeltaRotate.ToString + " | " + (LocalDeltaRotate - steps).ToString + " | " + LocalTest.ToString)
                DomeAction_List_Log_Add(Action_Command_To_Txt(DomeAction, "", ""), "", "")
                Return LocalDeltaRotate
            End If

        End While

    End Function
    ''' <summary>
    ''' Builds the inertia table by commanding CCW moves of 0, 1, 2 and more counts and recording
    ''' what each one produced. While it runs, the counter limits are widened fivefold and saved,
    ''' the card is reopened, and the position-compare precision is loosened to 50. Both the normal
    ''' path and an abort restore these values. Only normal completion saves and reloads the table,
    ''' derotates the dome and reopens the card again.
    ''' </summary>
    Sub Calibrate_Dome_Inertia_Top(ScriptName As String)

        Dim i As Integer = 0


        Dim DomePositionComparePrecisionTemp = DomePositionComparePrecision
        Dim CounterMaxTemp = My.Settings.Def_DomeAzCounter_Max
        Dim CounterMinTemp = My.Settings.Def_DomeAzCounter_Min

        My.Settings.Def_DomeAzCounter_Max = My.Settings.Def_DomeAzCounter_Max * 5
        My.Settings.Def_DomeAzCounter_Min = My.Settings.Def_DomeAzCounter_Min * 5
        My.Settings.Save()

        card.CardOpen(Get_Card_Type_From_Settings_Top)

        DomePositionComparePrecision = 50

        Dome_Inertia_Table_MaxSteps = My.Settings.Def_Dome_Inertia_Calibration_Steps
        Dome_Inertia_Table_Exists = False
        Dome_Inertia_Current_Step = 0

        DomeAction = Action_Command.Dome_GoToAzPosition
        ' Each run starts from 10 below the home position.
        myDome_GoTo_Top(My.Settings.Def_DomeHomePosition - 10, ScriptName)
        Pause_Soft(My.Settings.Def_DomeStopPause)
        Wait_For_Dome_Stop(ScriptName)


        DomeAction = Action_Command.Dome_Calibrate_Motor_Inertia
        Mode = Action_Mode.Calibrate_Dome_Inertia
        Dim Delta_Rotate = 0
        Dim Prev_Step_Value = 0


        For i = 0 To Dome_Inertia_Table_MaxSteps - 1

            ' An abort through DomeAction restores the saved precision and limits, then returns
            ' without saving the table or reopening the card. A Dome_Stop mode only leaves the
            ' loop, and what was measured is still saved.
            If DomeAction = Action_Command.Dome_Do_Nothing Then
                DomePositionComparePrecision = DomePositionComparePrecisionTemp
                My.Settings.Def_DomeAzCounter_Max = CounterMaxTemp
                My.Settings.Def_DomeAzCounter_Min = CounterMinTemp
                My.Settings.Save()
                Return
            End If

            DomeAction = Action_Command.Dome_Calibrate_Motor_Inertia
            Dim Step_Value = myDome_Calibrate_Dome_Inertia_Get_Counter(i, CardIo.TDomeState.DomeRotateCCW, Prev_Step_Value, ScriptName)

            Dome_Inertia_Table(i) = Step_Value
            Prev_Step_Value = Step_Value

            Delta_Rotate = Delta_Rotate + i


            If Not My.Settings.Def_Dome_Inertia_Disable_Derotate Then
                ' Unless disabled, once the rotate counter passes half a turn, the dome is
                ' derotated and returned to the start position before the next step, which brings
                ' the rotate counter back down.
                If (Math.Abs(DomeRotateCounter) > My.Settings.Def_DomeAzCounterFor360 / 2) Then
                    DomeAction = Action_Command.Dome_Derotate
                    myDome_Derotate_Top(ScriptName)
                    Wait_For_Dome_Stop(ScriptName)
                    DomeAction = Action_Command.Dome_GoToAzPosition
                    myDome_GoTo_Top(My.Settings.Def_DomeHomePosition - 10, ScriptName)
                    Wait_For_Dome_Stop(ScriptName)
                    Pause_Soft(1000)
                    Delta_Rotate = 0
                    If Mode = Action_Mode.Dome_Stop Then Exit For
                End If
            End If

            If Mode = Action_Mode.Dome_Stop Then Exit For

        Next

        Pause_Soft(2000)

        Wait_For_Dome_Stop(ScriptName)


        ' The table is written, then loaded back through DomeInertia_Table_Load, which decides
        ' Dome_Inertia_Table_Exists.
        DomeInertia_Table_Save(Dome_Inertia_Table_FileName)
        DomeInertia_Table_Load(Dome_Inertia_Table_FileName)

        DomeAction = Action_Command.Dome_Derotate
        myDome_Derotate_Top(ScriptName)
        Pause_Soft(4000)
        Wait_For_Dome_Stop(ScriptName)

        DomePositionComparePrecision = DomePositionComparePrecisionTemp

        My.Settings.Def_DomeAzCounter_Max = CounterMaxTemp
        My.Settings.Def_DomeAzCounter_Min = CounterMinTemp
        My.Settings.Save()

        card.CardOpen(Get_Card_Type_From_Settings_Top)

        Mode = Action_Mode.Dome_Do_Nothing

    End Sub


    ''' <summary>
    ''' Writes to the path that log.GetLogFileName derives from the given name. Any previous file is
    ''' deleted, then one row per step is appended, holding the index and the value, each padded and
    ''' followed by a semicolon: step 5 with value 12 gives "5  ; 12        ; ".
    ''' </summary>
    Sub DomeInertia_Table_Save(Dome_Inertia_Table_FileName As String)

        Dim DomeCalibrationLogFileName = log.GetLogFileName(Dome_Inertia_Table_FileName)

        If (My.Computer.FileSystem.FileExists(DomeCalibrationLogFileName)) Then My.Computer.FileSystem.DeleteFile(DomeCalibrationLogFileName)

        Dim line As String
        Dim i As Long = 0
        For i = 0 To Dome_Inertia_Table_MaxSteps - 1

            line = Dome_Inertia_Table(i).ToString
            My.Computer.FileSystem.WriteAllText(DomeCalibrationLogFileName, i.ToString.PadRight(3) + "; " + line.PadRight(10) + "; " + vbCrLf, True)

        Next

    End Sub

    Sub DomeInertia_Table_Load(Dome_Inertia_Table_FileName As String)

        ' An empty name falls back to log.GetLogFileName of the default file name, and a step
        ' count of zero falls back to the setting.
        If (Dome_Inertia_Table_FileName = "") Then Dome_Inertia_Table_FileName = log.GetLogFileName(DefaultProgramDomeInertiaTableFileName)

        If Dome_Inertia_Table_MaxSteps = 0 Then Dome_Inertia_Table_MaxSteps = My.Settings.Def_Dome_Inertia_Calibration_Steps

        ' The array is reallocated even when the file is missing; it is then all zeros, and
        ' Dome_Inertia_Table_Exists stays False.
        ReDim Dome_Inertia_Table(Dome_Inertia_Table_MaxSteps - 1)

        Dim FileName As String = Dome_Inertia_Table_FileName

        Dome_Inertia_Table_Exists = False
        If (My.Computer.FileSystem.FileExists(FileName)) Then
            Dome_Inertia_Table_Exists = True
            Dim inFile As String = My.Computer.FileSystem.ReadAllText(FileName)
            If m_Weather Is Nothing Then m_Weather = New Weather ' its reader is used below; a stopped driver cleared it
            Dim i As Long = 0

            For i = 0 To Dome_Inertia_Table_MaxSteps - 1

                ' The two reads per row follow the "index; value;" layout written by
                ' DomeInertia_Table_Save, and only the second is stored. Exists is already True
                ' once the file is found, whatever the parse yields.
                Dim SingleLine = m_Weather.ReadNextSemiColonValue(inFile)
                Dim StepNumberTxt = m_Weather.ReadNextSemiColonValue(inFile)

                Dome_Inertia_Table(i) = My_CDbl(StepNumberTxt, "TempDecimal", "TempGroup")

            Next

        End If

    End Sub


    Property Card_Was_Reseted() As Byte
        Get
            Return card.Card_Was_Reseted
        End Get
        Set(ByVal value As Byte)
            card.Card_Was_Reseted = value
        End Set
    End Property

    Sub Read_InternalSensors()
        card.Read_InternalSensors()
    End Sub


End Class
