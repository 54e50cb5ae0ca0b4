' A Windows form for driving a dome by hand and for running an unattended random test loop, with
' relay buttons, a switch list and an observing-conditions readout alongside. Connecting builds
' the dome, switch and OCH objects, either through the ASCOM DriverAccess layer or as direct
' SolraVex classes, and fills the switch list so that each list index is a switch number. A
' background worker started at load calls Demo_Test_Step once per cycle time. Each step picks a
' command, records it in shared fields and issues it to the dome. ProgressChanged, on the window
' thread, turns each new step into a line in the command list. Pause, GoTo range and cycle time
' are restored from settings on load and saved on close.
Imports System
Imports System.Threading
Imports System.ComponentModel
Imports System.Math
Imports ASCOM.SolraVex

Public Class BraleTro
    Dim DomeIsConnected As Boolean = False
    ''' <summary>
    ''' Separators of the application culture, used by My_CDbl to read user text as a number.
    ''' </summary>
    Dim DecimalSeparator = My.Application.Culture.NumberFormat.NumberDecimalSeparator
    Dim GroupSeparator = My.Application.Culture.NumberFormat.NumberGroupSeparator

    ''' <summary>
    ''' Declared without a type, so members are resolved at run time and either the DriverAccess
    ''' wrappers or the SolraVex classes can be held here; all three stay Nothing until
    ''' CreateDomeObject runs.
    ''' </summary>
    Dim Dome
    Dim Switch
    Dim OCH

    Dim SafetyMonitor As New SafetyMonitor

    ''' <summary>
    ''' Alternates 1, 2, 1, 2 across calls of RandomizeDomeComand while the shutter test is ticked,
    ''' giving Open and then Close.
    ''' </summary>
    Dim OldRandom As Integer = 1
    ''' <summary>
    ''' Raised by the worker for each issued step; ProgressChanged compares it with OldCycleCounter
    ''' so that each step is logged once.
    ''' </summary>
    Dim Cycle_Counter = 0
    ''' <summary>
    ''' Flips on every limit-test GoTo; starting at False makes the first limit GoTo use GoTo_To.
    ''' </summary>
    Dim select_Limits = False
    ''' <summary>
    ''' The last command and its display text, written on the worker thread and read by
    ''' ProgressChanged for the list entry.
    ''' </summary>
    Dim parameter_formated = ""
    Dim Command = ""
    Dim m_Limits_Test_Start As Boolean = False
    Dim st_Slaved As Boolean = False
    Dim OldCycleCounter = 0

    Private Sub BraleTro_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Settings are saved before the dome is released; CDbl reads with the current culture, so
        ' these boxes must hold numbers in that format.
        My.Settings.Def_Pause = CDbl(Pause_TextBox.Text)
        My.Settings.Def_GoTo_From = CDbl(GoTo_From.Text)
        My.Settings.Def_GoTo_To = CDbl(GoTo_To.Text)
        My.Settings.Def_LoopTime = TextBox_CycleTime.Text


        My.Settings.Save()

        If Not (Dome Is Nothing) Then
            DomeDisconnect()
        End If
    End Sub


    Private Sub BraleTro_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetUseAscom()
        Pause_TextBox.Text = My.Settings.Def_Pause
        GoTo_From.Text = My.Settings.Def_GoTo_From
        GoTo_To.Text = My.Settings.Def_GoTo_To
        TextBox_CycleTime.Text = My.Settings.Def_LoopTime

        Button_Connect.Text = "Connect"


        ' The worker runs from load until it is cancelled, but it only acts while the demo box is
        ' ticked and a connected dome is not slewing.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Turns decimal degrees into a sign plus zero-padded degrees, minutes and seconds, with an
    ''' implicit Object return.
    ''' </summary>
    Private Function FmtSexa(ByVal n As Double, ByVal ShowPlus As Boolean)
        Dim s As String
        Dim sg As String = "+"
        If (n < 0.0) Then n = -n : sg = "-"

        Dim d, m, sec As Integer

        ' Fix truncates, so each part is cut rather than rounded: 12.5 gives d = 12, then 0.5 × 60
        ' = 30 minutes and 0 seconds, shown as 012°30'00''.
        d = CInt(Fix(n))
        n = (n - d) * 60.0 : m = CInt(Fix(n))
        n = (n - m) * 60.0 : sec = CInt(Fix(n))

        s = Format(d, "000") & "°" & Format(m, "00") & "'" & Format(sec, "00") & "''"
        ' A minus sign always shows; a plus sign shows only when ShowPlus is set, so -12.5 with
        ' ShowPlus False gives -012°30'00''.
        If ShowPlus Or sg = "-" Then s = sg & s
        FmtSexa = s
    End Function

    ''' <summary>
    ''' Reads user or driver text as a Double, mapping blank text and placeholder words to 0 and
    ''' never throwing.
    ''' </summary>
    Private Function My_CDbl(ByVal s As String) As Double
        s = s.Replace(" ", "")
        If s = "" Then s = "0"
        If s = "None" Then s = "0"
        If s = "Unknown" Then s = "0"
        If s = "Not Set" Then s = "0"
        If s = "NotSet" Then s = "0"

        s = s.Replace("degrees", "")
        ' Group separators are removed before commas and points become the culture decimal
        ' separator. Under a point-decimal culture, "45.5 degrees" loses its space and "degrees"
        ' to give "45.5", which converts to 45.5.
        s = s.Replace(CStr(GroupSeparator), "")
        s = s.Replace(",", CStr(DecimalSeparator))
        s = s.Replace(".", CStr(DecimalSeparator))

        ' Any text that still fails to convert yields 0.0, so callers get a number for every
        ' input.
        Try
            My_CDbl = CDbl(s)
        Catch ex As Exception
            My_CDbl = 0.0
        End Try

    End Function

    Private Sub SetUseAscom()
        Dim UseASCOM_State As CheckState = UseASCOM.CheckState

    End Sub

    ''' <summary>
    ''' Matches processes by exact name, asks each match to close its main window, then kills it
    ''' without waiting.
    ''' </summary>
    Private Sub KillProcess(ProgramName As String)
        For Each p As Process In System.Diagnostics.Process.GetProcesses
            If p.ProcessName = ProgramName Then
                p.CloseMainWindow()
                p.Kill()
                p.Dispose()
            End If
        Next
    End Sub


    ''' <summary>
    ''' Always drops the current objects first, then builds new ones from the UseASCOM box; OCH is a
    ''' SolraVex ObservingConditions in both branches.
    ''' </summary>
    Private Sub CreateDomeObject()
        Try
            Dome = Nothing
            Switch = Nothing
            OCH = Nothing

            If (Dome Is Nothing) Then
                ' Ticked uses DriverAccess with fixed driver IDs; unticked creates the SolraVex
                ' classes directly.
                If (UseASCOM.Checked = True) Then
                    Dome = New ASCOM.DriverAccess.Dome("ASCOM.SolraVex.DomeLS")
                    Switch = New ASCOM.DriverAccess.Switch("ASCOM.SolraVex.DomeLS.Switch")
                    OCH = New ASCOM.SolraVex.ObservingConditions
                Else
                    Dome = New ASCOM.SolraVex.Dome
                    Switch = New ASCOM.SolraVex.Switch
                    OCH = New ASCOM.SolraVex.ObservingConditions
                End If
            End If
        Catch ex As Exception
            ' A failure shows a message and leaves whichever objects were already built before the
            ' error.
            MsgBox("Create Dome Error")
        End Try
    End Sub

    ''' <summary>
    ''' Takes down the dome first and clears the connected flag, then the switch and its list, then
    ''' OCH and its text.
    ''' </summary>
    Private Sub DomeDisconnect()
        Try
            If Not (Dome Is Nothing) Then
                Dome.Connected = False
                DomeIsConnected = False
                Dome = Nothing

                Switch.Connected = False
                Switch = Nothing
                Switch_List.Items.Clear()

                OCH = Nothing
                OCH_values.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' DomeConnect builds fresh objects each time, so any objects made earlier for the setup dialog
    ''' are replaced.
    ''' </summary>
    Private Sub DomeConnect()
        CreateDomeObject()

        If (Not (Dome Is Nothing)) Then
            Dome.Connected = True
            DomeIsConnected = True
            Switch.Connected = True
            OCH.Connected = True

            ' Switches are added in index order from 0, so a list index equals the switch number
            ' that Switch_List_ItemCheck sends.
            For i = 0 To Switch.MaxSwitch - 1
                Switch_List.Items.Add(Switch.GetSwitchName(i))
            Next

            OCH_Display()
        End If
    End Sub

    ''' <summary>
    ''' Toggles on DomeIsConnected rather than on whether Dome exists; the button caption follows
    ''' the new state.
    ''' </summary>
    Private Sub Button_Connect_Click(sender As Object, e As EventArgs) Handles Button_Connect.Click
        If (Dome Is Nothing) Then CreateDomeObject()

        If DomeIsConnected Then
            DomeDisconnect()
            Button_Connect.Text = "Connect"
        Else
            DomeConnect()
            Button_Connect.Text = "Disconnect"
        End If

    End Sub

    Private Sub Button_Config_Click(sender As Object, e As EventArgs) Handles Button_Config.Click
        ' Creates the objects if none exist, so the setup dialog can be opened before connecting.
        If (Dome Is Nothing) Then CreateDomeObject()
        Dome.SetupDialog()
    End Sub

    Private Sub Button_Exit_Click(sender As Object, e As EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each relay button sends a fixed command string through Dome.CommandString, and only while
    ''' the connected flag is set.
    ''' </summary>
    Private Sub Button_Fan_On_Click(sender As Object, e As EventArgs) Handles Button_Fan_On.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Fan_On")
        End If
    End Sub

    Private Sub ButtonFan_Off_Click(sender As Object, e As EventArgs) Handles ButtonFan_Off.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Fan_Off")
        End If
    End Sub

    Private Sub Button_Light_ON_Click(sender As Object, e As EventArgs) Handles Button_Light_ON.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Light_On")
        End If
    End Sub

    Private Sub Button_Light_OFF_Click(sender As Object, e As EventArgs) Handles Button_Light_OFF.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Light_Off")
        End If
    End Sub

    Private Sub Button_CCD_ON_Click(sender As Object, e As EventArgs) Handles Button_CCD_ON.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_CCD_On")
        End If
    End Sub

    Private Sub Button_CCD_OFF_Click(sender As Object, e As EventArgs) Handles Button_CCD_OFF.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_CCD_Off")
        End If
    End Sub

    Private Sub Button_Scope_ON_Click(sender As Object, e As EventArgs) Handles Button_Scope_ON.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Telescope_On")
        End If
    End Sub

    Private Sub Button_Scope_Off_Click(sender As Object, e As EventArgs) Handles Button_Scope_Off.Click
        If (DomeIsConnected = True) Then
            Dome.CommandString("Relay_Telescope_Off")
        End If
    End Sub

    Private Sub Button_ChoseDome_Click(sender As Object, e As EventArgs) Handles Button_ChoseDome.Click
        ' Opens the late-bound chooser filtered to dome drivers.
        Dim Chooser = CreateObject("DriverHelper.Chooser")
        Chooser.DeviceType = "Dome"
        Chooser.Choose()
    End Sub


    ''' <summary>
    ''' Returns a random value in [From, To) as text with at most four decimals, using the current
    ''' culture's decimal separator.
    ''' </summary>
    Private Function RandomizeDomeComandParameter(ByVal Scope_From As Integer, ByVal Scope_To As Integer) As String
        Dim m_Random_Value As Double
        Randomize()
        ' Rnd is in [0, 1), so From 10 and To 350 with Rnd 0.25 give 10 + 340 × 0.25 = 95.
        m_Random_Value = Scope_From + ((Scope_To - Scope_From) * (Rnd()))
        RandomizeDomeComandParameter = Format(m_Random_Value, "###.####")

    End Function

    ''' <summary>
    ''' Picks the next demo command at random, then applies the shutter-test override.
    ''' </summary>
    Private Function RandomizeDomeComand() As String
        Dim Random As Integer
        RandomizeDomeComand = ""
        Randomize()

        ' Int(8 × Rnd + 1) gives 1 to 8 with equal chance. Open and Close need the shutter box and
        ' Pause needs a non-zero pause, so without them every case falls back to GoTo.
        Random = Int((8 * Rnd()) + 1)

        ' Use the random value to produce a specific random command
        Select Case Random
            Case 1
                If (With_Shutter_CheckBox.Checked = True) Then
                    RandomizeDomeComand = "Open"
                Else
                    RandomizeDomeComand = "GoTo"
                End If

            Case 2
                If (With_Shutter_CheckBox.Checked = True) Then
                    RandomizeDomeComand = "Close"
                Else
                    RandomizeDomeComand = "GoTo"
                End If

            Case 3
                RandomizeDomeComand = "GoTo"
            Case 4
                RandomizeDomeComand = "GoTo"
            Case 5
                RandomizeDomeComand = "GoTo"

            Case 6
                RandomizeDomeComand = "GoTo"

            Case 7
                RandomizeDomeComand = "GoTo"
            Case 8
                If CDbl(Pause_TextBox.Text) <> 0 Then
                    RandomizeDomeComand = "Pause"
                Else
                    RandomizeDomeComand = "GoTo"
                End If

        End Select

        ' To be sure that we will have open command
        If (Shutter_Test_CheckBox.Checked = True) Then
            ' While the shutter test is ticked, Random is taken from OldRandom, which cycles 1
            ' then 2, so every call returns Open, then Close, and so on, whatever was drawn.
            Random = OldRandom
            OldRandom += 1
            If (OldRandom = 3) Then
                OldRandom = 1
            End If
            If (Random = 1) Then
                RandomizeDomeComand = "Open"
            End If

            If (Random = 2) Then
                RandomizeDomeComand = "Close"
            End If


        End If

    End Function


    ''' <summary>
    ''' Runs on the worker thread: one random command per call, sent to the late-bound dome.
    ''' </summary>
    Private Sub Demo_Test_Step()

        Dim Limits_From As String

        If (Demo_Test_CheckBox1.Checked = True) Then
            ' The Slewing check holds back the next command until the last move ends; a
            ' disconnected or missing dome skips the step without counting it.
            If ((Not (Dome Is Nothing)) AndAlso (Dome.Connected) AndAlso (Not Dome.Slewing)) Then
                ' The counter rises before the command is sent, so a step that then fails is still
                ' logged.
                Cycle_Counter += 1

                ' RANDOMIZE DOME COMMAND
                Command = RandomizeDomeComand()

                'choose randomize or Test with limits
                Limits_From = ""

                If (Command = "Pause") Then
                    ' A pause length is drawn between 0 and the Pause box value in seconds.
                    Limits_From = RandomizeDomeComandParameter(0, CInt(Pause_TextBox.Text))
                End If

                ' for all cycles we randomize parameters      
                ' Check if it is Goto command
                If (Command = "GoTo") And m_Limits_Test_Start = False Then
                    Limits_From = RandomizeDomeComandParameter(CInt(GoTo_From.Text), CInt(GoTo_To.Text))
                End If

                ' If Goto command perform limit test

                If (Command = "GoTo") And m_Limits_Test_Start = True Then
                    ' In the limit test, GoTos alternate between the two ends: first GoTo_To, then
                    ' GoTo_From, and so on, because select_Limits starts False and flips after
                    ' each use.
                    If (select_Limits) Then
                        Limits_From = GoTo_From.Text
                    End If

                    If (Not (select_Limits)) Then
                        Limits_From = GoTo_To.Text
                    End If
                    select_Limits = Not select_Limits
                End If


                ' Format and display randomize or Test with limits
                If (Command = "GoTo") Then
                    ' Only GoTo targets are shown in sexagesimal, so 123.5 is listed as
                    ' 123°30'00''; a pause keeps its plain number text.
                    parameter_formated = FmtSexa(CDbl(Limits_From), False)
                Else
                    parameter_formated = Limits_From
                End If

                'Do the Real Command according the randomized sequence number. 

                Select Case Command
                    Case "GoTo"
                        ' The target is passed as text; late binding converts it for the call.
                        Dome.SlewToAzimuth(Limits_From)

                    Case "Pause"
                        ' Seconds become milliseconds, so "1.5" gives 1500. Sent as the Dome_Pause
                        ' action, which both the DriverAccess dome and 005's Dome take.
                        Dome.Action("Dome_Pause", CStr(CInt(CDbl(Limits_From) * 1000)))
                    Case "Derotate"
                        Dome.Dome_Derotate

                    Case "Open"
                        Dome.OpenShutter()

                    Case "Close"
                        Dome.CloseShutter()

                End Select

            End If

        End If
    End Sub

    Private Sub Button_Park_Click(sender As Object, e As EventArgs) Handles Button_Park.Click

        ' AndAlso keeps Connected from being read when Dome is Nothing; the same guard precedes
        ' each of the manual dome buttons below.
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.Park
        End If

    End Sub

    Private Sub Button_Home_Click(sender As Object, e As EventArgs) Handles Button_Home.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.FindHome
        End If
    End Sub

    Private Sub Button_SlewTo_Click(sender As Object, e As EventArgs) Handles Button_SlewTo.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            ' The box goes through My_CDbl, so blank or unreadable text sends the dome to azimuth
            ' 0.
            Dome.SlewToAzimuth(My_CDbl(TextBox_Slev_And_Sync_Value.Text))
        End If
    End Sub

    Private Sub Button_SyncTo_Click(sender As Object, e As EventArgs) Handles Button_SyncTo.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.SyncToAzimuth(My_CDbl(TextBox_Slev_And_Sync_Value.Text))
        End If
    End Sub


    Private Sub Button_Slew_ToAltitude_Click(sender As Object, e As EventArgs) Handles Button_Slew_ToAltitude.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.SlewToAltitude(My_CDbl(TextBox_Slew_To_Altitude_Value.Text))
        End If
    End Sub

    Private Sub Button_Shutter_Open_Click(sender As Object, e As EventArgs) Handles Button_Shutter_Open.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.OpenShutter()
        End If
    End Sub

    Private Sub Button_Shutter_Close_Click(sender As Object, e As EventArgs) Handles Button_Shutter_Close.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.CloseShutter()
        End If
    End Sub

    Private Sub Button_Dome_Stop_Click(sender As Object, e As EventArgs) Handles Button_Dome_Stop.Click
        If ((Not (Dome Is Nothing)) AndAlso Dome.connected) Then
            Dome.AbortSlew
        End If
    End Sub


    Private Sub Button_Limits_Test_Click(sender As Object, e As EventArgs) Handles Button_Limits_Test.Click
        ' Only affects GoTo steps in Demo_Test_Step; select_Limits is not reset, so a restarted
        ' test continues the alternation where it left off.
        m_Limits_Test_Start = Not m_Limits_Test_Start
    End Sub

    Private Sub Button_Slaved_Click(sender As Object, e As EventArgs) Handles Button_Slaved.Click
        If (Not (Dome Is Nothing)) Then
            Try
                ' Reads the current Slaved state and writes its opposite only while connected; any
                ' driver error is ignored.
                st_Slaved = Not Dome.slaved
                If (Dome.connected) Then
                    Dome.slaved = st_Slaved

                End If

            Catch ex As Exception

            End Try
        End If
    End Sub


    Private Sub Demo_Test_CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles Demo_Test_CheckBox1.CheckedChanged


    End Sub

    ''' <summary>
    ''' Loops until cancellation is requested: one guarded demo step, a sleep of one cycle time,
    ''' then a progress report.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim i As Integer = 0

        If BackgroundWorker1.CancellationPending = True Then
        Else
            While (BackgroundWorker1 IsNot Nothing And BackgroundWorker1.CancellationPending = False)

                ' A step that fails, as when the dome is disconnected meanwhile, ends only that
                ' step; the loop goes on.
                Try
                    Demo_Test_Step()
                Catch ex As Exception

                End Try
                ' Seconds become milliseconds, so 1.5 sleeps 1500 ms; unreadable text becomes 0
                ' and the loop runs without pausing.
                Thread.Sleep(My_CDbl(TextBox_CycleTime.Text) * 1000)
                i += 1
                ' The progress value wraps from 999 to 0; only the report itself matters to
                ' ProgressChanged, not its value.
                If (i > 999) Then i = 0
                BackgroundWorker1.ReportProgress(i)
            End While
        End If

    End Sub

    ' the code for the BACKGROUND WORKER

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged


        ' If several steps run before this handler does, only the latest one is logged, since the
        ' shared fields then hold its values.
        If (Cycle_Counter <> OldCycleCounter) Then
            ' rotate the listbox (here on the window's thread, not in the worker)
            If (CommandListBox.Items.Count > 15) Then
                ' At 16 entries the oldest is removed before the add, so the list never holds more
                ' than 16 lines.
                CommandListBox.Items.RemoveAt(0)
            End If
            ' Cycle 7 slewing to 123.5 gives "0007. GoTo 123°30'00''".
            CommandListBox.Items.Add(Format(Cycle_Counter, "0000") + ". " + Command + " " + parameter_formated)
            OldCycleCounter = Cycle_Counter
            Refresh()
        End If

    End Sub


    ''' <summary>
    ''' The ticked list index is used as the switch number, and the new tick state is sent.
    ''' </summary>
    Private Sub Switch_List_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles Switch_List.ItemCheck
        Dim SwitchNo As Integer = e.Index

        Try
            ' NewValue is the state after the click; a failed send only shows a message, and the
            ' tick still changes.
            Dim SwitchState As CheckState = e.NewValue

            Switch.SetSwitch(SwitchNo, SwitchState)

        Catch ex As Exception
            MsgBox("There is a problem with relay switch", vbInformation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists each OCH reading and the SafetyMonitor state as label and value lines, reading every
    ''' property live from the objects.
    ''' </summary>
    Private Sub OCH_Display()
        Dim vals As String = ""

        If Not (OCH Is Nothing) Then
            vals &= "Temperature:      " & OCH.Temperature & vbCrLf
            vals &= "CloudCover:       " & OCH.CloudCover & vbCrLf
            vals &= "DevPoint:         " & OCH.DewPoint & vbCrLf
            vals &= "Humidity:         " & OCH.Humidity & vbCrLf
            vals &= "Preasure:         " & OCH.Pressure & vbCrLf
            vals &= "RainRate:         " & OCH.RainRate & vbCrLf
            vals &= "SkyBrightness:    " & OCH.SkyBrightness & vbCrLf
            vals &= "SkyQuality:       " & OCH.SkyQuality & vbCrLf
            vals &= "Skytemperature:   " & OCH.SkyTemperature & vbCrLf
            vals &= "StarFWHM:         " & OCH.StarFWHM & vbCrLf
            vals &= "WindDirection:    " & OCH.WindDirection & vbCrLf
            vals &= "WindGust:         " & OCH.WindGust & vbCrLf
            vals &= "WindSpeed:        " & OCH.WindSpeed & vbCrLf
            vals &= vbCrLf
            vals &= " ----------------------- " & vbCrLf
            vals &= "Safety Connected: " & SafetyMonitor.Connected & vbCrLf
            vals &= "Safety IsSafe   : " & SafetyMonitor.IsSafe & vbCrLf
        End If

        ' With no OCH object the text ends up empty, which clears the readout.
        OCH_values.Text = vals

    End Sub

    ''' <summary>
    ''' The readout is not refreshed by the worker; this button and connecting are the only points
    ''' that update it.
    ''' </summary>
    Private Sub Button_OCH_Refresh_Click(sender As Object, e As EventArgs) Handles Button_OCH_Refresh.Click
        OCH_Display()
    End Sub
End Class
