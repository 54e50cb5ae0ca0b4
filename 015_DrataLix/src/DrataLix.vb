Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Diagnostics.Process
Imports System.Net
Imports System.Collections.Generic
''' <summary>
''' A form that fetches a list of update file names over FTP, downloads each file over HTTP into a
''' Download subfolder on a background worker, and then copies the files into the application folder
''' and starts the driver executable.
''' </summary>
Public Class DrataLix

    ''' <summary>
    ''' Both delegates let the background worker run the label and progress updates on the UI thread
    ''' through Me.Invoke.
    ''' </summary>
    Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double, TotalFiles As Integer, FileNumber As Integer)
    Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)
    ''' <summary>
    ''' StartDownload waits while the state is downloading, and DownloadComplete sets
    ''' downloading_error when a file fails, which ends the loop over FileList.
    ''' </summary>
    Enum DownloadStates
        do_nothing
        downloading
        downloading_error
    End Enum
    ''' <summary>
    ''' The UI thread and the worker thread both read and write this field.
    ''' </summary>
    Dim downloadState As DownloadStates = DownloadStates.do_nothing
    ''' <summary>
    ''' StartDownload first sets this to the Download directory, then to each file's full path, and
    ''' DoWork writes the current file there.
    ''' </summary>
    Dim whereToSave As String = ""

    Dim DownloadFileName As String = ""
  
    ''' <summary>
    ''' The list is filled once at load. Downloading, installing and the "n / total" progress text
    ''' all use it.
    ''' </summary>
    Dim FileList As List(Of String)
    Dim FileNumber As Integer = 0

    ''' <summary>
    ''' Reset to True at the start of each download run and set to False by any failed or cancelled
    ''' file or install error. It decides whether Install is enabled and whether the driver is
    ''' launched.
    ''' </summary>
    Dim allDowloadedFilesIsOK As Boolean = True


    Dim st_DownloadSuccessful As String = "Successfully downloaded"
    Dim http_version_Info As String = My.Settings.UpdateHttp & "Version.txt"

    ''' <summary>
    ''' If the FTP listing fails, FileList is empty, so the label shows 0 and a download run does
    ''' nothing.
    ''' </summary>
    Private Sub mainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label4.Text = ""
        TextBox_WhatsNew.Text = ""

        ReadInfo()
        Btn_Install.Enabled = False

        FileList = GetUpdateFileList()

        Label7.Text = "Files to download: " & FileList.Count.ToString

    End Sub
    ''' <summary>
    ''' Only the files directly in Path are deleted. Subfolders are left in place.
    ''' </summary>
    Private Sub ClearDownloadDirectory(ByVal Path As String)
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(Path)
            My.Computer.FileSystem.DeleteFile(foundFile)
        Next
    End Sub

    Private Sub StartDownload()

        Btn_Install.Enabled = False
        FileNumber = 0
        allDowloadedFilesIsOK = True
        whereToSave = My.Application.Info.DirectoryPath & "\Download"
        If My.Computer.FileSystem.DirectoryExists(whereToSave) = False Then
            My.Computer.FileSystem.CreateDirectory(whereToSave)
        End If

        Show()
        Refresh()

        ' Clearing the folder first keeps files from an earlier run from being installed with this
        ' one.
        ClearDownloadDirectory(whereToSave)
        Dim st As String

        Try
            For Each st In FileList
                btnCancel.Enabled = True
                FileNumber += 1
                DownloadFileName = st

                Label5.Text = "Downloading: " & st

                whereToSave = My.Application.Info.DirectoryPath & "\Download\" & st

                downloadState = DownloadStates.downloading
                ' Only one file downloads at a time. The worker reads DownloadFileName and
                ' whereToSave, which are set just above.
                BackgroundWorker1.RunWorkerAsync()

                ' DoEvents keeps the form responsive, so Cancel clicks and the worker's Invoke
                ' calls can run. The loop also waits for IsBusy to clear, because calling
                ' RunWorkerAsync on a busy worker throws.
                While downloadState = DownloadStates.downloading Or BackgroundWorker1.IsBusy
                    System.Windows.Forms.Application.DoEvents()
                End While

                BackgroundWorker1.CancelAsync()
                ' The first failed file stops the run, and the remaining files are not attempted.
                If downloadState = DownloadStates.downloading_error Then Exit For
            Next
        Catch ex As Exception
            BackgroundWorker1.CancelAsync()
        End Try


        ' With an empty FileList nothing fails, so Install is still enabled.
        If allDowloadedFilesIsOK = True Then
            Btn_Install.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The FTP ListDirectory response gives one name per line. Any exception is swallowed, and the
    ''' names read so far, possibly none, are returned.
    ''' </summary>
    Function GetUpdateFileList() As List(Of String)

        Dim listURL As New List(Of String)
        Dim theURI As New UriBuilder(My.Settings.UpdateFtp)

        Dim theNetLogin As String = "AutoUpdate"
        Dim theNetPasswd As String = "FTP_PASSWORD"

        Try
            Dim myFTPRequest As FtpWebRequest = DirectCast(WebRequest.Create(theURI.Uri), FtpWebRequest)
            myFTPRequest.Credentials = New NetworkCredential(theNetLogin, theNetPasswd)

            ' With KeepAlive False, the FTP control connection is closed after the listing.
            myFTPRequest.KeepAlive = False
            myFTPRequest.Method = WebRequestMethods.Ftp.ListDirectory
            Dim myStreamReader As New StreamReader(myFTPRequest.GetResponse.GetResponseStream())
            Dim newLine = myStreamReader.ReadLine

            While Not (newLine Is Nothing)
                listURL.Add(newLine)
                newLine = myStreamReader.ReadLine
            End While
            myStreamReader.Close()
        Catch ex As Exception
        End Try
        Return listURL

    End Function

    ''' <summary>
    ''' Each downloaded file overwrites its namesake in the application folder and is then deleted
    ''' from Download. On the first exception the method stops: files already copied stay installed
    ''' and the error is shown.
    ''' </summary>
    Private Sub InstallFiles()

        Dim sourceFolder As String = My.Application.Info.DirectoryPath & "\Download"
        Dim destinationFolder As String = My.Application.Info.DirectoryPath

        Dim st As String
        For Each st In FileList
            Try
                Dim sourceFileName As Object = sourceFolder & "\" & st
                Dim destinationFileName As Object = destinationFolder & "\" & st

                My.Computer.FileSystem.CopyFile(sourceFileName, destinationFileName, True)
                My.Computer.FileSystem.DeleteFile(sourceFileName)

            Catch ex As Exception
                allDowloadedFilesIsOK = False
                Label4.Text = ex.Message
                Return
            End Try
        Next

    End Sub

    ''' <summary>
    ''' A cancelled value of True covers both a user cancel and a failed request or short download.
    ''' Setting downloading_error makes StartDownload stop.
    ''' </summary>
    Sub DownloadComplete(ByVal cancelled As Boolean)

        btnDownload.Enabled = True
        btnCancel.Enabled = False

        downloadState = DownloadStates.do_nothing
        If cancelled Then
            downloadState = DownloadStates.downloading_error
            allDowloadedFilesIsOK = False
            Label4.Text = "Cancelled"
        Else
            Label4.Text = st_DownloadSuccessful
            downloadState = DownloadStates.do_nothing
        End If

        ProgressBar1.Value = 0
         
        Label5.Text = "Downloading: "
        Label3.Text = "File size: "
        Label2.Text = "Download speed: "

    End Sub

    ''' <summary>
    ''' Length and position are byte counts. A speed of -1 means no speed has been measured yet. For
    ''' example, a length of 20480 shows as "20 KB".
    ''' </summary>
    Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double, TotalFiles As Integer, FileNumber As Integer)


        Label3.Text = "File Size: " & Math.Round(length / 1024, 2) & " KB"
        Label4.Text = "Downloaded " & Math.Round(position / 1024, 2) & " KB of " & Math.Round(length / 1024, 2) & "KB (" & ProgressBar1.Value & "%)"
        If speed = -1 Then
            Label2.Text = "Speed: calculating..."
        Else
            Label2.Text = "Speed: " & Math.Round(speed / 1024, 2) & " KB/s"
        End If

        ' The first call from DoWork passes zeros here, so the counter reads "0 / 0" until the
        ' first chunk arrives.
        Label7.Text = "Download file no: " & FileNumber & " / " & TotalFiles

        ProgressBar1.Value = percent
    End Sub


    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        downloadState = DownloadStates.downloading

        Dim Response As HttpWebResponse
        Dim Request As HttpWebRequest

        ' If building the request or getting the response fails, the file is reported as cancelled
        ' and nothing is written to disk.
        Try
            Dim theURI As New UriBuilder(My.Settings.UpdateHttp & DownloadFileName)
            Request = DirectCast(WebRequest.Create(theURI.Uri.ToString), HttpWebRequest)

            Response = DirectCast(Request.GetResponse(), HttpWebResponse)
        Catch ex As Exception
            downloadState = DownloadStates.downloading_error
            allDowloadedFilesIsOK = False
            Dim D3 As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(D3, True)
            Return
        End Try


        Dim length As Long = Response.ContentLength

        Dim dS As New ChangeTextsSafe(AddressOf ChangeTexts)
        Me.Invoke(dS, length, 0, 0, 0, 0, 0)

        ' FileMode.Create truncates any existing file at this path.
        Dim st As FileStream = New FileStream(whereToSave, FileMode.Create)
        Dim sw As Stopwatch = New Stopwatch
        Dim speed As Double = -1
        Dim totalBytesRead As Integer = 0
        Dim stpCnt As Integer = 0

        While True

            If BackgroundWorker1.CancellationPending Then

                Exit While
            End If
            ' The stopwatch is started before each read and stopped after each write, so its time
            ' adds up over five chunks.
            sw.Start()

            ' Figure out a percent
            Dim buffer(4095) As Byte
            Dim bytesRead As Integer = Response.GetResponseStream().Read(buffer, 0, 4096)
            totalBytesRead += bytesRead
            ' For example, 10240 bytes read of 40960 gives 25.
            Dim percent As Short = CShort(CLng(totalBytesRead) * 100 / length)

            Me.Invoke(dS, length, totalBytesRead, percent, speed, FileList.Count, FileNumber)


            ' The progress call just before this already reported the final total.
            If bytesRead = 0 Then Exit While
            st.Write(buffer, 0, bytesRead)
            sw.Stop()

            stpCnt += 1
            If stpCnt >= 5 Then
                ' This assumes each of the five reads filled the whole 4096-byte buffer. For
                ' example, 20480 bytes in 500 ms gives 40960 B/s, shown as 40 KB/s.
                speed = 4096 * 5 / (sw.ElapsedMilliseconds / 1000)
                sw.Reset()
                stpCnt = 0
            End If
        End While

        Response.GetResponseStream.Close()
        st.Close()

        ' A partial file is deleted when the download was cancelled or ended before Content-Length
        ' bytes were received. That file is then reported as cancelled.
        If BackgroundWorker1.CancellationPending Or totalBytesRead < length Then
            File.Delete(whereToSave)

            Dim D0 As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(D0, True)
        Else
            Dim D1 As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(D1, False)
            downloadState = DownloadStates.do_nothing
        End If

    End Sub

    ''' <summary>
    ''' This handler only catches exceptions that escaped DoWork. Normal results are already
    ''' reported through Invoke.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then DownloadComplete(True)
    End Sub

    ''' <summary>
    ''' This only sets CancellationPending. DoWork checks it before reading each chunk.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        BackgroundWorker1.CancelAsync()
    End Sub
    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        StartDownload()

    End Sub

    Private Sub Btn_Exit_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The first line of the info file is consumed, so the text box shows only the remaining text.
    ''' Any failure leaves the box empty.
    ''' </summary>
    Private Sub ReadInfo()

        Try
            Dim MC As New WebClient
            Dim st As New StreamReader(MC.OpenRead(http_version_Info), True)

            Dim MiveViaVersion As String
            MiveViaVersion = st.ReadLine()

            Dim WhatsNew As String
            WhatsNew = st.ReadToEnd
            st.Close()

            TextBox_WhatsNew.Text = WhatsNew
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Btn_Install_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Install.Click

        If MsgBox("Instal new files?", MsgBoxStyle.OkCancel, "Install new version") = MsgBoxResult.Ok Then
            InstallFiles()
            ' On Error Resume Next lets a failure to start the executable pass silently.
            On Error Resume Next
            If allDowloadedFilesIsOK Then Shell(My.Application.Info.DirectoryPath & "\MiveViaDriver.exe", AppWinStyle.NormalFocus)
        End If

    End Sub
End Class
