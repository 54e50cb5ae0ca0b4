' Turns numeric error codes into padded, readable text and records them. Setting ErrorNum to a
' nonzero code adds a line to the dome action list only when the code differs from the previous
' one. It also appends a timestamped line to a text log in the application root on every such set.
' Before each append, the log is rotated to an "Old_" copy once it exceeds the configured size,
' and appends are serialized by a lock.
Imports ASCOM.SolraVex.Dome_TopLevel_Command

Public Class MyError
    Public Function Error2Txt(ByVal value As Integer) As String

        Dim tmp As String = "Unknown Error"
        ' GetName returns Nothing for values that are not members of st_Errors, so those keep
        ' "Unknown Error".
        Dim errorName As String = System.Enum.GetName(GetType(st_Errors), value)
        If errorName IsNot Nothing Then tmp = errorName.Replace("_", " ")

        ' Codes 5009 and 5010 carry the configured close-shutter time from the settings after
        ' their name.
        Select Case value
            Case 5009
                tmp &= " " & My.Settings.Def_CloseShutter_Automatically_Time_In_Hours_HH
            Case 5010
                tmp &= " " & My.Settings.Def_CloseShutter_Automatically_On_Time_HH_MM
        End Select

        ' Padding gives every message a fixed width of at least 42 characters for aligned display.
        tmp = tmp.PadRight(42)
        Return tmp
    End Function

    Private m_Error_Num As st_Errors = st_Errors._NoErrors
    Private m_Error_Num_Old As st_Errors = st_Errors._NoErrors
    Public set_error_inProgress As Boolean = False

    Public Property [ErrorNum]() As Integer
        Get
            Return m_Error_Num
        End Get
        Set(ByVal Value As Integer)
            m_Error_Num = CType(Value, st_Errors)
            If m_Error_Num <> 0 Then
                ' Only the last nonzero code is remembered, so setting 5009 twice logs it to the
                ' action list once but to the file twice.
                If m_Error_Num_Old <> Value Then
                    ' A new error is added to the action list only if it differs from the last one
                    DomeAction_List_Log_Add(Error2Txt(CInt(m_Error_Num)), "", "")   ' add error to the log
                End If
                AddToErrorLog(CUInt(ErrorNum.ToString), "")
                m_Error_Num_Old = m_Error_Num
            End If
        End Set
    End Property

    Public Function GetErrorLogFileName() As String
        Dim DirectoryName As String = App_Root_Directory & "\"
        Dim file As String = DirectoryName & "MiveViaCard_Error_Log.txt"
        Return file
    End Function

    Public Sub TruncateLog()
        Dim file As String = GetErrorLogFileName()

        Try
            If My.Computer.FileSystem.FileExists(file) Then
                Dim fNow = My.Computer.FileSystem.GetFileInfo(file).Length

                ' The setting is read as kilobytes, so 100 gives a limit of 102400 bytes.
                Dim FileSizeKB = My.Settings.Def_Log_Max_File_Size * 1024
                If fNow > FileSizeKB Then
                    Dim DirectoryName As String = My.Computer.FileSystem.GetParentPath(file)
                    Dim FileNameOld As String = "Old_" + My.Computer.FileSystem.GetName(file)
                    Dim Fname_old As String = DirectoryName & "\" & FileNameOld
                    ' Only one backup is kept: the previous "Old_" file is deleted so the rename
                    ' has a free target.
                    If My.Computer.FileSystem.FileExists(Fname_old) Then
                        My.Computer.FileSystem.DeleteFile(Fname_old)
                    End If
                    My.Computer.FileSystem.RenameFile(file, FileNameOld)
                End If
            End If
        Catch ex As Exception
            My_Message_Window("There is a problem with Error Log Truncate | " + file, 1, "TruncateLog")
        End Try
    End Sub

    Private AddToErrorLog_Lock As New Object

    Public Sub AddToErrorLog(ErrorNum As UInt32, ByVal errorInfo As String)
        If ErrorNum = 33 Or ErrorNum = 0 Then Exit Sub ' Ignore these errors
        SyncLock AddToErrorLog_Lock

            Dim file As String = GetErrorLogFileName()
            Dim text As String

            ' Rotation happens inside the lock, so within this instance no append interleaves with
            ' the rename.
            TruncateLog() ' Truncate the log, if it is too long
            text = Format(Now, "yyyy-MM-dd HH:mm:ss") + " | " + Error2Txt(CInt(ErrorNum)) + IIf(errorInfo <> "", " | " + errorInfo, "") + vbCrLf

            Try

                ' Append mode creates the file if rotation has just moved it away.
                My.Computer.FileSystem.WriteAllText(file, text, True)

            Catch ex As Exception
                My_Message_Window("There is a problem with add to error log | " + file, 1, "AddToErrorLog")
            End Try
        End SyncLock
    End Sub

End Class
