' Watches a set of conditions that should close the dome shutters automatically, and also holds
' thermometer presets for two card setups. Shutters_Event_Errors_Set polls every condition through
' Card_Inputs_Shutter_Close_selector while the shutters are open, unknown or stopped. Each
' condition is rate-limited by Check_Timer and must persist through Card_Inputs_Bad_State_Counter,
' and a confirmed condition is reported only by writing its st_Errors code into the shared
' DriverError.ErrorNum and logging it. Shutters_Event_Errors_Close_Shutter must run after that: it
' reads and clears the code, queues a shutter close and runs the matching post script.
' Card_Was_Reset handles the card's reset flag, and the two Pre_Set routines enable the
' thermometer channels for each setup.
Option Strict Off
Option Explicit On

Imports ASCOM.Utilities

Partial Module Dome_TopLevel_Command

    '================================================================
    'Global variable for Immediate or Do_Action processing
    '================================================================
    '================================================================
    'Global variable for card Async_Data_Register_Update
    '================================================================
    '================================================================
    'Location of Dome in Home position
    '================================================================

    Public Sub Card_Inputs_Shutter_Close_selector(selector As Action_Command)
        ' Evaluates one close condition and reports it without returning a value. It sets
        ' DriverError.ErrorNum and writes a log line. When Shutters_Event_Errors_Set runs every
        ' case in one pass, a case that triggers later overwrites the code of an earlier one, so
        ' the last triggered condition is the one that Shutters_Event_Errors_Close_Shutter acts
        ' on.
        Dim Card_Input_Enabled As Boolean

        Dim Card_Input_State As Boolean ' State of input on the card
        Dim MaxCounter_Value As Integer
        Dim Time_Interval_In_Seconds As Integer

        Dim DomeAction_Event As st_Errors
        Dim command As Action_Command

        ' The selector is kept as the log command, so each log line names the condition that
        ' fired.
        command = selector

        Select Case selector
            Case Action_Command.Info_Close_Shutter_On_Cloud_Sensor
                DomeAction_Event = st_Errors.Shutters_Close_On_Cloud_Sensor
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable
                ' When a condition is disabled, its timer and counter are left untouched, so an
                ' old count survives until the condition is enabled again.
                If Card_Input_Enabled Then
                    If Check_Timer(Timer_Cloud_Sensor, Time_Interval_In_Seconds) Then
                        ' A non-zero reading on this channel counts as a bad sample.
                        Card_Input_State = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Main_Or_Slave) <> 0
                        If Not (m_Weather Is Nothing) Then
                            If My.Settings.Def_Weather_Use_Unsafe_From_Logs Then
                                ' If the weather object exists and the setting allows it, a closed
                                ' weather relay also counts as cloud. This is ORed in, so either
                                ' source alone is enough to advance the counter.
                                Card_Input_State = Card_Input_State Or (m_Weather.s_Relay_State_Flag = Weather.TRelayStateStatus.Closed)
                            End If
                        End If
                        ' This only fires after the required number of consecutive bad samples. A
                        ' single good sample resets Counter_Cloud_Sensor to zero.
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Cloud_Sensor) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Cloudy_Sensor
                DomeAction_Event = st_Errors.Shutters_Close_On_Cloudy_Sensor
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable
                If Card_Input_Enabled Then
                    If Check_Timer(Timer_Cloudy_Sensor, Time_Interval_In_Seconds) Then
                        Card_Input_State = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloudy_Sensor_Main_Or_Slave) <> 0
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Cloudy_Sensor) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Rain_Sensor
                DomeAction_Event = st_Errors.Shutters_Close_On_Rain_Sensor
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable
                If Card_Input_Enabled Then
                    If Check_Timer(Timer_Rain_Sensor, Time_Interval_In_Seconds) Then
                        Card_Input_State = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Rain_Sensor_Main_Or_Slave) <> 0
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Rain_Sensor) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_No_Power
                DomeAction_Event = st_Errors.Shutters_Close_On_No_Power
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable
                If Card_Input_Enabled Then
                    If Check_Timer(Timer_No_Power, Time_Interval_In_Seconds) Then
                        ' A non-zero value on the power-failure channel counts as bad. It uses its
                        ' own timer and counter, so this condition keeps separate state from the
                        ' other sensors.
                        Card_Input_State = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Power_Failure_Sensor_Main_Or_Slave) <> 0
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_No_Power) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Low_Battery_Dome
                DomeAction_Event = st_Errors.Shutters_Close_On_Low_Battery_Dome
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period
                ' This is enabled only if the feature flag is set and the dome threshold setting
                ' is non-zero. A zero threshold therefore turns the check off even when the flag
                ' is on.
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable And My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc <> 0
                If Card_Input_Enabled Then
                    ' The voltage is read on every call, before the timer check. Only the
                    ' comparison and the counting are rate-limited.
                    Dim voltage As Double = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage)
                    ' voltage_min starts at 10000 and takes the reading when it is lower. Any
                    ' reading below 10000 is therefore compared as it stands.
                    Dim voltage_min As Double = 10000
                    If voltage < voltage_min Then voltage_min = voltage
                    If Check_Timer(Timer_Low_Battery_Dome, Time_Interval_In_Seconds) Then
                        ' The threshold setting is parsed with the module's decimal and group
                        ' separators. For example, with a threshold of 11.5, a reading of 11.2 is
                        ' a bad sample and a reading of 12.0 resets the counter.
                        If (voltage_min < My_CDbl(My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc, temp_DecimalSeparator, temp_GroupSeparator)) Then
                            Card_Input_State = True
                        Else
                            Card_Input_State = False
                        End If
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Low_Battery_Dome) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Low_Battery_Shutter
                DomeAction_Event = st_Errors.Shutters_Close_On_Low_Battery_Shutter
                ' The shutter battery shares the dome battery's count limit, period and enable
                ' flag. It has its own threshold, timer and counter.
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable And My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter <> 0
                If Card_Input_Enabled Then
                    Dim voltage As Double = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage)
                    Dim voltage_min As Double = 10000
                    If voltage < voltage_min Then voltage_min = voltage
                    If Check_Timer(Timer_Low_Battery_Shutter, Time_Interval_In_Seconds) Then

                        If (voltage_min < My_CDbl(My.Settings.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter, temp_DecimalSeparator, temp_GroupSeparator)) Then
                            Card_Input_State = True
                        Else
                            Card_Input_State = False
                        End If
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Low_Battery_Shutter) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Bad_Weather
                DomeAction_Event = st_Errors.Shutters_Close_On_Bad_Weather
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_Bad_Weather_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_Bad_Weather_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Bad_Weather_Enable

                If Card_Input_Enabled Then
                    If Check_Timer(Timer_Bad_Weather, Time_Interval_In_Seconds) Then
                        ' If no weather object exists, the sample is treated as good, which resets
                        ' Counter_Bad_Weather. Only the stBad condition counts as bad.
                        If Not (m_Weather Is Nothing) AndAlso m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad Then
                            Card_Input_State = True
                        Else
                            Card_Input_State = False
                        End If
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Bad_Weather) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            Case Action_Command.Info_Close_Shutter_On_Lost_Internet_Connection
                DomeAction_Event = st_Errors.Shutters_Close_On_Lost_Internet_Connection
                MaxCounter_Value = My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax
                Time_Interval_In_Seconds = My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable
                ' This is reset to 0 on every call and passed by reference to the connection
                ' check.
                Dim Is_Countabled_Error As Integer = 0

                If Card_Input_Enabled Then
                    If Check_Timer(Timer_Lost_Internet_Connection, Time_Interval_In_Seconds) Then
                        ' The state is bad when IsOneOffHttpConnectionsIsAvailable returns False
                        ' for the configured site. Unreachability is debounced by the counter like
                        ' any sensor.
                        Card_Input_State = Not IsOneOffHttpConnectionsIsAvailable(My.Settings.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck, Is_Countabled_Error)
                        If Card_Inputs_Bad_State_Counter(Card_Input_Enabled, Card_Input_State, MaxCounter_Value, Counter_Lost_Internet_Connection) Then
                            DriverError.ErrorNum = DomeAction_Event
                            log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        End If
                    End If
                End If
            ' Closes the shutters at a set time of day. No Check_Timer or counter gates this case,
            ' so every call whose difference passes the check sets the error again.
            Case Action_Command.Info_Close_Shutter_On_Time
                DomeAction_Event = st_Errors.Shutters_Close_On_Time
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_On_Time_Enable
                If Card_Input_Enabled Then
                    Dim Time_measured As DateTime
                    Dim Time_measured_in_sec As Integer
                    Dim Time_now_sec As Integer
                    Dim Time_diff As Integer

                    ' Only the hour, minute and second of the parsed setting are used; any date
                    ' part is ignored.
                    Time_measured = CType(My.Settings.Def_CloseShutter_Automatically_On_Time_HH_MM, Date)
                    Time_measured_in_sec = 3600 * Time_measured.Hour + 60 * Time_measured.Minute + Time_measured.Second
                    Time_now_sec = 3600 * Now.Hour + 60 * Now.Minute + Now.Second
                    ' Both times are seconds since midnight. For example, a setting of 22:30:00
                    ' gives 81000, and at 22:31:00 now is 81060, so the difference is 60. The
                    ' difference is tested against the bounds 0 and 120 given to InRange. After
                    ' midnight the difference goes negative, because the values are not wrapped
                    ' across days.
                    Time_diff = Time_now_sec - Time_measured_in_sec
                    If InRange(0, 120, Time_diff) Then
                        DriverError.ErrorNum = DomeAction_Event
                        log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                    End If
                End If
            ' Closes the shutters after the session has run longer than a configured duration. The
            ' elapsed time is measured from Timer_Session_Start.
            Case Action_Command.Info_Close_Shutter_On_Session_To_Long
                DomeAction_Event = st_Errors.Shutters_Close_On_Shutter_Open_To_Long
                Card_Input_Enabled = My.Settings.Def_CloseShutter_Automatically_Time_In_Hours_Enable
                If Card_Input_Enabled Then
                    Dim Time_open As Integer
                    Dim Time_measured As DateTime
                    Dim Time_diff_measured As Integer
                    ' The setting is parsed as a time of day, and its hours, minutes and seconds
                    ' are used as a duration.
                    Time_measured = CType(My.Settings.Def_CloseShutter_Automatically_Time_In_Hours_HH, Date)
                    Time_open = System.Math.Round(Now.Subtract(Timer_Session_Start).TotalSeconds)
                    ' For example, a setting of 04:00 gives 14400 seconds. The session triggers
                    ' once Time_open reaches the range from 14400 to 86400 given to InRange.
                    Time_diff_measured = Time_measured.Hour * 60 * 60 + Time_measured.Minute * 60 + Time_measured.Second
                    Dim message As String
                    message = "Open: " & Time_open & "s, will be closed at: " & Time_diff_measured & "s"
                    If InRange(Time_diff_measured, 24 * 60 * 60, Time_open) Then
                        DriverError.ErrorNum = DomeAction_Event
                        log.AddToLog(command, DomeAzCounter, DriverError.Error2Txt(DomeAction_Event))
                        ' Restarting the session clock after a trigger means the next trigger
                        ' needs a full new duration. Without this, the error would be raised again
                        ' on every later call.
                        Timer_Session_Start = Now()
                    End If
                End If
            Case Else
                ' Any other command is ignored, with no error set and nothing logged.
                Exit Sub

        End Select


    End Sub

    ''' <summary>
    ''' Rate-limits a condition using a per-condition timestamp passed by reference. It returns True
    ''' and moves the timestamp to now only when at least Time_Interval_In_Seconds have passed. For
    ''' example, with a 30 s interval and a timestamp of 10:00:00, a call at 10:00:29 returns False
    ''' and a call at 10:00:30 returns True, storing 10:00:30. An interval of zero or less returns
    ''' True on every call.
    ''' </summary>
    Public Function Check_Timer(ByRef Timer As DateTime, Time_Interval_In_Seconds As Integer) As Boolean
        Dim diff As TimeSpan
        Dim Sec As Double
        diff = Now.Subtract(Timer)
        Sec = diff.TotalSeconds
        If Sec >= Time_Interval_In_Seconds Then
            Timer = Now()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Debounces a condition using a counter passed by reference. Each bad sample adds one, and it
    ''' returns True only when the count exceeds MaxCounter_Value, then resets the counter so the
    ''' next trigger needs a fresh run. For example, with a limit of 3, the first three bad samples
    ''' return False and the fourth returns True. A limit of 0 fires on the first bad sample.
    ''' Together with Check_Timer, a 60 s period and a limit of 3 need four bad samples at least 180
    ''' s apart from first to last.
    ''' </summary>
    Public Function Card_Inputs_Bad_State_Counter(UseThisInput As Boolean, CardInputState As Boolean, MaxCounter_Value As Integer, ByRef counter As Integer) As Boolean

        If UseThisInput Then
            If CardInputState Then
                counter = counter + 1
                If counter > MaxCounter_Value Then
                    counter = 0
                    Return True
                Else
                    Return False
                End If
            Else
                ' Any good sample clears the run, so only consecutive bad samples count.
                counter = 0
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs all close conditions, but only when the shutters are open, unknown or stopped. In any
    ''' other state no timers or counters advance.
    ''' </summary>
    Public Sub Shutters_Event_Errors_Set()


        ' GetAllShuttersStatus is called once for each comparison, so the status can be read up to
        ' three times here.
        If (GetAllShuttersStatus() = CardIo.TShutterState.ShutterIsOpen) Or (GetAllShuttersStatus() = CardIo.TShutterState.ShutterUnknown) Or (GetAllShuttersStatus() = CardIo.TShutterState.ShutterStop) Then

            ' The order of these calls matters. If several conditions trigger in the same pass,
            ' the last one in this list decides DriverError.ErrorNum.
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Cloud_Sensor)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Cloudy_Sensor)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Rain_Sensor)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_No_Power)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Low_Battery_Dome)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Low_Battery_Shutter)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Bad_Weather)
            Card_Inputs_Shutter_Close_selector(Action_Command.Info_Close_Shutter_On_Lost_Internet_Connection)
            Card_Inputs_Shutter_Close_selector(Dome_TopLevel_Command.Action_Command.Info_Close_Shutter_On_Time)
            Card_Inputs_Shutter_Close_selector(Dome_TopLevel_Command.Action_Command.Info_Close_Shutter_On_Session_To_Long)
        End If

    End Sub

    ''' <summary>
    ''' Maps a close-event error to a script base name and runs it through ExecuteScript_PreSet. The
    ''' selector string is appended after an underscore: called with "Post", the bad-weather entry
    ''' becomes "Close_Shutter_On_Bad_Weather - Post_Post". An error not in the list leaves the base
    ''' empty, giving "_Post".
    ''' </summary>
    Public Sub Shutters_Event_Errors_Close_Shutter_Script_Selector(d_error As st_Errors, Pre_Post_Selector As String)
        Dim ScriptName As String = ""

        Select Case d_error
            Case st_Errors.Shutters_Close_On_Bad_Weather
                ScriptName = "Close_Shutter_On_Bad_Weather - Post"
            Case st_Errors.Shutters_Close_On_Cloud_Sensor
                ScriptName = "Close_Shutter_On_Cloud_Sensor - Post"
            Case st_Errors.Shutters_Close_On_Cloudy_Sensor
                ScriptName = "Close_Shutter_On_Cloudy_Sensor - Post"
            Case st_Errors.Shutters_Close_On_Lost_Internet_Connection
                ScriptName = "Close_Shutter_On_Internet_Connection_Lost - Post"
            Case st_Errors.Shutters_Close_On_Low_Battery_Dome
                ScriptName = "Close_Shutter_On_Low_Dome_Battery - Post"
            Case st_Errors.Shutters_Close_On_Low_Battery_Shutter
                ScriptName = "Close_Shutter_On_Low_Shutter_Battery - Post"
            Case st_Errors.Shutters_Close_On_No_Power
                ScriptName = "Close_Shutter_On_No_Power - Post"
            Case st_Errors.Shutters_Close_On_Rain_Sensor
                ScriptName = "Close_Shutter_On_Rain_Sensor - Post"
            Case st_Errors.Shutters_Close_On_Shutter_Open_To_Long
                ScriptName = "Close_Shutter_On_Shutter_Open_Too_Long - Post"
            Case st_Errors.Shutters_Close_On_Time
                ScriptName = "Close_Shutter_On_Time - Post"
        End Select

        ScriptName = ScriptName & "_" & Pre_Post_Selector
        Dim dummy As Boolean
        ExecuteScript_PreSet(ScriptName)


    End Sub

    ''' <summary>
    ''' Acts on a close condition that was raised earlier. It must run after
    ''' Shutters_Event_Errors_Set has had a chance to set DriverError.ErrorNum, and it does nothing
    ''' for any code outside the ten listed values.
    ''' </summary>
    Public Sub Shutters_Event_Errors_Close_Shutter(ScriptName As String)

        If (DriverError.ErrorNum = 5006) Or (DriverError.ErrorNum = 5000) Or (DriverError.ErrorNum = 5001) Or (DriverError.ErrorNum = 5008) Or (DriverError.ErrorNum = 5004) _
                Or (DriverError.ErrorNum = 5005) Or (DriverError.ErrorNum = 5003) Or (DriverError.ErrorNum = 5002) Or (DriverError.ErrorNum = 5009) Or (DriverError.ErrorNum = 5010) Then

            Dim lastErrorNum As st_Errors
            ' The code is saved before it is cleared, because the post script is chosen from the
            ' saved value after ErrorNum has been reset.
            lastErrorNum = CType(DriverError.ErrorNum, st_Errors)
            ' Clearing the code first keeps the same event from being handled again on a later
            ' call while the close is in progress.
            DriverError.ErrorNum = 0

            ' Pending queued actions are dropped even if the shutters turn out to be already
            ' closed. In that case no close is queued and no post script runs.
            DomeAction_List.Clear()
            If (GetAllShuttersStatus() = CardIo.TShutterState.ShutterIsOpen) Or (GetAllShuttersStatus() = CardIo.TShutterState.ShutterUnknown) Or (GetAllShuttersStatus() = CardIo.TShutterState.ShutterStop) Then

                ' ScriptName is passed with the close command. The post script is chosen
                ' separately from lastErrorNum.
                DomeAction_List_Add_Command(Action_Command.Shutter_Ascom_Close, "", "", ScriptName)
                ' Pause_Soft(3000) runs before waiting, so the queued close has time to begin
                ' before Wait_For_Dome_Action blocks until the action list is done.
                Pause_Soft(3000)
                Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)
                Shutters_Event_Errors_Close_Shutter_Script_Selector(lastErrorNum, "Post")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles the card's reset flag. The error code and the flag are cleared, a log entry is
    ''' written, and the user is prompted to find home unless the dome already reports it is at home
    ''' with an azimuth counter of zero.
    ''' </summary>
    Public Sub Card_Was_Reset(ScriptName As String)

        If card.Card_Was_Reseted = 1 Then
            ' The error code is cleared before logging, so the log line always starts with 0.
            DriverError.ErrorNum = 0
            card.Card_Was_Reseted = 0
            log.AddToLog(Action_Command.Dome_Card_Was_Reseted, DomeAzCounter, DriverError.ErrorNum & " Card was reseted")
            ' The empty Then branch means that being at home with the counter at zero needs no
            ' action. Any other combination shows the message.
            If card.GetDomeAtHome = True And DomeAzCounter = 0 Then
            Else
                My_Message_Window("Card was reseted" & vbCrLf & "Please select Finde Home", 5, "Script Message")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enables the channels for the dome setup, giving each one the unit text shown. This covers
    ''' both main-card and shutter-card readings, a single shutter state and encoder, and the loop
    ''' times of both cards.
    ''' </summary>
    Public Sub Pre_Set_Thermometers_For_MiveVia_Arduino_Dome_v13()
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Dome_Encoder_Value, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Dome_Azimuth_Value, True, "°", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Internal_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Preasure, True, "hp", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Humidity, True, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Program_DewPoint, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Scope_At_Home_Sensor, True, "AtHome", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Dome_At_Home_Sensor, True, "AtHome", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Rain_Sensor, True, "Rain", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Cloud_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Cloudy_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Link_Value, True, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage, True, "V", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_State, True, "", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True, "Rain", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor, True, "Cloud", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Main_Loop_Time, True, "ms", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Loop_Time, True, "ms", False)
    End Sub

    ''' <summary>
    ''' Enables the channels for the clamshell setup. Here every reading comes from the shutter
    ''' side, with states and encoders for three shutters and no main-card weather, voltage or
    ''' azimuth channels.
    ''' </summary>
    Public Sub Pre_Set_Thermometers_For_MiveVia_Arduino_Clamshell_v13()
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage, True, "V", False)

        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage, True, "V", False)
        ' "Open/Close" is given as the unit text for the shutter state channels.
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_State, True, "Open/Close", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_2_State, True, "Open/Close", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_3_State, True, "Open/Close", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_2_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_3_Encoder, True, "Enc", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2, True, "°C", False)

        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Preasure, True, "hp", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Humidity, True, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Program_DewPoint, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor, True, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True, "Rain", False)
        ' Only the shutter-side cloudy sensor is enabled here, not the shutter-side cloud sensor.
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor, True, "Cloud", False)

        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Shutter_Loop_Time, True, "ms", False)
    End Sub

End Module
