#Region "Imports"
Imports System.Runtime.InteropServices
Imports ASCOM
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.IO
Imports ASCOM.SolraVex.Dome_TopLevel_Command
Imports Microsoft.VisualBasic.Devices

#End Region

Public Class MyLog

    ''' <summary>
    ''' Totally simple truncation of a log file
    ''' </summary>
    ''' <param name="logFileName"></param>
    Public Sub TruncateLog(ByVal logFileName As String)

        'Check if file exists 
        If My.Computer.FileSystem.FileExists(logFileName) Then
        Else
            Exit Sub
        End If

        Dim numBytes As Long = My.Computer.FileSystem.GetFileInfo(logFileName).Length
        ' Def_Log_Max_File_Size is counted in KB. For example, a setting of 500 allows 512000
        ' bytes before the rename.
        If numBytes > My.Settings.Def_Log_Max_File_Size * 1024 Then

            Dim parent_path As String = My.Computer.FileSystem.GetParentPath(logFileName)
            Dim copy_filename As String = "Old_" & My.Computer.FileSystem.GetName(logFileName)
            Dim save_filename As String = parent_path & "\" & copy_filename

            'remove old file if exists
            If My.Computer.FileSystem.FileExists(save_filename) Then
                My.Computer.FileSystem.DeleteFile(save_filename)
            End If

            'rename actual file
            My.Computer.FileSystem.RenameFile(logFileName, copy_filename)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Only the file name part of FileName is used. The folder is always the parent of the
    ''' application directory. For example, with the app in C:\X\bin, the name D:\a\log.txt becomes
    ''' C:\X\log.txt.
    ''' </summary>
    Public Function GetLogFileName(FileName As String)

        Dim iedit_file_name As String 'Full ASCOM log file name
        Dim ipath As String 'log files directory
        Dim iname As String 'log file name

        iname = My.Computer.FileSystem.GetName(FileName)
        ipath = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\"
        iedit_file_name = ipath & iname

        Return iedit_file_name
    End Function
    ''' <summary>
    ''' Each method has its own lock, so a lock only serialises calls of that one method, not writes
    ''' to a shared file.
    ''' </summary>
    Private _Log_Lock As New Object
    Dim CreateLog_Lock As New Object
    Dim AddToLog_Lock As New Object
    Dim CurrentStatus_Lock As New Object
    Dim m_LogFileName_CurrentStatus As Object = ""
    Dim GetCurrentStatusLogFileName_Lock As New Object
    Dim CurrentStatus_Write_To_File_Lock As New Object
    Dim FreeLogAdd_Lock As New Object
    Dim OneLineLog_Lock As New Object
    Dim DebugToFile_Lock As New Object

    ''' <summary>
    ''' Add event to ASCOM log file
    ''' </summary>
    ''' <param name="Mode"></param>command start/end, Before/after condition, 
    ''' <param name="AscomCommand"></param>
    ''' <param name="AscomCommandValue"></param>
    Public Sub AddToASCOMLog(Mode As String, AscomCommand As String, AscomCommandValue As String)
        SyncLock _Log_Lock
            Dim ASCOM_log_file_name As String = Dome_TopLevel_Command.DefaultProgramLogASCOMFileName
            Dim s As String = ""

            Try
                ' Exit Sub inside SyncLock still releases _Log_Lock.
                If My.Settings.Def_Log_Enable = False Then Exit Sub 'applies directly to input/output from ASCOM driver
                TruncateLog(ASCOM_log_file_name)
                s = Format(Now, "yyyy/MM/dd HH:mm:ss") & "| " & Mode & "| " & AscomCommand & "| " & AscomCommandValue & vbNewLine
                My.Computer.FileSystem.WriteAllText(ASCOM_log_file_name, s, True)

            Catch ex As Exception
                My_Msg_Box("There is the problem with the add to ASCOM log: " & ASCOM_log_file_name + vbNewLine + "s: " + s + vbNewLine + "ex: " + ex.Message() + vbNewLine + ex.StackTrace, MsgBoxStyle.Information, "")
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Create log file if not exists
    ''' </summary>
    ''' <param name="logFileName"></param>
    Public Function CreateLog(ByVal logFileName) As Object
        SyncLock CreateLog_Lock

            ' Returns True only when this call created the file. It returns False if the file
            ' already existed or if the write failed, because errors are swallowed.
            CreateLog = False

            Try
                If My.Computer.FileSystem.FileExists(logFileName) Then
                Else
                    My.Computer.FileSystem.WriteAllText(logFileName, "'Log Create: " & Now & vbNewLine, False)
                    CreateLog = True
                End If
            Catch ex As Exception
                'We lost the problem => do nothing
            End Try


        End SyncLock
    End Function

    ''' <summary>
    ''' append one log entry
    ''' </summary>
    ''' <param name="DomeAction"></param>
    ''' <param name="DomeAzCounter"></param>
    ''' <param name="LogEntry"></param>
    ''' <remarks></remarks>
    Public Function AddToLog(ByVal DomeAction As Integer, ByVal DomeAzCounter As Long, ByVal LogEntry As String) As Byte
        SyncLock AddToLog_Lock

            ' The result is never set to anything other than 0.
            AddToLog = 0

            Dim i_time As String = Format(Now, "yyyy/MM/dd HH:mm:ss")
            Dim one_shutter_status As String = ""
            Dim logFilename As String = DefaultProgramLogFileName
            Dim InfoStr = Action_Command_To_Txt(DomeAction, "", "")

            Dim shutterStatus As String
            Dim OnlineStr As String = "ShutterLink: unknown"

            ' This step and the link state below run outside the Try, so an exception here reaches
            ' the caller. They also run when logging is disabled.
            shutterStatus = GetShutterStatusTxt(GetAllShuttersStatus()).PadRight(12)

            If (card IsNot Nothing) Then
                ' A VB True converts to -1, so negating it gives 1. The link shows 100% when the
                ' slave is online and 0% otherwise.
                OnlineStr = "ShutterLink: " & (-(card.Status_Complex.IS_SLAVE_ONLINE = CheckState.Checked)) * 100 & "%; "
            End If

            Try
                If My.Settings.Def_Log_Enable = False Then Exit Function
                logFilename = GetLogFileName(logFilename)
                TruncateLog(logFilename)

                'Pad values
                InfoStr = InfoStr.PadRight(35)
                ' The entry is trimmed first so that the pad width counts only real text.
                LogEntry = LogEntry.Trim() 'no need to add spaces
                LogEntry = LogEntry.PadRight(36)

                'Construct output string
                LogEntry = i_time & "; " & InfoStr & "; " & LogEntry & "; Shutter:" & shutterStatus & "; " & OnlineStr & " Encoder=" & DomeAzCounter.ToString.PadRight(4)

                If (Global_Telescope IsNot Nothing) Then
                    LogEntry = LogEntry & "; ScopeAlt: " + Global_Telescope.Alt_Txt + "; Az: " + Global_Telescope.Az_Txt
                    LogEntry = LogEntry & "; ScopeHa: " + Global_Telescope.HourAngle_Txt + "; SideOfPier: " + Global_Telescope.SideOfPier_ToString(Global_Telescope.SideOfPier)
                End If

                'Write it out
                LogEntry = LogEntry & vbNewLine
                My.Computer.FileSystem.WriteAllText(logFilename, LogEntry, True)
            Catch ex As Exception
                My_Msg_Box("There is the problem with write to log: " & vbNewLine & logFilename, MsgBoxStyle.Information, "")
            End Try

        End SyncLock
    End Function

    ''' <summary>
    ''' prepare current status to add to log file or display on web page
    ''' the same object of information should then be used for record to program log file and current status
    ''' difference between record to program log and current status:
    ''' -refresh rate is only once in some time
    ''' -content includes dome AZ
    ''' -maybe different format of record
    ''' </summary>
    ''' <param name="DomeAction"></param>
    Public Function CurrentStatus_Str(ByVal DomeAction As Integer) As String
        SyncLock CurrentStatus_Lock
            Dim i_time As String
            Dim s As String = ""

            i_time = Format(Now, "yyyy/MM/dd HH:mm:ss")
            Try

                ' Any exception while building the line, for example when card is Nothing, is
                ' caught and gives the "Dome is not connected" line instead.
                s = i_time & "; DomeAction: " & Action_Command_To_Txt(DomeAction, "", "") &
                "; Shutter State: " & GetShutterStatusTxt(GetAllShuttersStatus()) &
                "; DomeAz:" & Format(DomeAz, "000.00") &
                "; DomeAzCounter: " & DomeAzCounter.ToString &
                "; HomeSensorStatus: " & card.GetDomeAtHome.ToString
                If (Global_Telescope IsNot Nothing) Then
                    s = s & "; Scope Alt: " + Global_Telescope.Alt_Txt + "; Scope Az: " + Global_Telescope.Az_Txt
                    s = s & "; ScopeHa: " + Global_Telescope.HourAngle_Txt + "; SideOfPier: " + Global_Telescope.SideOfPier_ToString(Global_Telescope.SideOfPier)
                End If

            Catch ex As Exception
                s = Now & "; Dome is not connected"
            End Try
            Return s
        End SyncLock
    End Function

    ''' <summary>
    ''' Return log file name where information about current status of dome should be recorded
    ''' According the ftp settings
    ''' </summary>
    ''' <returns></returns>
    Public Function GetCurrentStatusLogFileName() As String
        SyncLock GetCurrentStatusLogFileName_Lock
            Try
                ' The name is read from the settings once and then cached. Later changes to the
                ' setting are not seen, unless the setting is empty, in which case it is read
                ' again on every call.
                If m_LogFileName_CurrentStatus = "" Then
                    'return only one line status => no need to truncate file
                    m_LogFileName_CurrentStatus = My.Settings.Def_Ftp_Server_Current_Dome_Status_FileName
                    Return m_LogFileName_CurrentStatus
                End If
            Catch ex As Exception
            End Try

            Return m_LogFileName_CurrentStatus
        End SyncLock
    End Function

    ''' <summary>
    ''' record to current status file with current status information
    ''' if enabled by setup
    ''' </summary>
    ''' <param name="DomeAction"></param>
    Public Function CurrentStatus_Write_To_File(ByVal DomeAction As Integer) As Byte
        SyncLock CurrentStatus_Write_To_File_Lock
            CurrentStatus_Write_To_File = 0

            Dim logFilename As String = GetCurrentStatusLogFileName()


            'only one line text file 

            Dim s As String = ""
            Try
                ' If building the status fails, s stays empty and the file is overwritten with an
                ' empty text.
                s = CurrentStatus_Str(DomeAction)
            Catch
            End Try

            Try
                ' Overwrite, not append, so the file always holds only the latest status line.
                ' Write errors are ignored.
                My.Computer.FileSystem.WriteAllText(logFilename, s, False)
            Catch ex As Exception
            End Try

        End SyncLock
    End Function

    Public Sub FreeLogAdd(ByVal LogFileName As String, value As String)
        SyncLock FreeLogAdd_Lock

            Try
                TruncateLog(LogFileName)
                ' Appends value as given. The caller must supply its own line break.
                My.Computer.FileSystem.WriteAllText(LogFileName, value, True)
            Catch ex As Exception
                My_Msg_Box("There is the problem with write to free log: " & vbNewLine & LogFileName & vbNewLine & LogFileName, MsgBoxStyle.Information, "")
            End Try

        End SyncLock
    End Sub

    Public Sub OneLineLog(ByVal LogFileName As String, value As String)
        SyncLock OneLineLog_Lock

            Try

                ' Overwrites the file, so it never grows and needs no truncation.
                My.Computer.FileSystem.WriteAllText(LogFileName, value, False)
            Catch ex As Exception
                My_Msg_Box("There is the problem with write to one line log: " & vbNewLine & LogFileName & vbNewLine & LogFileName, MsgBoxStyle.Information, "")
            End Try

        End SyncLock
    End Sub

    Public Sub DebugToFile()
        SyncLock DebugToFile_Lock
            Dim st As StackTrace = New StackTrace(True)
            ' Frame 0 is DebugToFile itself. Frames 1 to 3 are the caller and the two methods
            ' above it.
            For i As Integer = 1 To 3 Step 1
                Dim sf As StackFrame = st.GetFrame(i)
                Dim fileName As String = My.Computer.FileSystem.GetName(If(sf.GetFileName(), "")).PadRight(30)
                Dim num As String = sf.GetFileLineNumber().ToString.PadRight(5)
                Dim methodName As String = sf.GetMethod().Name.PadRight(30)
                Dim time As String = Now().ToLongTimeString()
                ' FreeLogAdd takes its own lock, which is a different object from
                ' DebugToFile_Lock.
                log.FreeLogAdd(App_Root_Directory & "\FreeLog.txt", time + " | i=" + i.ToString + " | " + fileName + " | " + num + " | " + methodName & vbNewLine)
            Next
        End SyncLock
    End Sub


    Public Sub Debug_On_Console(ByVal value As String)
        Dim time As String = Now().ToLongTimeString()
        Dim st As StackTrace = New StackTrace(True)
        ' Frame 1 is the method that called Debug_On_Console. Without debug symbols its line
        ' number reads 0.
        Dim sf As StackFrame = st.GetFrame(1)
        Dim num As String = sf.GetFileLineNumber().ToString
        Dim methodName As String = sf.GetMethod().Name

        ' Debug.WriteLine produces output only in builds where DEBUG is defined.
        Debug.WriteLine(time + " | " + num + " | " + methodName + " | " + value)
    End Sub

End Class
