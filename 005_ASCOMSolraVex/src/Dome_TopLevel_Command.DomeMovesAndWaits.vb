' Watches and drives the dome rotation and shutters through the shared `card` object and the
' module-level state (`DomeAction`, `Mode`, `DriverError`, counters). User and script requests
' such as GoTo, Park, sync toggles and stops are turned into `TDomeAction` entries on
' `DomeAction_List`, and each command is logged. `_DomeCommands` takes one entry per call and runs
' it, then applies rotation limits and the active sync mode. `CheckDome_Movments` checks for slow
' rotation, weather, shutter power and errors. The wait helpers poll the card until it reaches a
' state and give up early when `Dome_Emergency_Stop_Check` reports that the current action was
' cancelled.
Option Strict Off
Option Explicit On
Partial Module Dome_TopLevel_Command

    Friend Sub CheckDome_Movments(ScriptName As String)
        '*** Check Shutters Motions
        Dim sw1, sw2, sw3 As Long
        sw1 = card.Shutter_Counter(1)
        sw2 = card.Shutter_Counter(2)
        sw3 = card.Shutter_Counter(3)

        ' While the shutters are opening, the session timestamp is moved forward on every pass, so
        ' it ends up holding the time of the last pass in which they were still opening.
        If GetAllShuttersStatus() = CardIo.TShutterState.ShutterIsOpening Then
            Timer_Session_Start = Now ' Define Shutter Session
        End If
        Shutters_Event_Errors_Set()

        card.Check_Shutter(1, ScriptName)
        card.Check_Shutter(2, ScriptName)
        card.Check_Shutter(3, ScriptName)

        ' These rotation-interrupted and reactivation codes are treated as transient. The pending
        ' action is dropped and the error cleared before `Shutters_Event_Errors_Close_Shutter`
        ' runs at the end of this pass.
        If DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Interrupted Or DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Interrupted_CW Or DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Interrupted_CCW Or DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Reactivation Or DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Reactivation_CW Or DriverError.ErrorNum = st_Errors.Dome_Motor_Rotation_Reactivation_CCW Or DriverError.ErrorNum = st_Errors.Rotation_Reactivation Or DriverError.ErrorNum = st_Errors.Rotation_Reactivation_CW Or DriverError.ErrorNum = st_Errors.Rotation_Reactivation_CCW Then
            DomeAction = Action_Command.Dome_Do_Nothing
            DriverError.ErrorNum = 0
        End If
        ' The too-slow error is raised further down in this same method, so a stall found on one
        ' call stops the dome on the next call, and the error is then cleared.
        If DriverError.ErrorNum = st_Errors.Dome_Rotate_Too_Slow Then
            Ascom_Dome_Stop_Top(ScriptName)
            DriverError.ErrorNum = 0
        End If

        'Check Shutter Move For Dome Errors
        If DateTime.Now.Subtract(timeCounterMoveStart).TotalSeconds > My.Settings.Def_Rotate_TimeCheck And My.Settings.Def_Rotate_TimeCheck Then
            timeCounterMoveStart = Now
            If card.DomeRotateCCW = CheckState.Checked Or card.DomeRotateCW = CheckState.Checked Then
                Dim TempCounter As Long = DomeAzCounter
                ' The dome must move at least `Def_RotateMinDelta` counts per interval while a
                ' rotate flag is set. For example, with a delta of 10, a start of 500 and a
                ' counter now at 505, the difference of 5 is too small and the error is raised.
                ' Otherwise the baseline advances to the current counter.
                If Math.Abs(TempCounter - CounterMoveStart) < My.Settings.Def_RotateMinDelta Then
                    DriverError.ErrorNum = st_Errors.Dome_Rotate_Too_Slow
                    log.AddToLog(Action_Command.Info_Dome_Rotate_To_Slow, DomeAzCounter, DriverError.ErrorNum & " Dome Rotate To Slow")
                Else
                    CounterMoveStart = TempCounter
                End If
            End If
        End If

        'Check Weather And SyncWind
        If Not card Is Nothing Then
            ' With weather protection on, an average wind above the limit forces wind sync. Once
            ' the wind drops, wind sync is cleared and a do-nothing command is queued to end the
            ' wind-driven motion.
            If card.WeatherProtect = CheckState.Checked Then
                If m_Weather.HW_WindSpeed_Average > My.Settings.Def_WeatherHiWindSpeed Then
                    card.WindSync = CheckState.Checked
                Else
                    If card.WindSync = CheckState.Checked Then
                        card.WindSync = CheckState.Unchecked
                        DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", ScriptName)
                    End If
                End If

                ' Check Bad Weather
                If m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad Then
                    If GetAllShuttersStatus() <> CardIo.TShutterState.ShutterIsOpening Then
                        DriverError.ErrorNum = st_Errors.Shutters_Close_On_Bad_Weather
                    End If
                End If
            End If
        End If
        '=====================================================================================================================================================
        '*** Test Shutter Power
        If My.Settings.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds > 0 Then
            ' A zero interval disables the link check. Otherwise the shutter link reading is
            ' sampled at most once per interval, and a value under the minimum is logged as a card
            ' cold restart and flagged as an error.
            If DateTime.Now.Subtract(Timer_Shutter_Link).TotalSeconds > My.Settings.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds Then
                Timer_Shutter_Link = Now
                If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) < My.Settings.Def_Shutter_Link_Minimal_Value Then
                    log.AddToLog(Action_Command.Dome_Card_Was_Reseted, DomeAzCounter, "Card Cold Restart")
                    DriverError.ErrorNum = st_Errors.Card_Was_Reseted
                End If
            End If
        End If

        ' Runs after every check above has had the chance to set `DriverError` during this pass.
        Shutters_Event_Errors_Close_Shutter(ScriptName)

        '***** Daily Scripts *****
        If My.Settings.Def_Daily_Activate_Daily_Scripts = True Then Daily_Operation_Processor(ScriptName) ' Daily Scripts
    End Sub

    ''' <summary>
    ''' Reads the rotate counter from the card, and the card updates `direction` through `ByRef`.
    ''' From the counter it derives `DomeAz` and the park flag. The return value is 0 both when no
    ''' card exists and after a normal read; card errors are left in `CardError.ErrorNum`.
    ''' </summary>
    Public Function GetDomeMoveDirectionAndDomeAzPosition(ByRef direction As CardIo.TDomeState) As Integer
        Dim CardErrorCode As Integer
        Dim DiffCounter As Integer

        If MiveViaUSB_cardExists_Top(card) = False Then Return 0

        CardErrorCode = 0
        '*** Get Card Commands ***
        DomeRotateCounter = card.CardRotateCounter_Get(CardError.ErrorNum, direction)
        DomeAzCounter = DomeRotateCounter
        DomeAz = Dome_TopLevel_Command.GetDomeAzPosition(DomeAzCounter)
        DomeAtPark = card.GetDomeAtpark()

        ' The absolute difference is added, so movement in either direction increases
        ' `DomeAzCounter_DomeWay`, the running total of counts travelled.
        DiffCounter = DAz(DomeAzCounterOld, DomeAzCounter)
        DomeAzCounter_DomeWay = DomeAzCounter_DomeWay + Math.Abs(DiffCounter)
        DomeAzCounterOld = DomeAzCounter
        Return CardErrorCode
    End Function

    ''' <summary>
    ''' Called repeatedly as the command processor. Each call takes at most one queued command,
    ''' oldest first, then applies the rotation-limit guard and the sync mode. Any exception is
    ''' caught and discarded, so the next call starts again from the queue.
    ''' </summary>
    Public Sub _DomeCommands()
        Dim param1, param2, ScriptInfo As String
        param1 = ""
        param2 = ""
        ScriptInfo = ""
        Const ScriptName = "Dome_Command_Processor"

        Try
            If DomeAction_List.Count > 0 Then
                DomeAction = DomeAction_List(0).dome_action_command
                param1 = DomeAction_List(0).param1
                param2 = DomeAction_List(0).param2
                ScriptInfo = DomeAction_List(0).ScriptInfo

                ' The entry is removed before it runs, so a command that throws is not retried.
                DomeAction_List.RemoveAt(0)
                _Top_DomeCommand_With_Parameters(DomeAction, param1, param2, ScriptInfo)
            Else
                DomeAction = Action_Command.Dome_Do_Nothing
            End If

            '*** Rotate Protection CCW & CW ***
            If Not card Is Nothing Then
                If card.DomeRotateCCW Then Dome_Rotate_Out_Off_Limits(Action_Command.Dome_Rotate_CCW, ScriptName)
                If card.DomeRotateCW Then Dome_Rotate_Out_Off_Limits(Action_Command.Dome_Rotate_CW, ScriptName)
            End If

            '*** Check Sync Modes ***
            If Not card Is Nothing Then
                ' The checks run in order, so when several sync flags are set, wind wins over sky
                ' and sky over scope. While the scope is slewing, `Mode` keeps its previous value.
                If card.ScopeSync = CheckState.Checked And Not Slewing() Then Mode = Action_Mode.Sync_With_Scope
                If card.TrackSky = CheckState.Checked And Not Slewing() Then Mode = Action_Mode.Sync_With_Sky
                If card.WindSync = CheckState.Checked And Not Slewing() Then Mode = Action_Mode.Sync_With_Wind
            End If

            '*** Dome Sync Additional Functions ***
            Select Case Mode
                Case Action_Mode.Sync_With_Scope
                    myDome_Sync_Scope_Top(CheckState.Checked, ScriptName)
                Case Action_Mode.Sync_With_Sky
                    myDome_Sync_Sky_Top(ScriptName)
                Case Action_Mode.Sync_With_Wind
                    myDome_Sync_Wind_Top(ScriptName)
            End Select

        Catch ex As Exception
        End Try
    End Sub

    Public Function Mode_To_Txt(ByVal mode As Action_Mode) As String
        Dim CommandTxt As String
        CommandTxt = ""

        ' Example: `Sync_With_Scope` becomes "Sync With Scope". `Dome_GoToAzPosition` becomes
        ' "GoToAzPosition" once "Dome" is removed and the leading space trimmed.
        CommandTxt = [Enum].GetName(GetType(Action_Mode), mode).Replace("_", " ").Replace("Dome", "").Trim
        If mode = Action_Mode.Dome_Do_Nothing Then CommandTxt = "Waiting For Command"

        Return CommandTxt
    End Function

    Public Sub Setup_Dialog_Open()
        DomeAction_List_Log_Add("Open Config Window")
        ' A new `Config` form is created on each call. `ShowDialog` blocks the caller until the
        ' form closes.
        setupForm = New Config
        setupForm.TopMost = True
        setupForm.ShowDialog()
    End Sub

    Public Sub Setup_Dialog_Close()
        DomeAction_List_Log_Add("Close Config Window")
        ' The form may already be gone, so `Nothing` is tolerated, and the field is always reset
        ' afterwards.
        If Not setupForm Is Nothing Then
            setupForm.Close()
        End If
        setupForm = Nothing
    End Sub

    '*** Weather Protection ***
    Public Sub myDome_Weather_Protect_Click(ByVal RelayState As CheckState, ScriptName As String)

        ' Queues the relay command for the processor and sets `Mode` at once, then pauses briefly
        ' before returning.
        Select Case RelayState
            Case CheckState.Checked
                DomeAction_List_Add_Command(Action_Command.Dome_Weather_Protect_On, "", "", ScriptName)
                Mode = Action_Mode.Weather_Protect
            Case CheckState.Unchecked
                DomeAction_List_Add_Command(Action_Command.Dome_Weather_Protect_Off, "", "", ScriptName)
                Mode = Action_Mode.Dome_Do_Nothing
        End Select

        Call Pause_Soft(500)
    End Sub

    '*** Set Sync With Telescope ***
    Public Sub MyDome_ScopeSync_Click(ByVal RelayState As CheckState, ScriptName As String)
        Select Case RelayState
            Case CheckState.Checked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_On, "", "", ScriptName)
                Mode = Action_Mode.Sync_With_Scope
            Case CheckState.Unchecked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithScope_Off, "", "", ScriptName)
                Mode = Action_Mode.Dome_Do_Nothing
                ' Unlike the other toggle handlers, turning scope sync off also resets the current
                ' `DomeAction`, which ends waits that watch for `Dome_Do_Nothing`.
                DomeAction = Action_Command.Dome_Do_Nothing
        End Select

        Call Pause_Soft(200)
    End Sub

    '*** Set Sync With Wind ***
    Public Sub myDome_WindSync_Click(ByVal RelayState As CheckState, ScriptName As String)
        Select Case RelayState
            Case CheckState.Checked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithWind_On, "", "", ScriptName)
                Mode = Action_Mode.Sync_With_Wind
            Case CheckState.Unchecked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithWind_Off, "", "", ScriptName)
                Mode = Action_Mode.Dome_Do_Nothing
        End Select

        Call Pause_Soft(500)
    End Sub

    '*** Set Sync With Sky ***
    Public Sub myDome_TrackSky_Click(ByVal RelayState As CheckState, ScriptName As String)
        ' The start azimuth is captured on both check and uncheck.
        TrackSkyStartAz = DomeAz
        Select Case RelayState
            Case CheckState.Checked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithSky_On, "", "", ScriptName)
                Mode = Action_Mode.Sync_With_Sky
            Case CheckState.Unchecked
                DomeAction_List_Add_Command(Action_Command.Dome_SyncWithSky_Off, "", "", ScriptName)
                Mode = Action_Mode.Dome_Do_Nothing
        End Select

        Call Pause_Soft(500)
    End Sub

    '*** Set Dome GoToAz Manually ***
    Public Sub MyDome_GoTo(GoToAz As String, ScriptName As String)
        Dim iType As Double
        ' The number is parsed with the configured separators and then passed as the string
        ' `param1` through implicit conversion, which `Option Strict Off` allows.
        iType = My_CDbl(GoToAz, temp_DecimalSeparator, temp_GroupSeparator)
        DomeGoToAz = iType
        DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, iType, "", ScriptName)
        Mode = Action_Mode.Dome_GoToAzPosition ' GoTo
    End Sub

    '*** Stop Dome ***
    Public Sub myDome_StopDome_Click(ScriptName As String)
        ' Setting `DomeAction` to `Dome_Stop` right away makes `Dome_Emergency_Stop_Check` return
        ' `True`, so any running wait loop aborts before the queued stop is even processed.
        Mode = Action_Mode.Dome_Stop
        DomeAction = Action_Command.Dome_Stop
        DomeAction_List_Add_Command(Action_Command.Dome_Stop, "", "", ScriptName)
        Mode = Action_Mode.Dome_Do_Nothing
    End Sub

    '*** Stop Shutter ***
    Public Sub myDome_StopShutter_Click(ScriptName As String)
        Mode = Action_Mode.Shutter_Ascom_Stop
        ' Setting `DomeAction` to do-nothing also satisfies the emergency check, so current dome
        ' waits end as well.
        DomeAction = Action_Command.Dome_Do_Nothing
        DomeAction_List_Add_Command(Action_Command.Shutter_Ascom_Stop, "", "", ScriptName)
        Mode = Action_Mode.Dome_Do_Nothing
    End Sub

    ''' <summary>
    ''' Accepts a keyword or an azimuth. Commas, dots and spaces all become the culture decimal
    ''' separator, so "Find Home" is matched as "Find" &amp; d &amp; "Home". A trailing + or - makes
    ''' the value relative to `DomeAz`: with `DomeAz` at 100, "15+" gives 115 and "15-" gives 85.
    ''' </summary>
    Public Sub GoToList(s As String, ScriptName As String)
        Dim d As String
        Dim iType As Double = 0
        Dim StrSign As String
        Dim current_culture_NumberFormat As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        d = current_culture_NumberFormat.NumberFormat.NumberDecimalSeparator()
        s = s.Replace(",", d)
        s = s.Replace(".", d)
        s = s.Replace(" ", d)
        s = s.Trim()
        ' An empty string becomes "000" so that reading the last character below has something to
        ' read.
        If s = "" Then s = "000"

        StrSign = ""
        StrSign = s.Substring(s.Length - 1, 1)
        If StrSign = "+" Then s = DomeAz + My_CDbl(s.Substring(0, s.Length - 1), temp_DecimalSeparator, temp_GroupSeparator)
        If StrSign = "-" Then s = DomeAz - My_CDbl(s.Substring(0, s.Length - 1), temp_DecimalSeparator, temp_GroupSeparator)

        Try
            Select Case s
                Case "Find" & d & "Home"
                    ' The confirmation is asked only when the shutter is not cable-powered. Cancel
                    ' returns without queuing anything.
                    If Not My.Settings.Def_Shutter_Powered_By_Cable Then
                        If My_Msg_Box("This function can rotate dome out of the limits range.", MsgBoxStyle.OkCancel, "") <> MsgBoxResult.Ok Then Return
                    End If
                    ' The Pre and Post scripts run around queuing the command, not around the move
                    ' itself, because queuing only adds the command to the list.
                    ExecuteScript_PreSet("Dome FindHome - Pre")
                    Mode = Action_Mode.Dome_FindHome ' FindHome
                    DomeAction_List_Add_Command(Action_Command.Dome_FindHome, "", "", ScriptName)
                    ExecuteScript_PreSet("Dome FindHome - Post")
                Case "GoTo" & d & "Home"
                    ExecuteScript_PreSet("Dome Home - Pre")
                    iType = My.Settings.Def_DomeHomePosition
                    DomeGoToAz = My_CDbl(iType, temp_DecimalSeparator, temp_GroupSeparator)
                    Mode = Action_Mode.Dome_GoToHomePosition ' GoToHome
                    DomeAction_List_Add_Command(Action_Command.Dome_GoToHomePosition, iType, "", ScriptName)
                    ExecuteScript_PreSet("Dome Home - Post")
                Case "Park"
                    ExecuteScript_PreSet("Dome Park - Pre")
                    iType = My.Settings.Def_DomeParkPosition
                    DomeGoToAz = My_CDbl(iType, temp_DecimalSeparator, temp_GroupSeparator)
                    Mode = Action_Mode.Dome_GoToParkPosition ' GoToPark
                    DomeAction_List_Add_Command(Action_Command.Dome_GoToParkPosition, iType, "", ScriptName)
                    ExecuteScript_PreSet("Dome Park - Post")
                Case "Derotate" ' GoToDerotate
                    Mode = Action_Mode.Dome_Derotate
                    DomeAction_List_Add_Command(Action_Command.Dome_Derotate, 0, 0, ScriptName)
                Case "GoTo" & d & "Scope"
                    ' The telescope-derived azimuth is converted to text and parsed back,
                    ' following the same path as a typed number.
                    s = CStr(Calculate_GoTo_Dome_From_Telescope_Position())
                    iType = My_CDbl(s, temp_DecimalSeparator, temp_GroupSeparator)
                    DomeGoToAz = My_CDbl(s, temp_DecimalSeparator, temp_GroupSeparator)
                    Mode = Action_Mode.Dome_GoToAzPosition ' GoTo
                    DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, iType, "", ScriptName)
                Case Else
                    iType = My_CDbl(s, temp_DecimalSeparator, temp_GroupSeparator)
                    DomeGoToAz = My_CDbl(s, temp_DecimalSeparator, temp_GroupSeparator)
                    Mode = Action_Mode.Dome_GoToAzPosition ' GoTo
                    DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, iType, "", ScriptName)
            End Select
        Catch ex As Exception
            iType = 0
            Mode = Action_Mode.Dome_GoToAzPosition ' GoTo
            DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, iType, "", ScriptName)
        End Try
    End Sub

    ''' <summary>
    ''' Works like `GoToList` but in raw encoder counts. Empty input means 0, and a trailing + or -
    ''' offsets from the counter read from the card just now, which also refreshes `Direction`. The
    ''' target is saved to settings before it is queued.
    ''' </summary>
    Public Sub MyDome_ENC_GoTo_Click(GoToEnc As String, ScriptName As String)
        Dim d, StrSign As String
        If GoToEnc = "" Then
            d = "0"
        Else
            d = GoToEnc
        End If

        Dim iType As Long = 0
        Dim current_culture_NumberFormat As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
        Dim s = current_culture_NumberFormat.NumberFormat.NumberDecimalSeparator()
        d = d.Replace(",", s)
        d = d.Replace(".", s)
        d = d.Replace(" ", s)
        d = d.Trim

        StrSign = ""
        StrSign = d.Substring(d.Length - 1, 1)

        iType = My_CDbl(d, temp_DecimalSeparator, temp_GroupSeparator)
        If StrSign = "+" Then iType = card.CardRotateCounter_Get(CardError.ErrorNum, Direction) + My_CDbl(d.Substring(0, d.Length - 1), temp_DecimalSeparator, temp_GroupSeparator)
        If StrSign = "-" Then iType = card.CardRotateCounter_Get(CardError.ErrorNum, Direction) - My_CDbl(d.Substring(0, d.Length - 1), temp_DecimalSeparator, temp_GroupSeparator)

        DomeGoToAz_Encoder = iType
        ' The target is persisted with `My.Settings.Save()`, and `DomeGoToAz` is then read back
        ' from the stored setting, so the queued value is the saved one.
        My.Settings.Def_GoTo_Encoder_Value = My_CDbl(iType, temp_DecimalSeparator, temp_GroupSeparator)
        My.Settings.Save()
        Mode = Action_Mode.Dome_GoToEncoderValue ' GoTo
        DomeGoToAz = My.Settings.Def_GoTo_Encoder_Value
        DomeAction_List_Add_Command(Action_Command.Dome_GoToEncoderValue, DomeGoToAz, "", ScriptName)
    End Sub

    ''' <summary>
    ''' Adds one line, "MM/dd HH:mm:ss | text param1 param2", at the top of the command log, newest
    ''' first. `_semaphore` serialises access to the shared list and counter between threads.
    ''' </summary>
    Public Sub DomeAction_List_Log_Add(CommandTxt As String, Optional param1 As String = "", Optional param2 As String = "")
        Dim Response As String
        Dim d As String
        _semaphore.WaitOne()
        d = Format(DateAndTime.Now, "MM/dd HH:mm:ss")
        Response = d & " | " & CommandTxt
        If param1 <> "" Then Response = Response & " " & param1
        If param2 <> "" Then Response = Response & " " & param2

        Dome_Action_List_Log_Counter_New_Command = True
        Dome_Action_List_Log_Counter = Dome_Action_List_Log_Counter + 1
        ' The counter wraps: with a maximum of 100, going from 100 to 101 resets it to 0.
        If Dome_Action_List_Log_Counter > Dome_Action_List_Log_Counter_Max Then Dome_Action_List_Log_Counter = 0
        Dim DomeAction_List_Log_Txt = Response
        DomeAction_List_Log.Insert(0, DomeAction_List_Log_Txt)

        ' Only the oldest entry is dropped, so the list stays at the maximum length when entries
        ' are added one at a time.
        If DomeAction_List_Log.Count > Dome_Action_List_Log_Counter_Max Then DomeAction_List_Log.RemoveAt(DomeAction_List_Log.Count - 1)
        _semaphore.Release()
    End Sub

    Public Sub DomeAction_List_Add_Command(command As Action_Command, param1 As String, param2 As String, ScriptInfo As String)
        Dim _act As TDomeAction
        _act = New TDomeAction
        _act.dome_action_command = command
        _act.param1 = param1
        _act.param2 = param2
        _act.ScriptInfo = ScriptInfo
        DomeAction_List.Add(_act)
        ' Commands whose enum value is zero are queued but not written to the log.
        If CBool(command) Then
            DomeAction_List_Log_Add(Action_Command_To_Txt(command, param1, param2))
        End If
    End Sub

    '*** Stop Dome Action ***
    Public Sub MyDome_Stop_Top(ScriptName As String)
        ' Clears the card error, orders the card to stop and marks the stop flag. `DomeAction`
        ' becomes do-nothing, which ends any wait that checks the emergency condition.
        CardError.ErrorNum = 0
        card.DomeCommand = CardIo.TDomeState.DomeStop
        Direction = CardIo.TDomeState.DomeStop

        card.DomeStop = CheckState.Checked
        DomeAction = Action_Command.Dome_Do_Nothing
    End Sub

    '*** Rotate Dome COUNTER-CLOCKWISE Manually ***
    Public Sub myDome_Rotate_CCW_Top(ScriptName As String)
        ' Manual rotation first turns off every sync flag and stops any current motion. It then
        ' records the start position and sets the CCW flag on the card.
        Disable_Sync_Modes_Top()
        MyDome_Stop_Top(ScriptName)
        Mode = Action_Mode.Dome_RotateCCW
        SaveStartMovePosition()
        card.DomeRotateCCW = CheckState.Checked
    End Sub

    '*** Rotate Dome CLOCKWISE Manually ***
    Public Sub myDome_Rotate_CW_Top(ScriptName As String)
        ' Same sequence as CCW: disable sync, stop, record the start position, then set the CW
        ' flag.
        Disable_Sync_Modes_Top()
        MyDome_Stop_Top(ScriptName)
        Mode = Action_Mode.Dome_RotateCW
        SaveStartMovePosition()
        card.DomeRotateCW = CheckState.Checked
    End Sub

#Region "Supporting Code"

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Function Dome_Emergency_Stop_Check() As Boolean
        ' Returns `True` when the dome is on standby, no action or a stop or abort action is
        ' current, or error 1000 is set. The wait helpers below treat `True` as a request to stop
        ' and return.
        If (card.DomeState = CardIo.TDomeState.DomeOnStanBy) Or (DomeAction = Action_Command.Dome_Do_Nothing) Or (DomeAction = Action_Command.Dome_Stop) Or (DomeAction = Action_Command.Dome_Ascom_Abort_Slew) Or (DriverError.ErrorNum = 1000) Then Dome_Emergency_Stop_Check = True : Exit Function

        Dome_Emergency_Stop_Check = False
    End Function

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Dome_State(ByVal state1 As CardIo.TDomeState, ByVal state2 As CardIo.TDomeState, ByVal state3 As CardIo.TDomeState, ScriptName As String)

        ' Polls every 100 until one of the three states is reached. Passing the same state three
        ' times waits for that single state.
        While Not (card.DomeState = state1 Or card.DomeState = state2 Or card.DomeState = state3)
            If Dome_Emergency_Stop_Check() Then MyDome_Stop_Top(ScriptName) : Exit Sub
            Call Pause_Soft(100)
        End While
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Dome_Action(ByVal a1 As Action_Command, ByVal a2 As Action_Command)

        ' Has no timeout. `DoEvents` keeps the UI responsive so that handlers can change
        ' `DomeAction` and end the wait.
        While Not (DomeAction = a1 Or DomeAction = a2)
            Call Pause_Soft(100)
            System.Windows.Forms.Application.DoEvents()
        End While
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Dome_Stop(ScriptName As String)
        ' The four samples start with different values so the loop body always runs at least once.
        Dim d1 As Long = 0
        Dim d2 As Long = 1
        Dim d3 As Long = 2
        Dim d4 As Long = 3
        Dim CheckNum As Integer = 0
        Call Pause_Soft(My.Settings.Def_DomeStopPause / 4)

        ' Stops only when four counter samples taken a quarter of `Def_DomeStopPause` apart are
        ' equal and `card.DomeState` is zero. For example, a pause of 2000 gives samples 500
        ' apart. The card must then also report `DomeStop`.
        While d1 <> d2 Or d2 <> d3 Or d3 <> d4 Or CBool(card.DomeState)

            ' `card` is rechecked after each pause because it can be released while this loop is
            ' sleeping.
            If card Is Nothing Then Exit Sub

            CheckNum = CheckNum + 1
            If Dome_Emergency_Stop_Check() Then MyDome_Stop_Top(ScriptName) : Exit Sub

            d1 = DomeAzCounter
            Call Pause_Soft(My.Settings.Def_DomeStopPause / 4)

            If card Is Nothing Then Exit Sub
            d2 = DomeAzCounter

            Call Pause_Soft(My.Settings.Def_DomeStopPause / 4)
            If card Is Nothing Then Exit Sub
            d3 = DomeAzCounter


            Call Pause_Soft(My.Settings.Def_DomeStopPause / 4)
            If card Is Nothing Then Exit Sub
            d4 = DomeAzCounter
        End While

        Wait_For_Dome_State(CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop, CardIo.TDomeState.DomeStop, ScriptName)
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Dome_AtHome(ScriptName As String)
        ' Polls the home sensor every eighth of `Def_DomeStopPause`. Only the emergency check can
        ' end the wait before the dome is home.
        Dim boo As Boolean = card.GetDomeAtHome()
        While boo = False
            If Dome_Emergency_Stop_Check() Then MyDome_Stop_Top(ScriptName) : Exit Sub
            Call Pause_Soft(My.Settings.Def_DomeStopPause / 8)
            boo = card.GetDomeAtHome()
        End While
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Dome_AtPark(ScriptName As String)
        ' Same polling pattern as the home wait, using the park sensor.
        Dim boo As Boolean = card.GetDomeAtpark()
        While boo = False
            If Dome_Emergency_Stop_Check() Then MyDome_Stop_Top(ScriptName) : Exit Sub
            Call Pause_Soft(My.Settings.Def_DomeStopPause / 8)
            boo = card.GetDomeAtpark()
        End While
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Wait_For_Shutter_Link(ScriptName As String)
        ' A zero minimum link value disables the wait. Otherwise the slave-online flag is polled
        ' once per 1000, and the wait ends early if `DomeAction` becomes do-nothing.
        If My.Settings.Def_Shutter_Link_Minimal_Value = 0 Then Exit Sub
        Dim Command_Name As String = Action_Command_To_Txt(Action_Command.Wait_For_Shutter_Link, "", "")
        Call log.AddToLog(129, DomeAzCounter, "- Start")
        Dim CheckNum As Integer = 0
        Dim a As CheckState = card.Status_Complex.IS_SLAVE_ONLINE

        While a <> CheckState.Checked
            Call Pause_Soft(1000)
            CheckNum = CheckNum + 1
            ' `CheckNum` is incremented before this test, so the error path runs on the 51st
            ' failed poll. It sets error 5500 and clears the current action.
            If CheckNum > 50 Then
                DriverError.ErrorNum = 5500
                DomeAction = Action_Command.Dome_Do_Nothing
                DomeAction_List_Log_Add(Command_Name, "Error")
                Call log.AddToLog(129, DomeAzCounter, "- Error")
                DomeAction_List_Log_Add(Command_Name, "Error")
                Exit Sub
            End If

            a = card.Status_Complex.IS_SLAVE_ONLINE
            If DomeAction = Action_Command.Dome_Do_Nothing Then Exit Sub
        End While
        Call log.AddToLog(129, DomeAzCounter, "- Shutter Connected")
    End Sub

    '*** For Internal Use Only, Do Not Call This Method ***
    Public Sub Disable_Sync_Modes_Top()
        ' Only the card flags are cleared here; `Mode` is left for the caller to set, as the
        ' manual rotate handlers do.
        card.ScopeSync = CheckState.Unchecked
        card.WindSync = CheckState.Unchecked
        card.TrackSky = CheckState.Unchecked
    End Sub

#End Region

End Module
