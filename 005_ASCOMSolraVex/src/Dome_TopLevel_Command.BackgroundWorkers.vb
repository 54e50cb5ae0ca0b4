Imports System.ComponentModel

''' <summary>
''' The background workers started and stopped with the card connection (Dome_Card_Connect_Top and
''' Dome_Card_Disconnect_Top): the dome state, the telescope queue and the FTP export.
''' </summary>
Partial Module Dome_TopLevel_Command

    ''' <summary>
    ''' Both flags are needed. CancellationPending is what ends each loop below, and ReportProgress
    ''' throws unless WorkerReportsProgress is True.
    ''' </summary>
    Private Function New_Background_Worker() As BackgroundWorker
        Dim w As New BackgroundWorker
        w.WorkerSupportsCancellation = True
        w.WorkerReportsProgress = True
        Return w
    End Function

    '*** Dome state: checks the dome and shutter moves, then refreshes the main window.
    Sub Background_Worker_Start_Dome_State()
        ' Each start builds a fresh worker. Assigning it to the field moves the Handles subs below
        ' onto the new object.
        BackGround_Dome_State = New_Background_Worker()
        BackGround_Dome_State.RunWorkerAsync()
    End Sub

    Sub Background_Worker_Stop_Dome_State()
        ' CancelAsync only sets CancellationPending, so this returns at once. The loop ends at its
        ' next check, after the current pause. With no worker yet, nothing happens.
        If Not BackGround_Dome_State Is Nothing Then BackGround_Dome_State.CancelAsync()
    End Sub

    Private Sub BackGround_Dome_State_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackGround_Dome_State.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim check As Task = Nothing
        Do While Not worker.CancellationPending
            ' Both the form and the card must exist. Otherwise the loop just sleeps and retries.
            If Not MiveViaMainForm Is Nothing And Not card Is Nothing Then
                ' The checks run beside this loop: one that waits inside a command (a shutter close on
                ' bad weather waits for a running GoTo) does not hold up the window's dome state.
                If check Is Nothing OrElse check.IsCompleted Then check = Task.Run(Sub() CheckDome_Movments("Dome_State"))
                ' The progress value 0 is ignored. The call only raises ProgressChanged, which
                ' BackgroundWorker runs on the starting thread's context. There the form can be
                ' touched. It fires on every pass, even while a check is still running.
                worker.ReportProgress(0)
            End If
            ' The period is three times the card read time. Example: 200 ms gives a pass about
            ' every 600 ms.
            Pause_Soft(3 * My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds)
        Loop
    End Sub

    Private Sub BackGround_Dome_State_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackGround_Dome_State.ProgressChanged
        ' The form can be gone after the worker started. Display errors are swallowed so they
        ' never reach the worker.
        If MiveViaMainForm Is Nothing Then Exit Sub
        Try
            MiveViaMainForm._DomeStateDisplay()
        Catch ex As Exception
        End Try
    End Sub

    '*** Telescope: works off Telescope_Action_List, oldest first, and reads the telescope's position.
    Sub Background_Worker_Start_Telescope_State()
        BackGround_Telescope_State = New_Background_Worker()
        BackGround_Telescope_State.RunWorkerAsync()
    End Sub

    Sub Background_Worker_Stop_Telescope_State()
        If Not BackGround_Telescope_State Is Nothing Then BackGround_Telescope_State.CancelAsync()
    End Sub

    Private Sub BackGround_Telescope_State_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackGround_Telescope_State.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' MinValue makes the first idle pass scan the position at once.
        Dim last_Scan As Date = Date.MinValue
        Do While Not worker.CancellationPending
            ' Only one queued action runs per pass, taken from index 0 so the oldest goes first.
            ' Position scans happen only while the queue is empty, so a long queue delays them.
            If Telescope_Action_List.Count > 0 Then
                Dim a As TTelescopeAction = Telescope_Action_List(0)
                Telescope_Action_List.RemoveAt(0)
                ' This publishes the command being executed to the rest of the module while it
                ' runs.
                Telescope_Action_Command = a.telescope_action_command
                ' A failing action is dropped silently, so the queue keeps moving.
                Try
                    Select Case a.telescope_action_command
                        Case Telescope_Cmd.Connect : Global_Telescope_Connect()
                        Case Telescope_Cmd.Disconnect : Global_Telescope_DisConnect()
                        Case Telescope_Cmd.Park : Global_Telescope_Park_On()
                        Case Telescope_Cmd.Unpark : Global_Telescope_Park_Off()
                        Case Telescope_Cmd.Home : Global_Telescope_Home()
                        Case Telescope_Cmd.GoToAltAz : Global_Telescope_GoTo_AltAz(a.alt, a.az, False)
                        Case Telescope_Cmd.GoToRaDec : Global_Telescope_GoTo_RaDec(a.ra, a.dec, False)
                        ' SetRates carries its two rates in the ra and dec fields.
                        Case Telescope_Cmd.SetRates : Global_Telescope_SetRates(a.ra, a.dec)
                        ' Every Wait_For case passes the action's waitTime and blocks this loop
                        ' until it returns.
                        Case Telescope_Cmd.Wait_For_Connect : Global_Telescope_Wait_For_Connect(a.waitTime)
                        Case Telescope_Cmd.Wait_For_DisConnect : Global_Telescope_Wait_For_disConnect(a.waitTime)
                        Case Telescope_Cmd.Wait_For_Park : Global_Telescope_Wait_For_Park(a.waitTime)
                        Case Telescope_Cmd.Wait_For_UnPark : Global_Telescope_Wait_For_UnPark(a.waitTime)
                        Case Telescope_Cmd.Wait_For_Start_Slewing : Global_Telescope_Wait_For_Start_Slewing(a.waitTime)
                        Case Telescope_Cmd.Wait_For_Stop_Slewing : Global_Telescope_Wait_For_Stop_Slewing(a.waitTime)
                        Case Telescope_Cmd.Wait_For_Operations_Finish : Global_Telescope_Wait_For_Operations_Finish(a.waitTime)
                    End Select
                Catch ex As Exception
                End Try
                ' The reset happens after the Try, so it also runs when the action threw.
                Telescope_Action_Command = Telescope_Cmd.DoNothing
            ElseIf Now.Subtract(last_Scan).TotalSeconds > My.Settings.Def_TelescopePositionScanInterval Then
                last_Scan = Now
                If Global_Telescope IsNot Nothing Then Global_Telescope.Get_Telescope_Status()
            End If
            ' The 100 ms pause caps the loop at about ten actions per second.
            Pause_Soft(100)
        Loop
    End Sub

    '*** FTP: each enabled export or the command reader runs once every Def_Ftp_Server_Loop_* seconds.
    Sub Background_Worker_Start_FTP()
        BackGround_Ftp = New_Background_Worker()
        BackGround_Ftp.RunWorkerAsync()
    End Sub

    Sub Background_Worker_Stop_Ftp()
        If Not BackGround_Ftp Is Nothing Then BackGround_Ftp.CancelAsync()
    End Sub

    Private Sub BackGround_Ftp_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackGround_Ftp.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' Unset Date values are MinValue, so each enabled task runs on the first pass.
        Dim last_Status, last_Command, last_Html, last_Photo As Date
        Do While Not worker.CancellationPending
            If Not MiveViaMainForm Is Nothing Then
                ' One Try covers all four tasks, so an exception skips the remaining tasks for
                ' this pass. Each timestamp is set before its call, so a failing task waits its
                ' full interval before retrying.
                Try
                    ' Example: with a loop setting of 60, status is uploaded once more than 60 s
                    ' have passed. With the 1 s pause this is about every 61 s.
                    If My.Settings.Def_Ftp_Server_Enable_Current_Dome_Status And Now.Subtract(last_Status).TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Current_Dome_Status Then
                        last_Status = Now
                        FTP_Server_Upload_Dome_Status_File()
                    End If
                    If My.Settings.Def_Ftp_Server_Enable_Command_Proccesor And Now.Subtract(last_Command).TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Command_Proccesor Then
                        last_Command = Now
                        Ftp_Server_Commands_Porcessor()
                    End If
                    If My.Settings.Def_Ftp_Server_Enable_Html_Export And Now.Subtract(last_Html).TotalSeconds > My.Settings.Def_Ftp_Server_Loop_Html_Export Then
                        last_Html = Now
                        ' The HTML page and the status images share one interval and always go out
                        ' together.
                        FTP_Server_Write_HTML_Status_Template()
                        FTP_Server_Upload_DomeStatus_Images()
                    End If
                    If My.Settings.Def_Ftp_Server_Enable_MaximDL_Photo_Export And Now.Subtract(last_Photo).TotalSeconds > My.Settings.Def_Ftp_Server_Loop_MaximDL_Photo_Export Then
                        last_Photo = Now
                        FTP_Server_Upload_Last_MaximDL_Image()
                    End If
                Catch ex As Exception
                End Try
            End If
            ' The 1 s pause is the timing resolution for all four intervals.
            Pause_Soft(1000)
        Loop
    End Sub

End Module
