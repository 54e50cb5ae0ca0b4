' Drives a relay card through ArduinoLibrary from a window with nine On/Off buttons. Connect
' builds the card object from saved settings, SetRelay sends switch commands addressed by card
' pin, and Get_Relays_State polls the card status and repaints the buttons. Buttons are numbered
' 1–9 and mapped to card pins and back, while Relay_State caches the last known state per button
' number so redundant commands can be skipped. Timer_Status runs a ping watchdog that power-cycles
' a relay, refreshes state and checks a shutdown time, and Timer_Reset runs per-relay reset
' countdowns. Command-line arguments are executed at load, after which the application exits.
Imports ArduinoLibrary
Imports ArduinoLibrary.Arduino
Imports System.Collections.ObjectModel
Imports System.Threading

''' <summary>
''' The form's own Load and Closing events, Location and Text are used, and every relay control is
''' found by a name of the form REL_n_..., whose fifth character gives the relay number.
''' </summary>
Public Class EvvoBex
    ''' <summary>
    ''' Command-line verbs. CommandLineProcessor compares each argument in lower case with the
    ''' lower-cased member name, so Rel_3_Reset accepts "REL_3_RESET" or "rel_3_reset". The member
    ''' _none is never tested there.
    ''' </summary>
    Private Enum stCommands As Byte
        _none
        Rel_1_On
        Rel_1_Off
        Rel_1_Reset
        Rel_2_On
        Rel_2_Off
        Rel_2_Reset
        Rel_3_On
        Rel_3_Off
        Rel_3_Reset
        Rel_4_On
        Rel_4_Off
        Rel_4_Reset
        Rel_5_On
        Rel_5_Off
        Rel_5_Reset
        Rel_6_On
        Rel_6_Off
        Rel_6_Reset
        Rel_7_On
        Rel_7_Off
        Rel_7_Reset
        Rel_8_On
        Rel_8_Off
        Rel_8_Reset
        Rel_9_On
        Rel_9_Off
        Rel_9_Reset
        ResetPosition
    End Enum

    Delegate Sub CommandLineProcessorDelegate()

    ''' <summary>
    ''' Connect replaces this object and Disconnect sets it to Nothing, which is why most methods
    ''' below check it for Nothing before using it.
    ''' </summary>
    Public arduinoCard As New ArduinoLibrary.Arduino
    ''' <summary>
    ''' Passed to the library's Connect and DisConnect calls. Connect compares it with no_Error to
    ''' decide whether to show the error path.
    ''' </summary>
    Public cardError As Arduino.command_error_status = Nothing
    ''' <summary>
    ''' Indexed by button number 1–9 (the array has elements 0–9), with True meaning last known On.
    ''' SetRelay writes it after sending a command, Set_Button_State_And_Color writes it from polled
    ''' card status, and Relay_On_Off writes it unconditionally. SetRelay reads it to skip commands
    ''' that would not change anything.
    ''' </summary>
    Public Relay_State(9) As Boolean

    ''' <summary>
    ''' With no arguments it does nothing and the window runs normally. Otherwise it connects if
    ''' needed, tests each argument against every verb, waits one second after each argument, and
    ''' then calls Application.Exit, so a run with arguments ends after the last one. The Reset
    ''' verbs only load the reset time into the button text; the switching itself is done by
    ''' Reset_Time_Count_Down.
    ''' </summary>
    Public Sub CommandLineProcessor(ByVal commandLineArgs As ReadOnlyCollection(Of String))
        If commandLineArgs.Count > 0 Then
            If Not arduinoCard.Connected Then
                Connect(False)
            End If
            For Each command As String In commandLineArgs

                ' The tests are independent If lines, so every verb is checked for every argument.
                ' For example "REL_1_ON" becomes "rel_1_on", which equals Command2Str(Rel_1_On),
                ' and SetRelay is then given the card pin mapped from button 1.
                If command.ToLower = Command2Str(stCommands.Rel_1_On) Then SetRelay(RelayNum_To_Card_Relay_Number(1), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_1_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(1), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_1_Reset) Then REL_1_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_2_On) Then SetRelay(RelayNum_To_Card_Relay_Number(2), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_2_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(2), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_2_Reset) Then REL_2_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_3_On) Then SetRelay(RelayNum_To_Card_Relay_Number(3), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_3_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(3), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_3_Reset) Then REL_3_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_4_On) Then SetRelay(RelayNum_To_Card_Relay_Number(4), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_4_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(4), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_4_Reset) Then REL_4_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_5_On) Then SetRelay(RelayNum_To_Card_Relay_Number(5), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_5_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(5), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_5_Reset) Then REL_5_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_6_On) Then SetRelay(RelayNum_To_Card_Relay_Number(6), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_6_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(6), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_6_Reset) Then REL_6_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_7_On) Then SetRelay(RelayNum_To_Card_Relay_Number(7), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_7_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(7), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_7_Reset) Then REL_7_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_8_On) Then SetRelay(RelayNum_To_Card_Relay_Number(8), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_8_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(8), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_8_Reset) Then REL_8_Reset.Text = My.Settings.def_Reset_Time_In_Seconds
                If command.ToLower = Command2Str(stCommands.Rel_9_On) Then SetRelay(RelayNum_To_Card_Relay_Number(9), "ON")
                If command.ToLower = Command2Str(stCommands.Rel_9_Off) Then SetRelay(RelayNum_To_Card_Relay_Number(9), "OFF")
                If command.ToLower = Command2Str(stCommands.Rel_9_Reset) Then REL_9_Reset.Text = My.Settings.def_Reset_Time_In_Seconds

                ' Moves the window to the top-left corner and saves that position, which
                ' EvvoBex_Load reads on the next start.
                If command.ToLower = Command2Str(stCommands.ResetPosition) Then
                    Me.Location = New Point(0, 0)
                    My.Settings.windows_point = Me.Location
                    My.Settings.Save()
                End If
                ' Unlike the verbs, this test is case-sensitive, so "HELP" does not show the list.
                ' The listed "REL_n_Reset" spelling still works because verbs are matched in lower
                ' case.
                If command = "?" Or command = "/?" Or command = "help" Or command = "/help" Then
                    Dim msg As String = ""
                    msg &= "Commands:" & vbNewLine
                    For i As Integer = 1 To 9
                        msg &= "REL_" & i & "_ON" & vbNewLine & "REL_" & i & "_OFF" & vbNewLine & "REL_" & i & "_Reset" & vbNewLine
                    Next
                    msg &= "for eq. MiveVia IP Power.exe REL_1_ON" & vbNewLine
                    msg &= "for eq. MiveVia IP Power.exe REL_1_OFF" & vbNewLine
                    msg &= "for eq. MiveVia IP Power.exe REL_1_RESET" & vbNewLine
                    MsgBox(msg, MsgBoxStyle.OkOnly, "Command Line arguments")

                End If
                ' Waits one second between arguments. The DoEvents inside Pause_Soft lets the
                ' window process queued messages meanwhile.
                Pause_Soft(1000)
            Next command

            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' For example, stCommands.Rel_2_Off gives "rel_2_off".
    ''' </summary>
    Private Function Command2Str(ByVal command As stCommands) As String
        Return [Enum].GetName(GetType(stCommands), command).ToLower
    End Function


    ''' <summary>
    ''' Restores the saved position and title. When ConnectOnStart is set, it connects without a
    ''' message box, sets the card clock, applies each relay's on/off window once, shows the card
    ''' time and records where the heartbeat label starts. Command-line arguments are processed
    ''' last, after any startup connection.
    ''' </summary>
    Private Sub EvvoBex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Location = My.Settings.windows_point
        Text = "Power: " & My.Settings.Def_Device_Name
        If My.Settings.ConnectOnStart Then
            Connect(False)
            arduinoCard.setCardTime(arduinoCard, arduinoCard.DetectedBoardMode)
            ' Each call evaluates the window typed in the two boxes against the PC clock and
            ' switches the relay only if the result is a definite On or Off.
            Set_Relay_On_Time(REL_1_TimeOn, REL_1_TimeOff)
            Set_Relay_On_Time(REL_2_TimeOn, REL_2_TimeOff)
            Set_Relay_On_Time(REL_3_TimeOn, REL_3_TimeOff)
            Set_Relay_On_Time(REL_4_TimeOn, REL_4_TimeOff)
            Set_Relay_On_Time(REL_5_TimeOn, REL_5_TimeOff)
            Set_Relay_On_Time(REL_6_TimeOn, REL_6_TimeOff)
            Set_Relay_On_Time(REL_7_TimeOn, REL_7_TimeOff)
            Set_Relay_On_Time(REL_8_TimeOn, REL_8_TimeOff)
            Set_Relay_On_Time(REL_9_TimeOn, REL_9_TimeOff)
            ' Shows the card clock plus the library's TimeZone offset as HH:mm:ss. Button1_Click
            ' repeats the same read.
            Label_Card_Time.Text = Format(arduinoCard.GetCardTime(arduinoCard, arduinoCard.DetectedBoardMode) + arduinoCard.TimeZone(), "HH:mm:ss")
            ' Stored here so Timer_Status_Tick can move the heartbeat label back to this position
            ' after every tenth tick.
            Timer_Thick_Start_Location = Label_Time_Thick.Location
        End If


        ' My.Application.CommandLineArgs holds only the arguments, without the program path.
        Dim commandLineArgs As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

        CommandLineProcessor(commandLineArgs)

    End Sub

    ''' <summary>
    ''' Remembers the window position and releases the card connection when the form closes.
    ''' </summary>
    Private Sub EvvoBex_Close(sender As Object, e As EventArgs) Handles Me.Closing
        My.Settings.windows_point = Location
        Disconnect()
    End Sub

    ''' <summary>
    ''' Sends getStatus and ignores its return value, then has Display_On_Off_Buttons_State repaint
    ''' from arduinoCard.Status_Master. Any exception is swallowed so that timer-driven polling
    ''' carries on.
    ''' </summary>
    Private Sub Get_Relays_State()
        If arduinoCard Is Nothing Then Exit Sub
        Try
            If arduinoCard.Connected Then
                Dim cmd As String = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getStatus)
                arduinoCard.execute(arduinoCard.arduinodevice, arduinoCard.DetectedBoardMode, cmd)
                Display_On_Off_Buttons_State()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Times are "HH:mm" text compared as strings. This orders them correctly only because both
    ''' sides are zero-padded to the same width, for example "09:30" &lt; "10:00". It returns
    ''' Checked inside the window, Unchecked outside it and Indeterminate when no decision is made.
    ''' When nowTime is given, it replaces the current clock.
    ''' </summary>
    Private Function Hour_in_Range(ByVal start_Time As String, ByVal end_Time As String, Optional nowTime As String = "") As CheckState
        Dim hour As String = Format(Now.Hour, "00")
        Dim minute As String = Format(Now.Minute, "00")
        Dim h As String = hour & ":" & minute
        If nowTime <> "" Then h = nowTime
        ' With both fields blank there is no schedule, and the caller leaves the relay alone.
        If Trim(start_Time) = "" And Trim(end_Time) = "" Then Return CheckState.Indeterminate
        If Trim(start_Time) <> "" And Trim(end_Time) <> "" Then
            ' Same-day window. And binds tighter than Or, so equal start and end count as always
            ' on. With "08:00"–"18:00", a time of "12:15" gives Checked and "19:00" gives
            ' Unchecked.
            If start_Time <= end_Time Then
                If h >= start_Time And h <= end_Time Or start_Time = end_Time Then
                    Return CheckState.Checked
                Else
                    Return CheckState.Unchecked
                End If
            End If
            ' Window crossing midnight. With "22:00"–"06:00", "23:10" and "05:00" give Checked and
            ' "12:00" gives Unchecked.
            If start_Time > end_Time Then
                If h >= start_Time Or h <= end_Time Then
                    Return CheckState.Checked
                Else
                    Return CheckState.Unchecked
                End If
            End If
        End If
        ' With only a start time, it is Checked from that minute onward. Earlier times fall
        ' through to Indeterminate.
        If Trim(start_Time) <> "" And Trim(end_Time) = "" Then

            If h >= start_Time Then Return CheckState.Checked
        End If
        ' With only an end time, it is Unchecked from that minute onward. Earlier times fall
        ' through to Indeterminate.
        If Trim(start_Time) = "" And Trim(end_Time) <> "" Then
            If h >= end_Time Then Return CheckState.Unchecked
        End If
        Return CheckState.Indeterminate
    End Function
    ''' <summary>
    ''' The relay number comes from the on-time box name, so "REL_3_TimeOn" gives 3. Switching goes
    ''' through Relay_On_Off, so each change also waits the configured all-on/off pause. An
    ''' Indeterminate result leaves the relay untouched.
    ''' </summary>
    Private Sub Set_Relay_On_Time(ByVal rel_on_time As TextBox, ByVal rel_off_time As TextBox)

        Dim rel_no As Integer = Get_Button_Number(rel_on_time)
        If Hour_in_Range(rel_on_time.Text, rel_off_time.Text) = CheckState.Checked Then Relay_On_Off(rel_no, "ON")
        If Hour_in_Range(rel_on_time.Text, rel_off_time.Text) = CheckState.Unchecked Then Relay_On_Off(rel_no, "OFF")
    End Sub

    ''' <summary>
    ''' Heartbeat counter for Timer_Status_Tick. Connect resets it to 0.
    ''' </summary>
    Public Property Time_Thick As Byte = 0

    Public Property Timer_Thick_Start_Location As Object

    ''' <summary>
    ''' The timer is disabled while the work runs, because ping retries and Pause_Soft can take
    ''' several seconds and DoEvents could otherwise deliver another Tick into this handler. It is
    ''' re-enabled only at the end.
    ''' </summary>
    Private Sub Timer_Status_Tick(sender As Object, e As EventArgs) Handles Timer_Status.Tick
        If arduinoCard Is Nothing Then Exit Sub
        Timer_Status.Enabled = False
        ' The relay number setting goes through My_Cdbl, so a blank value gives 0, which
        ' Reset_Relay_if_Ping_NotWork treats as no watchdog.
        Reset_Relay_if_Ping_NotWork(My_Cdbl(My.Settings.Def_Ping_Rel_To_Reset), My.Settings.Def_Ping_IP)
        Get_Relays_State()
        ShutDown_PC()
        ' Heartbeat: the counter runs 0–9 and the label moves 6 px per tick, then snaps back to
        ' the position stored in EvvoBex_Load.
        Time_Thick += 1
        Label_Time_Thick.Text = Time_Thick
        Label_Time_Thick.Location = New Point(Label_Time_Thick.Location.X + 6, Label_Time_Thick.Location.Y)
        If Time_Thick > 9 Then
            Time_Thick = 0
            Label_Time_Thick.Text = "0"
            Label_Time_Thick.Location = Timer_Thick_Start_Location
        End If
        Timer_Status.Enabled = True
    End Sub


    Private Sub Set_Box_State_Color(ByVal button As Button, ByVal state As CheckState)
        Select Case state
            Case CheckState.Unchecked
                button.BackColor = Color.WhiteSmoke
            Case CheckState.Checked
                button.BackColor = Color.Maroon
            Case CheckState.Indeterminate
                button.BackColor = Color.LightGray
        End Select
    End Sub
    ''' <summary>
    ''' Renders a state as text and colour ("On"/Maroon, "Off"/Black, "?"/LightGray) and stores it
    ''' in Relay_State under the number in the button's name. This keeps the cache that SetRelay
    ''' relies on in step with what the card reports.
    ''' </summary>
    Private Sub Set_Button_State_And_Color(ByVal button As Button, ByVal state As CheckState)
        Dim rel_no As Integer = Get_Button_Number(button)
        Select Case state
            Case CheckState.Unchecked
                button.ForeColor = Color.Black
            Case CheckState.Checked
                button.ForeColor = Color.Maroon
            Case CheckState.Indeterminate
                button.ForeColor = Color.LightGray
        End Select
        Select Case state
            Case CheckState.Unchecked
                button.Text = "Off"
            Case CheckState.Checked
                button.Text = "On"
            Case CheckState.Indeterminate
                button.Text = "?"
        End Select
        ' Indeterminate is cached as off.
        Relay_State(rel_no) = (state = CheckState.Checked)

    End Sub

    ''' <summary>
    ''' Swaps Checked and Unchecked and returns Indeterminate for anything else. No return type is
    ''' declared, so it returns Object, which is converted back when passed as a CheckState.
    ''' </summary>
    Private Function Not_Checkstate(ByVal state As CheckState)
        Select Case state
            Case CheckState.Checked
                Return CheckState.Unchecked
            Case CheckState.Unchecked
                Return CheckState.Checked

        End Select
        Return CheckState.Indeterminate
    End Function

    ''' <summary>
    ''' With no card object it shows Disconnected and disables the relay group. When connected, each
    ''' button is painted from its Status_Master field. Buttons 8 and 9 show On whenever their PWM
    ''' value is above zero, for example 128 gives On and 0 gives Off. When the object exists but is
    ''' not connected, only the caption changes.
    ''' </summary>
    Private Sub Display_On_Off_Buttons_State()

        If arduinoCard Is Nothing Then
            GroupBox1.Text = "Disconnected"
            GroupBox1.Enabled = False
            Exit Sub
        End If
        If arduinoCard.Connected Then
            GroupBox1.Enabled = True
            GroupBox1.Text = "Connected"
            ' With the normally-closed setting, button 1 shows the inverse of Rel_Power_Reset.
            ' This mirrors the inversion SetRelay applies when it sends commands to Power_Reset.
            If My.Settings.def_REL_8_NC Then
                Set_Button_State_And_Color(REL_1_ON, Not_Checkstate(arduinoCard.Status_Master.Rel_Power_Reset))
            Else
                Set_Button_State_And_Color(REL_1_ON, arduinoCard.Status_Master.Rel_Power_Reset)
            End If
            Set_Button_State_And_Color(REL_2_ON, arduinoCard.Status_Master.Rel_Telescope_Light)
            Set_Button_State_And_Color(REL_3_ON, arduinoCard.Status_Master.Rel_CCD_Fan)
            Set_Button_State_And_Color(REL_4_ON, arduinoCard.Status_Master.Rel_InBox)
            Set_Button_State_And_Color(REL_5_ON, arduinoCard.Status_Master.Rel_Motor)
            Set_Button_State_And_Color(REL_6_ON, arduinoCard.Status_Master.Rel_Cw_Close)
            Set_Button_State_And_Color(REL_7_ON, arduinoCard.Status_Master.Rel_CCw_Open)

            Set_Button_State_And_Color(REL_8_ON, IIf(arduinoCard.Status_Master.PWM_1 > 0, CheckState.Checked, CheckState.Unchecked))
            Set_Button_State_And_Color(REL_9_ON, IIf(arduinoCard.Status_Master.PWM_2 > 0, CheckState.Checked, CheckState.Unchecked))
        Else
            GroupBox1.Text = "Disconnected"
        End If

    End Sub

    ''' <summary>
    ''' Blocks the UI thread for the whole interval and then processes pending messages once, so the
    ''' window does not repaint during the sleep. Pauses add up across calls, for example nine
    ''' Relay_On_Off calls each wait their own pause.
    ''' </summary>
    Public Sub Pause_Soft(ByVal miliseconds As Integer)
        System.Threading.Thread.Sleep(miliseconds)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the position of the case-insensitive name match among the enum's names, and 0 if
    ''' nothing matches. GetNames lists names in value order, so the position equals the member's
    ''' value only when the values run 0, 1, 2 … without gaps.
    ''' </summary>
    Public Function Get_Communication_Mode(ByVal mode As String) As ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum

        Dim i As Integer = 0
        For Each c In [Enum].GetNames(GetType(ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum))
            If c.ToLower = mode.ToLower Then Return i
            i += 1
        Next
        Return 0
    End Function

    ''' <summary>
    ''' After the object is set to Nothing, Display_On_Off_Buttons_State takes its Nothing branch,
    ''' which disables the relay group. The card information labels are also reset. Connect builds a
    ''' fresh object, so reconnecting afterwards works.
    ''' </summary>
    Private Sub Disconnect()
        If Not arduinoCard Is Nothing Then
            arduinoCard.DisConnect(arduinoCard.arduinodevice, cardError)
            arduinoCard = Nothing
        End If
        Display_On_Off_Buttons_State()
        Button_Connect.Enabled = True
        Button_Disconnect.Enabled = False
        Label_Firmware_Ver.Text = "Firmware: ?"
        Label_Bootloader_Version.Text = "Bootloader: ?"
        Label_Mode.Text = "Mode: ?"
        GroupBox_CardInfo.Enabled = False
    End Sub

    ''' <summary>
    ''' Always discards the old object and builds a new one filled from settings before calling the
    ''' library's Connect. On error it shows a message only when displayMessage is True and then
    ''' waits two seconds. On success it enables the controls, reads firmware, bootloader and mode,
    ''' and returns before Get_Relays_State, so the buttons are filled in by the next status poll.
    ''' </summary>
    Private Sub Connect(ByVal displayMessage As Boolean)
        Time_Thick = 0
        arduinoCard = Nothing
        arduinoCard = New ArduinoLibrary.Arduino
        cardError = Nothing
        arduinoCard.last_command_Error_Status = Nothing
        arduinoCard.arduinodevice.responce = "SD_ROLLOFF"
        arduinoCard.arduinodevice.password = My.Settings.def_Password
        arduinoCard.arduinodevice.name = "mivevia"
        arduinoCard.arduinodevice.ip = My.Settings.def_IP_Address
        arduinoCard.arduinodevice.com_port_name = My.Settings.def_COM_Port
        ' An unknown mode name in settings falls back to value 0 through Get_Communication_Mode.
        arduinoCard.arduinodevice.communication_mode = Get_Communication_Mode(My.Settings.def_Communication_Mode)
        arduinoCard.Connect(arduinoCard.arduinodevice, cardError)
        If cardError <> Arduino.command_error_status.no_Error Then
            If displayMessage Then MsgBox("Card connection error", vbOKOnly + vbExclamation)
            Pause_Soft(2000)
        End If
        If Not arduinoCard Is Nothing Then

            If arduinoCard.Connected = True Then
                Button_Connect.Enabled = False
                Button_Disconnect.Enabled = True
                GroupBox_CardInfo.Enabled = True
                ' Only the text after the last '|' of the reply is shown, so a reply "a|b|c"
                ' displays "c".
                Label_Firmware_Ver.Text = "Firmware: " & arduinoCard.execute(arduinoCard.arduinodevice, arduinoCard.DetectedBoardMode, Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion)).Split("|"c).Last
                Label_Bootloader_Version.Text = "Bootloader: " & arduinoCard.getBootloaderVersion(arduinoCard.DetectedBoardMode)
                Label_Mode.Text = "Mode: " & arduinoCard.execute(arduinoCard.arduinodevice, arduinoCard.DetectedBoardMode, Arduino.Command_ToString(Arduino.Commands.getMode)).Split("|"c).Last
                Exit Sub
            End If

        End If
        Get_Relays_State()
    End Sub


    ''' <summary>
    ''' Takes a card pin and "ON" or "OFF" in any case. It maps the pin back to a button number to
    ''' read the cache, and sends nothing when the cache already matches: with Relay_State(3) =
    ''' True, a request of "ON" for CCD_Fan returns at once. When the card is disconnected nothing
    ''' is sent and the cache is left unchanged.
    ''' </summary>
    Private Sub SetRelay(ByVal relayNumber As Arduino.pins_Relays, state As String)
        Dim cmd As String
        If arduinoCard Is Nothing Then Exit Sub
        state = state.ToUpper
        Dim scope_relay_no = Card_Relay_Number_To_RelayNum(relayNumber)
        Dim current_state As Boolean = Relay_State(scope_relay_no)

        ' With the normally-closed setting, the requested state is inverted and current_state is
        ' forced to its opposite. The skip checks below therefore never drop a command for this
        ' relay. The display side inverts button 1, which RelayNum_To_Card_Relay_Number maps to
        ' Power_Reset (8).
        If relayNumber = Arduino.pins_Relays.Power_Reset And My.Settings.def_REL_8_NC Then
            If state = "ON" Then
                state = "OFF"
                current_state = True
            Else
                state = "ON"
                current_state = False
            End If
        End If

        ' These checks are what make repeated On or Off requests, such as All On twice, cost no
        ' card traffic.
        If current_state And state = "ON" Then Exit Sub
        If Not current_state And state = "OFF" Then Exit Sub

        If arduinoCard.Connected Then
            cmd = ""
            Select Case state.ToUpper
                Case "ON"
                    cmd = Arduino.Command_ToString(Arduino.Commands.switchOnRelay)
                Case "OFF"
                    cmd = Arduino.Command_ToString(Arduino.Commands.switchOffRelay)
            End Select
            ' The pin enum is concatenated as its numeric value, giving "<verb>=<pin number>".
            cmd = cmd & "=" & relayNumber
            arduinoCard.execute(arduinoCard.arduinodevice, arduinoCard.DetectedBoardMode, cmd)
            ' Each command sent costs a 500 ms pause; the reply is not read.
            Pause_Soft(500)
            ' The cache is updated only after a command has actually been sent.
            Relay_State(scope_relay_no) = (state = "ON")
        End If
    End Sub

    ''' <summary>
    ''' Fixed table from button number to card pin. Numbers outside 1–9 return the enum's zero
    ''' value.
    ''' </summary>
    Private Function RelayNum_To_Card_Relay_Number(ByVal button_number As Integer) As Arduino.pins_Relays
        Dim r As Arduino.pins_Relays = Nothing
        Select Case button_number
            Case 1 : r = Arduino.pins_Relays.Power_Reset
            Case 2 : r = Arduino.pins_Relays.Telescope_Light
            Case 3 : r = Arduino.pins_Relays.CCD_Fan
            Case 4 : r = Arduino.pins_Relays.InBox_Heater
            Case 5 : r = Arduino.pins_Relays.Motor_Heater
            Case 6 : r = Arduino.pins_Relays.CW_Close
            Case 7 : r = Arduino.pins_Relays.CCW_Open
            Case 8 : r = Arduino.pins_Relays.PWM_1
            Case 9 : r = Arduino.pins_Relays.PWM_2
        End Select
        Return r
    End Function
    ''' <summary>
    ''' Inverse of RelayNum_To_Card_Relay_Number. A pin not in the table gives 0, which makes
    ''' callers use Relay_State(0).
    ''' </summary>
    Private Function Card_Relay_Number_To_RelayNum(ByVal card_pin As Arduino.pins_Relays) As Integer
        Dim r As Integer = Nothing
        Select Case card_pin
            Case Arduino.pins_Relays.Power_Reset : r = 1
            Case Arduino.pins_Relays.Telescope_Light : r = 2
            Case Arduino.pins_Relays.CCD_Fan : r = 3
            Case Arduino.pins_Relays.InBox_Heater : r = 4
            Case Arduino.pins_Relays.Motor_Heater : r = 5
            Case Arduino.pins_Relays.CW_Close : r = 6
            Case Arduino.pins_Relays.CCW_Open : r = 7
            Case Arduino.pins_Relays.PWM_1 : r = 8
            Case Arduino.pins_Relays.PWM_2 : r = 9
        End Select
        Return r
    End Function

    ''' <summary>
    ''' The late-bound .name call means any control passed in must have a Name property.
    ''' </summary>
    Private Function Get_Button_Name(ByVal sender As Object) As String
        Return sender.name.ToString.ToUpper
    End Function
    ''' <summary>
    ''' Takes the fifth character of the upper-cased name and converts it implicitly to Integer, for
    ''' example "REL_7_ON" gives 7 and "REL_2_TIMEOFF" gives 2. Only single-digit numbers after a
    ''' four-character prefix work.
    ''' </summary>
    Private Function Get_Button_Number(ByVal sender As Object) As Integer
        Return Get_Button_Name(sender).Substring(4, 1)
    End Function

    ''' <summary>
    ''' The On/Off button shows the current state, so a click asks for the opposite: text "On" gives
    ''' "OFF". A name containing RESET or STATE overrides this, and any other text, such as "?",
    ''' gives "".
    ''' </summary>
    Private Function get_Button_Command(ByVal sender As Button) As String
        Dim Name As String = Get_Button_Name(sender)
        Dim Command As String = ""

        Select Case sender.Text.ToUpper
            Case "ON"
                Command = "OFF"
            Case "OFF"
                Command = "ON"
        End Select

        If Name.Contains("RESET") Then Command = "RESET"
        If Name.Contains("STATE") Then Command = "STATE"

        Return Command
    End Function

    ''' <summary>
    ''' Toggles the clicked relay, logs the request, then polls the card so the button reflects the
    ''' status the card reports rather than the request.
    ''' </summary>
    Private Sub REL_Click(sender As Object, e As EventArgs) Handles REL_1_ON.Click, REL_2_ON.Click, REL_3_ON.Click, REL_4_ON.Click, REL_5_ON.Click, REL_6_ON.Click, REL_7_ON.Click, REL_8_ON.Click, REL_9_ON.Click
        Dim relay_no As Integer = Get_Button_Number(sender)
        Dim Command As String = get_Button_Command(sender)
        Dim new_relay_no As Arduino.pins_Relays = Nothing
        new_relay_no = RelayNum_To_Card_Relay_Number(relay_no)
        Log("relay: " & relay_no & " " + Command)
        SetRelay(new_relay_no, Command)
        Get_Relays_State()

    End Sub
    ''' <summary>
    ''' Loads the configured number of seconds into the button text, which starts that relay's
    ''' countdown on the next Timer_Reset tick.
    ''' </summary>
    Private Sub Reset_Click(sender As Object, e As EventArgs) Handles REL_1_Reset.Click, REL_2_Reset.Click, REL_3_Reset.Click, REL_4_Reset.Click, REL_5_Reset.Click, REL_6_Reset.Click, REL_7_Reset.Click, REL_8_Reset.Click, REL_9_Reset.Click
        sender.text = My.Settings.def_Reset_Time_In_Seconds
    End Sub

    ''' <summary>
    ''' The button text doubles as state: "Reset" means idle and a number means the ticks left. With
    ''' the setting "10", the first tick sees "10", toggles the relay (for example On to Off) and
    ''' shows 9. The tick that reaches 0 toggles it back and restores "Reset". Each tick takes one
    ''' step.
    ''' </summary>
    Private Sub Reset_Time_Count_Down(ByVal button As Button)
        Dim state_to_set As String = ""
        Dim relay_no As Integer = Get_Button_Number(button)
        Dim new_relay_no As Arduino.pins_Relays = Nothing
        new_relay_no = RelayNum_To_Card_Relay_Number(relay_no)

        If button.Text = My.Settings.def_Reset_Time_In_Seconds Then
            If Relay_State(relay_no) Then state_to_set = "OFF" Else state_to_set = "ON"
            SetRelay(new_relay_no, state_to_set)
            Get_Relays_State()
        End If

        If button.Text <> "Reset" Then
            ' my_Cdbl accepts either '.' or ',' as the decimal mark.
            Dim number As Double = my_Cdbl(button.Text)
            number -= 1
            button.Text = number
        End If

        ' String comparison: "9" and "10" are greater than "0", and "Reset" is too because letters
        ' sort after digits, so idle buttons stop here. Only "0" continues.
        If button.Text > "0" Then Exit Sub

        If Relay_State(relay_no) Then state_to_set = "OFF" Else state_to_set = "ON"
        SetRelay(new_relay_no, state_to_set)
        Get_Relays_State()
        button.Text = "Reset"

    End Sub

    ''' <summary>
    ''' The timer is stopped during the sweep because SetRelay and Relay_On_Off pause with DoEvents,
    ''' which could otherwise re-enter this handler. The buttons are processed 1 through 9 in order.
    ''' </summary>
    Private Sub Timer_Reset_Tick(sender As Object, e As EventArgs) Handles Timer_Reset.Tick
        Timer_Reset.Stop()

        Reset_Time_Count_Down(REL_1_Reset)
        Reset_Time_Count_Down(REL_2_Reset)
        Reset_Time_Count_Down(REL_3_Reset)
        Reset_Time_Count_Down(REL_4_Reset)
        Reset_Time_Count_Down(REL_5_Reset)
        Reset_Time_Count_Down(REL_6_Reset)
        Reset_Time_Count_Down(REL_7_Reset)
        Reset_Time_Count_Down(REL_8_Reset)
        Reset_Time_Count_Down(REL_9_Reset)

        Timer_Reset.Start()
    End Sub

    Private Sub Button_Connect_Click(sender As Object, e As EventArgs) Handles Button_Connect.Click
        Connect(True)
    End Sub

    Private Sub Button_Disconnect_Click(sender As Object, e As EventArgs) Handles Button_Disconnect.Click
        Disconnect()
    End Sub

    ''' <summary>
    ''' Disconnects before opening the modal settings dialog and does not reconnect afterwards.
    ''' </summary>
    Private Sub Button_Config_Click(sender As Object, e As EventArgs) Handles Button_Config.Click
        If Not arduinoCard Is Nothing Then Disconnect()
        Config.ShowDialog()
    End Sub

    Private Sub Button_Exit_Click(sender As Object, e As EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sets the cache to the requested state even when SetRelay skipped the command or was not
    ''' connected, then waits the all-on/off pause. For example "0,5" gives 500 ms after truncation
    ''' to Integer.
    ''' </summary>
    Private Sub Relay_On_Off(ByVal relay_no As Integer, ByVal state As String)
        Dim new_relay_no As Arduino.pins_Relays = Nothing
        new_relay_no = RelayNum_To_Card_Relay_Number(relay_no)
        SetRelay(new_relay_no, state)
        Log(state & " relay " & relay_no)
        Relay_State(relay_no) = (state = "ON")
        Dim a As Integer = My_Cdbl(My.Settings.def_All_ON_OFF_Pause_In_Seconds) * 1000
        Pause_Soft(a)

    End Sub

    ''' <summary>
    ''' Replaces both '.' and ',' with the current culture's decimal separator, so "1.5" and "1,5"
    ''' both give 1.5 whatever the culture. Blank text gives 0, and non-numeric text makes CDbl
    ''' throw.
    ''' </summary>
    Private Function my_Cdbl(ByVal number As String) As Double
        number = number.Trim
        If number = "" Then Return 0
        number = number.Replace(".", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator())
        number = number.Replace(",", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator())
        Return CDbl(number)
    End Function

    ''' <summary>
    ''' Switches relays 1 to 9 in order, and All Off below uses the reverse order. Each step waits
    ''' the all-on/off pause through Relay_On_Off.
    ''' </summary>
    Private Sub Button_Set_All_On_Click(sender As Object, e As EventArgs) Handles Button_Turn_All_On.Click

        Relay_On_Off(1, "ON")
        Relay_On_Off(2, "ON")
        Relay_On_Off(3, "ON")
        Relay_On_Off(4, "ON")
        Relay_On_Off(5, "ON")
        Relay_On_Off(6, "ON")
        Relay_On_Off(7, "ON")
        Relay_On_Off(8, "ON")
        Relay_On_Off(9, "ON")

    End Sub

    Private Sub Button_Set_All_Off_Click(sender As Object, e As EventArgs) Handles Button_Turn_All_Off.Click
        Relay_On_Off(9, "OFF")
        Relay_On_Off(8, "OFF")
        Relay_On_Off(7, "OFF")
        Relay_On_Off(6, "OFF")
        Relay_On_Off(5, "OFF")
        Relay_On_Off(4, "OFF")
        Relay_On_Off(3, "OFF")
        Relay_On_Off(2, "OFF")
        Relay_On_Off(1, "OFF")

    End Sub

    ''' <summary>
    ''' Compares the clock as "HH:mm" text exactly with the box, so "7:30" never matches and "07:30"
    ''' does. On a match it runs the Windows shutdown command with /h, which hibernates. It is
    ''' checked on every Timer_Status tick.
    ''' </summary>
    Private Sub ShutDown_PC()
        If ShutDown_PC_Time.Text.Trim = "" Then Exit Sub
        Dim hour As String = Format(Now.Hour, "00")
        Dim minute As String = Format(Now.Minute, "00")
        Dim h As String = hour & ":" & minute
        If h = ShutDown_PC_Time.Text Then
            System.Diagnostics.Process.Start("shutdown", "/h")
        End If
    End Sub

    ''' <summary>
    ''' Runs on Leave, not on TextChanged. The relay number comes from the box name, and both the on
    ''' and off text of that relay are sent to the card. Nothing is sent while disconnected.
    ''' </summary>
    Private Sub Time_On_Off_TextChanged(sender As Object, e As EventArgs) Handles REL_8_TimeOn.Leave, REL_7_TimeOn.Leave, REL_6_TimeOn.Leave, REL_9_TimeOn.Leave, REL_5_TimeOn.Leave, REL_4_TimeOn.Leave, REL_3_TimeOn.Leave, REL_2_TimeOn.Leave, REL_1_TimeOn.Leave, REL_9_TimeOff.Leave, REL_8_TimeOff.Leave, REL_7_TimeOff.Leave, REL_6_TimeOff.Leave, REL_5_TimeOff.Leave, REL_4_TimeOff.Leave, REL_3_TimeOff.Leave, REL_2_TimeOff.Leave, REL_1_TimeOff.Leave
        If arduinoCard Is Nothing Then Exit Sub
        Dim relay_no As Integer = Get_Button_Number(sender)
        Dim new_relay_no As Arduino.pins_Relays = Nothing
        new_relay_no = RelayNum_To_Card_Relay_Number(relay_no)

        Select Case relay_no

            Case 1
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_1_TimeOn.Text, REL_1_TimeOff.Text)
            Case 2
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_2_TimeOn.Text, REL_2_TimeOff.Text)
            Case 3
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_3_TimeOn.Text, REL_3_TimeOff.Text)
            Case 4
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_4_TimeOn.Text, REL_4_TimeOff.Text)
            Case 5
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_5_TimeOn.Text, REL_5_TimeOff.Text)
            Case 6
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_6_TimeOn.Text, REL_6_TimeOff.Text)
            Case 7
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_7_TimeOn.Text, REL_7_TimeOff.Text)
            Case 8
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_8_TimeOn.Text, REL_8_TimeOff.Text)
            Case 9
                arduinoCard.SetRelayOnOffTime(arduinoCard, arduinoCard.DetectedBoardMode, new_relay_no, REL_9_TimeOn.Text, REL_9_TimeOff.Text)
        End Select

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Label_Card_Time.Text = Format(arduinoCard.GetCardTime(arduinoCard, arduinoCard.DetectedBoardMode) + arduinoCard.TimeZone(), "HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Clears all eighteen boxes and then sends clear_on_off_time by its enum member name. Setting
    ''' Text raises no Leave, so no per-relay SetRelayOnOffTime calls are made.
    ''' </summary>
    Private Sub Button_Clear_On_Off_Time_Click(sender As Object, e As EventArgs) Handles Button_Clear_On_Off_Time.Click
        REL_1_TimeOn.Text = ""
        REL_2_TimeOn.Text = ""
        REL_3_TimeOn.Text = ""
        REL_4_TimeOn.Text = ""
        REL_5_TimeOn.Text = ""
        REL_6_TimeOn.Text = ""
        REL_7_TimeOn.Text = ""
        REL_8_TimeOn.Text = ""
        REL_9_TimeOn.Text = ""

        REL_1_TimeOff.Text = ""
        REL_2_TimeOff.Text = ""
        REL_3_TimeOff.Text = ""
        REL_4_TimeOff.Text = ""
        REL_5_TimeOff.Text = ""
        REL_6_TimeOff.Text = ""
        REL_7_TimeOff.Text = ""
        REL_8_TimeOff.Text = ""
        REL_9_TimeOff.Text = ""

        If arduinoCard Is Nothing Then Exit Sub
        arduinoCard.execute(arduinoCard.arduinodevice, arduinoCard.DetectedBoardMode, ArduinoLibrary.Arduino.Commands.clear_on_off_time.ToString)

    End Sub

    ''' <summary>
    ''' Any exception from Ping, such as an unresolvable host name, is reported as False.
    ''' </summary>
    Public Function PingHost(ipAddress As String, Optional timeout As Integer = 2000) As Boolean
        Try
            Using ping As New System.Net.NetworkInformation.Ping()
                Dim pingReply = ping.Send(ipAddress, timeout)
                Return pingReply.Status = System.Net.NetworkInformation.IPStatus.Success
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' pingStartTime marks the last successful ping or the last power cycle. pingWaitForReset is
    ''' True after a power cycle and blocks another one until the wake-up time has passed.
    ''' </summary>
    Private pingStartTime As DateTime = DateTime.Now
    Private pingWaitForReset As Boolean = False
    ''' <summary>
    ''' Tries up to four pings with a 2 s timeout each and 500 ms between them, about 9.5 s at
    ''' worst. On success it clears the wait. On the first failure it power-cycles the relay (Off, 2
    ''' s, On) and starts the wait. With a wake-up time of 120 s, failures in the next 120 s do
    ''' nothing, the first failing tick after that clears the wait, and the following failing tick
    ''' cycles again.
    ''' </summary>
    Private Sub Reset_Relay_if_Ping_NotWork(ByVal relay_no As Integer, ByVal ip_address As String)
        Try
            If ip_address.Trim = "" Then Exit Sub
            If relay_no = 0 Then Exit Sub
            Dim ping_result As Boolean = PingHost(ip_address, 2000)
            If Not ping_result Then
                Pause_Soft(500)
                ping_result = PingHost(ip_address, 2000)
            End If
            If Not ping_result Then
                Pause_Soft(500)
                ping_result = PingHost(ip_address, 2000)
            End If
            If Not ping_result Then
                Pause_Soft(500)
                ping_result = PingHost(ip_address, 2000)
            End If
            If ping_result Then
                ResetPingSpanTime()
                ' ResetPingSpanTime sets the flag True, so it is cleared again here after a
                ' success.
                pingWaitForReset = False
                Label_Ping_result.Text = "Ping: OK"
                Label_Ping_result.BackColor = Color.White
                Exit Sub
            End If
            If Not ping_result And Not pingWaitForReset Then
                Label_Ping_result.Text = "Ping: Bad"
                Label_Ping_result.BackColor = Color.Red
                ResetPingSpanTime()
                pingWaitForReset = True
                Relay_On_Off(relay_no, "OFF")
                Pause_Soft(2000)
                Relay_On_Off(relay_no, "ON")
                Exit Sub
            End If
            If Not ping_result And PingSpanTime(My.Settings.Def_Ping_WakeUp_Time_In_Seconds) Then
                pingWaitForReset = False
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' True once the given number of seconds has passed since pingStartTime, for example 125 s
    ''' elapsed with seconds = 120.
    ''' </summary>
    Public Function PingSpanTime(seconds As Integer) As Boolean
        Return (DateTime.Now - pingStartTime).TotalSeconds >= seconds
    End Function

    Public Sub ResetPingSpanTime()
        pingStartTime = DateTime.Now
        pingWaitForReset = True
    End Sub

    ''' <summary>
    ''' Appends one timestamped line to a file in the program's start folder. Write errors are
    ''' ignored, so logging never interrupts relay handling.
    ''' </summary>
    Sub Log(ByVal s As String)
        Try
            Dim logPath As String = Application.StartupPath & "\PowerIP_Log.txt"
            Using writer As System.IO.StreamWriter = New System.IO.StreamWriter(logPath, True)
                writer.WriteLine(System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " - " & s)
            End Using
        Catch ex As Exception

        End Try
    End Sub
End Class
