Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Serves an update folder over HTTP (python3 http.server) and FTP (python3-pyftpdlib) on localhost.
Public Class UpdateServer
    Implements IDisposable
    ''' <summary>
    ''' Each fixture gets its own GUID-named temp folder, so runs do not share update files.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "upd" & Guid.NewGuid().ToString("N"))
    Public HttpUrl, FtpUrl As String
    Private ReadOnly servers As New List(Of Process)

    Public Sub New()
        Dim files As String = Path.Combine(Folder, "Install", "AutoUpdate")
        Directory.CreateDirectory(files)
        ' Version.txt holds a version line, then the what's-new text. The load test expects the
        ' second line in TextBox_WhatsNew.
        File.WriteAllText(Path.Combine(files, "Version.txt"), "5.0.0.08" & vbCrLf & "New: faster dome rotation")
        File.WriteAllText(Path.Combine(files, "MiveViaDriver.exe"), "driver")
        ' New Byte(60000000) has upper bound 60000000, so the file holds 60000001 zero bytes. The
        ' download test checks exactly that length. The cancel test expects this file to be absent
        ' after a cancel at 300 ms.
        File.WriteAllBytes(Path.Combine(files, "Update.bin"), New Byte(60000000) {})
        ' Start fills {0} with a free port. HTTP serves the whole folder, so its URL includes
        ' Install/AutoUpdate. FTP is rooted at the files folder itself, with user AutoUpdate.
        Dim h As Integer = Start("-m http.server {0} --bind 127.0.0.1 --directory " & Folder)
        Dim f As Integer = Start("-m pyftpdlib -i 127.0.0.1 -p {0} -u AutoUpdate -P FTP_PASSWORD -d " & files)
        HttpUrl = "http://127.0.0.1:" & h & "/Install/AutoUpdate/"
        FtpUrl = "ftp://127.0.0.1:" & f
    End Sub

    ''' <summary>
    ''' Binding a listener to port 0 lets the system pick a free port. The listener is stopped so
    ''' the server can take that port.
    ''' </summary>
    Private Function Start(args As String) As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' The server's log goes to /dev/null: a reader of its output would be called back when the
        ' server ends, which may be after the test domain is unloaded.
        servers.Add(Process.Start(New ProcessStartInfo("/bin/sh", "-c ""exec /usr/bin/python3 " & String.Format(args, port) & " 2>/dev/null""") With {.UseShellExecute = False}))
        ' Tries to connect up to 100 times at 100 ms (about 10 s), so the server is listening
        ' before its URLs are used.
        For i As Integer = 1 To 100
            Try
                Using c As New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' The port is returned even if no connect succeeded, so a server that never started shows
        ' up as failing tests.
        Return port
    End Function

    ''' <summary>
    ''' Kills each server and waits for it, so it no longer holds its port or folder once the
    ''' class's tests are done.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In servers
            p.Kill()
            p.WaitForExit()
        Next
    End Sub
End Class

''' <summary>
''' xUnit builds one UpdateServer for all tests in this class and passes it to the constructor. The
''' class itself, and so the form, is new for each test.
''' </summary>
Public Class DrataLixTests
    Implements IClassFixture(Of UpdateServer)
    Private ReadOnly form As Global.DrataLix.DrataLix
    Private ReadOnly appDir As String = Path.GetDirectoryName(GetType(Global.DrataLix.DrataLix).Assembly.Location)
    ''' <summary>
    ''' Writes through this indexer change the in-memory settings that the form reads. Nothing here
    ''' saves them.
    ''' </summary>
    Private ReadOnly settings As SettingsBase = CType(GetType(Global.DrataLix.DrataLix).Assembly.GetType("DrataLix.My.MySettings").GetProperty("Default").GetValue(Nothing), SettingsBase)

    ' Points the updater's settings at the local server and opens the form (its Load reads the server).
    Public Sub New(server As UpdateServer)
        settings("UpdateHttp") = server.HttpUrl
        settings("UpdateFtp") = server.FtpUrl
        form = New Global.DrataLix.DrataLix()
        form.Show()
    End Sub

    Private Function Ctl(name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ' Runs action on a form timer after ms, while a click is busy.
    Private Shared Sub Later(ms As Integer, action As Action)
        ' A Windows Forms timer ticks only while the UI thread pumps messages. It therefore fires
        ' during a blocking click only if that click pumps, for example in a modal box.
        Dim t As New Timer With {.Interval = ms}
        AddHandler t.Tick, Sub()
                               ' Stopping first makes the timer fire once.
                               t.Stop()
                               action()
                           End Sub
        t.Start()
    End Sub

    ' Answers OK to the "Instal new files?" question that the Install click asks.
    Private Shared Sub AnswerOkLater()
        Later(300, Sub()
                       For Each o As Form In Application.OpenForms
                           If o.GetType().Name = "MessageBoxForm" Then
                               ' Setting DialogResult on a modal form closes it and hands that
                               ' result back to the code that showed it.
                               o.DialogResult = DialogResult.OK
                               Exit For
                           End If
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoadShowsWhatsNewAndListsTheUpdateFiles()
        Assert.Equal("New: faster dome rotation", Ctl("TextBox_WhatsNew").Text)
        ' The count 3 matches the three files the fixture wrote.
        Assert.Equal("Files to download: 3", Ctl("Label7").Text)
        Assert.False(Ctl("Btn_Install").Enabled)
    End Sub

    <Fact>
    Public Sub DownloadThenInstallCopiesTheFilesIntoTheAppFolder()
        CType(Ctl("btnDownload"), Button).PerformClick()
        Assert.Equal("Successfully downloaded", Ctl("Label4").Text)
        ' Downloads land in a Download folder beside the form's assembly. The full length shows
        ' Update.bin arrived whole.
        Assert.Equal(60000001, New FileInfo(Path.Combine(appDir, "Download", "Update.bin")).Length)
        Assert.True(Ctl("Btn_Install").Enabled)
        ' Armed before the click, because the click waits on its question until the box is
        ' answered.
        AnswerOkLater()
        CType(Ctl("Btn_Install"), Button).PerformClick()
        Assert.Equal("driver", File.ReadAllText(Path.Combine(appDir, "MiveViaDriver.exe")))
        ' After copying, Install leaves the Download folder empty.
        Assert.Empty(Directory.GetFiles(Path.Combine(appDir, "Download")))
    End Sub

    <Fact>
    Public Sub InstallWithAFileMissingFromDownloadIsNotShownAsDone()
        CType(Ctl("btnDownload"), Button).PerformClick()
        ' Deleting one downloaded file before Install makes the status label name it instead of
        ' reporting success.
        File.Delete(Path.Combine(appDir, "Download", "Version.txt"))
        AnswerOkLater()
        CType(Ctl("Btn_Install"), Button).PerformClick()
        Assert.Contains("Version.txt", Ctl("Label4").Text)
    End Sub

    <Fact>
    Public Sub CancelStopsTheDownloadAndKeepsInstallOff()
        ' The cancel click is queued first because the download click blocks until the download
        ' ends.
        Later(300, Sub() CType(Ctl("btnCancel"), Button).PerformClick())
        CType(Ctl("btnDownload"), Button).PerformClick()
        Assert.Equal("Cancelled", Ctl("Label4").Text)
        Assert.False(Ctl("Btn_Install").Enabled)
        ' A cancelled download leaves no partial Update.bin behind.
        Assert.False(File.Exists(Path.Combine(appDir, "Download", "Update.bin")))
    End Sub

    ' A server that closes or resets each download after 10000 of its 100000 bytes: the download ends
    ' as failed, without hanging (the watchdog breaks a hang) and without turning Install on.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub ADownloadCutOffMidFileEndsAsFailed(reset As Boolean)
        ' A one-off HTTP server on a free loopback port, run on a worker task.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Try
                                         While True
                                             ' For each connection, the server reads up to 4096
                                             ' bytes of request without parsing it. It then
                                             ' answers with a header promising 100000 bytes but
                                             ' sends only 10000.
                                             Using c As TcpClient = l.AcceptTcpClient(), s As NetworkStream = c.GetStream()
                                                 s.Read(New Byte(4095) {}, 0, 4096)
                                                 Dim reply = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 100000" & vbCrLf & vbCrLf & New String("x"c, 10000))
                                                 s.Write(reply, 0, reply.Length)
                                                 ' Linger on with a zero timeout makes Close send a
                                                 ' TCP reset. Without it, the Using block closes the
                                                 ' connection normally.
                                                 If reset Then c.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.Linger, New LingerOption(True, 0)) : c.Client.Close()
                                             End Using
                                         End While
                                     Catch ex As Exception
                                     End Try
                                 End Sub)
        ' Set after the constructor, so the form's Load used the fixture server and only the
        ' download click meets the cut-off server.
        settings("UpdateHttp") = "http://127.0.0.1:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/"
        Dim hung As Boolean = False
        ' Watchdog: if the click has not returned within 15 s, the timer records hung and sets the
        ' private downloadState to downloading_error so the click can end. The assertion then
        ' fails.
        Later(15000, Sub()
                         Dim state = GetType(Global.DrataLix.DrataLix).GetField("downloadState", BindingFlags.NonPublic Or BindingFlags.Instance)
                         hung = True
                         ' The value is parsed by name from the field's own enum type, because the
                         ' test cannot name that type.
                         state.SetValue(form, [Enum].Parse(state.FieldType, "downloading_error"))
                     End Sub)
        CType(Ctl("btnDownload"), Button).PerformClick()
        ' Stopping the listener makes AcceptTcpClient throw on the worker, which ends its loop
        ' through the catch.
        l.Stop()
        Assert.False(hung)
        Assert.False(Ctl("Btn_Install").Enabled)
    End Sub

    <Fact>
    Public Sub ExitClosesTheUpdater()
        ' The Exit click disposes the form, which IsDisposed confirms.
        CType(Ctl("Btn_Exit"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
