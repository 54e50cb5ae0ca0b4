' Runs the dome command loop on a background worker, turns command-line arguments into queued dome
' actions, and builds display text for actions. Arguments are checked against the Action_Command
' names and added to DomeAction_List. The worker loop then calls _DomeCommands on each pass while
' no lock is held. Progress events carry a wrapping loop counter and FTP status text to labels on
' MiveViaMainForm. Stop_The_Driver empties the queue, disconnects the card and releases the shared
' references.
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities

Partial Module Dome_TopLevel_Command

    Public WithEvents BackGround_Dome_Command As System.ComponentModel.BackgroundWorker

    ' Backgroud 

    ' Command for Scope - Dome 

    Private Sub BackGround_Ftp_ProgresChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Ftp.ProgressChanged
        ' The FTP worker leaves its status in S_Label_FTP_Text. Clearing it after display means
        ' each message is shown only once.
        If MiveViaMainForm Is Nothing Then Exit Sub

        MiveViaMainForm.S_Label_FTP_Status.Text = S_Label_FTP_Text
        S_Label_FTP_Text = ""
    End Sub


    ''' <summary>
    ''' A fresh worker is created on every start. Both flags must be set before RunWorkerAsync,
    ''' because the loop reports progress and is stopped through CancelAsync.
    ''' </summary>
    Sub Background_Worker_Start_Dome_Command()
        BackGround_Dome_Command = Nothing
        BackGround_Dome_Command = New System.ComponentModel.BackgroundWorker
        BackGround_Dome_Command.WorkerSupportsCancellation = True
        BackGround_Dome_Command.WorkerReportsProgress = True
        BackGround_Dome_Command.RunWorkerAsync()
    End Sub

    Sub Background_Worker_Stop_Dome_Command()
        Dim som As Integer = 0
        BackGround_Dome_Command.CancelAsync()
    End Sub

    Private Sub BackGround_Dome_Command_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Dome_Command.DoWork
        Dim loop_Nr As Integer = 0
        If BackGround_Dome_Command.CancellationPending Then Exit Sub
        ' Each loop watches its own worker, so a worker replaced by a reconnect ends instead of
        ' running commands beside the new one.
        Do While Not CType(sender, System.ComponentModel.BackgroundWorker).CancellationPending
            If Not MiveViaMainForm Is Nothing Then
                ' Waits while _lock is set, polling once per card-read loop time, so commands
                ' never run while the lock is held.
                While _lock = True
                    Pause_Soft(1 * My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds)
                End While

                ' Once the last handled action is Info_Program_End, the worker cancels itself and
                ' the loop ends after this pass.
                If DomeActionOld = Action_Command.Info_Program_End Then BackGround_Dome_Command.CancelAsync()
                If Not _lock Then _DomeCommands()
                Application.DoEvents()
                Pause_Soft(3 * My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds + 3)

                ' The counter wraps from 999 back to 0, so the reported value stays within 0..999
                ' and fits the three-digit label.
                loop_Nr = loop_Nr + 1
                If loop_Nr > 999 Then loop_Nr = 0
                BackGround_Dome_Command.ReportProgress(loop_Nr)
            End If
        Loop
    End Sub

    Private Sub BackGround_Dome_Command_ProgresChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Dome_Command.ProgressChanged
        If MiveViaMainForm Is Nothing Then Exit Sub
        ' Shows the loop counter padded to three digits, so a stalled worker is visible as a
        ' frozen number.
        MiveViaMainForm.S_Label_Dome_Command_Progress.Text = Format(e.ProgressPercentage, "C: #000") & "| "
    End Sub

    Public Sub Stop_The_Driver()
        ' Queued and current actions are cleared first, so the loop has nothing left to run while
        ' the card closes.
        DomeAction = Action_Command.Dome_Do_Nothing
        DomeAction_List.Clear()
        ' The card is closed and its workers stopped, as on a disconnect.
        If Not card Is Nothing Then Dome_Card_Disconnect_Top(False)
        If Not MiveViaMainForm Is Nothing Then
            MiveViaMainForm.Close()
        End If

        MiveViaMainForm = Nothing
        th = Nothing
        m_Weather = Nothing
        Global_Telescope = Nothing
        card = Nothing

    End Sub

    ''' <summary>
    ''' Formats each element as "|index| value" on its own line. A null array gives an empty string.
    ''' </summary>
    Public Function StringList_To_String(s() As String) As String
        ' Debug
        Dim ss As String = ""
        If s Is Nothing Then Return ss
        For i As Integer = 0 To s.Length - 1
            ss = ss & "|" & i & "| " & s(i) & vbCrLf
        Next
        Return ss
    End Function

    Function Command_Line_Procesor(Optional args As String() = Nothing) As String
        Dim cmdarg_s As String() = Nothing

        Dim ilast As Integer
        Dim cmd As Action_Command = Action_Command.Dome_Do_Nothing
        Dim param1 As String = ""
        Dim param2 As String = ""
        Dim isok As Boolean = False

        If args Is Nothing Then
            cmdarg_s = System.Environment.GetCommandLineArgs()
        Else

            ' Arguments passed in are shifted one slot to the right, so index 0 stands where
            ' GetCommandLineArgs puts the executable. For example, {"Dome_GoToAzPosition","10"}
            ' becomes {Nothing,"Dome_GoToAzPosition","10"}, ilast is 3, param1 is "10" and param2
            ' stays "".
            Dim l = New String(args.Length) {}
            Array.Copy(args, 0, l, 1, args.Length)
            cmdarg_s = l

        End If

        ilast = cmdarg_s.Length

        If ilast > 1 Then

            ' A COM launch passes -Embedding, and it returns without queuing anything.
            If cmdarg_s(1) = "-Embedding" Then Return "Ok"
            Dim availableactions As String() = [Enum].GetNames(GetType(Action_Command))
            For Each a As String In availableactions
                ' Matching ignores case, so "dome_gotoazposition" is accepted.
                If a.ToUpper = cmdarg_s(1).ToUpper Then
                    isok = True
                End If
            Next

            If isok Then

                cmd = Action_Command_Name_To_Cmd(cmdarg_s(1).ToString)
                If ilast > 2 Then param1 = cmdarg_s(2).ToString
                If ilast > 3 Then param2 = cmdarg_s(3).ToString

                Call DomeAction_List_Add_Command(cmd, param1, param2, "Command Line Arguments")
            Else
                Dim s As String = "Wrong command line argument value:  | " & cmdarg_s(1) & " | " & vbCrLf
                s = s & "sample command line: " & vbCrLf
                s = s & "ASCOM.SolraVex.exe Dome_GoToAzPosition 10" & vbCrLf & vbCrLf
                s = s & "Proper commands:" & vbCrLf
                For Each a As String In availableactions
                    ' Names beginning with "info" are left out of the help list.
                    If Not a.ToLower.StartsWith("info") Then
                        s = s & a & ", "
                    End If
                Next
                MsgBox(s, MsgBoxStyle.Information, "Possible command line arguments:")
            End If

            ' Only for the process's own command line, Info_Program_End is queued after the
            ' command, which lets the worker loop stop once it is reached.
            If args Is Nothing Then Call DomeAction_List_Add_Command(Action_Command.Info_Program_End,
                                                               "", "", "Command Line Arguments")

        End If


        Return "Ok"
    End Function

    Public Function Action_Command_To_Txt(Action As Action_Command, param1 As String, param2 As String) As String
        Dim Text As String = ""
        ' The enum name becomes the label. Underscores turn into spaces, "Dome" is removed and the
        ' result is trimmed, so Dome_GoToAzPosition with param1 "10" gives "GoToAzPosition
        ' 10.00°".
        Text = [Enum].GetName(GetType(Action_Command), Action).Replace("_", " ").Replace("Dome", "").Trim()
        Select Case Action
            Case Action_Command.Dome_GoToAzPosition, Action_Command.Dome_GoToHomePosition, Action_Command.Dome_GoToParkPosition
                Text = Text + IIf(param1 <> "", " " & Format(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), "##0.00°"), "")
                ' When the target fails either limit check, the whole label is replaced by the
                ' limit message.
                If Not Dome_GoToAz_Is_In_DerotateAngle Or Not Dome_GoToAz_Is_In_Range Then Text = "GoTo - Out Off Limits"
            Case Action_Command.Dome_GoToEncoderValue
                Text = Text & " " & Format(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), "###0 clk")
                If Not Dome_GoToAz_Is_In_DerotateAngle Or Not Dome_GoToAz_Is_In_Range Then Text = "GoTo - Out Off Limits"
            Case Action_Command.Wait_For_Shutter_Link
                Return Text
            Case Action_Command.Config_Form_Open
                Return Text
            Case Action_Command.Dome_Calibrate_Encoder
                ' waitForHomeSensor steps through the calibration stages 0, 1 and 2. Any other
                ' value keeps the name label.
                Select Case waitForHomeSensor
                    Case 0 : Text = "Cal. Wait Home"
                    Case 1 : Text = "Cal. for 360°"
                    Case 2 : Text = "Cal. Done"
                End Select
            Case Else

                If param1 <> "" Then
                    Text = Text & " " & param1
                End If
                If param2 <> "" Then
                    Text = Text & " " & param2
                End If
        End Select

        ' During inertia calibration this replaces every label built above with the card's step
        ' progress.
        If Mode = Action_Mode.Calibrate_Dome_Inertia And Action = Action_Command.Dome_Calibrate_Motor_Inertia Then
            Text = "Step " & card.Dome_Inertia_Current_Step & " from " & card.Dome_Inertia_Table_MaxSteps
        End If
        Return Text

    End Function

    ''' <summary>
    ''' The match's position in GetNames is assigned to the enum. A name that matches nothing
    ''' returns the default value 0.
    ''' </summary>
    Function Action_Command_Name_To_Cmd(name As String) As Action_Command
        Dim ss As String
        Dim availableactions As String() = [Enum].GetNames(GetType(Action_Command))
        Dim k As Integer = 0
        Dim kk As Action_Command = Nothing

        For Each ss In availableactions

            If ss.ToUpper = name.ToUpper Then
                kk = k
                Exit For
            End If
            k = k + 1
        Next
        Return kk
    End Function


End Module
