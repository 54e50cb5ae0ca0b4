Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Clicks the menu's buttons in a disc folder made for the test and reads what each hands on.
Public Class AutorunTests

    ' Clicks a button with the working directory at disc; returns the text of the message box it showed.
    Private Shared Function ClickIn(disc As String, button As String, Optional ByRef form As Global.Autorun.Autorun = Nothing) As String
        ' msg stays empty unless the timer finds a message box, so an empty result means the click
        ' showed none, which the driver test checks.
        Dim msg As String = ""
        form = New Global.Autorun.Autorun()
        ' PerformClick runs on the test thread, and a message box blocks it in its own modal loop.
        ' This Windows Forms timer ticks inside that loop every 100 ms, so it can read and close
        ' the box and let the click return.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms
                                   If o.GetType().Name = "MessageBoxForm" Then
                                       ' The text comes by reflection from the non-public field
                                       ' msgbox_text. If no field has that name, GetField returns
                                       ' Nothing and GetValue throws.
                                       msg = CStr(o.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o))
                                       ' Closing the box ends its modal loop, so the button
                                       ' handler resumes. Exit For stops at the first box found.
                                       o.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        ' The missing-file test expects a relative path, so the click runs with the disc folder as
        ' the working directory. Finally restores the old directory even when the click throws, so
        ' later tests do not run inside a temp folder.
        Dim old As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(disc)
        Try
            form.Show()
            t.Start()
            ' Find searches nested controls too. Indexing (0) throws if no control has that name.
            CType(form.Controls.Find(button, True)(0), Button).PerformClick()
        Finally
            ' Stopped here so the timer cannot close message boxes shown by later tests.
            t.Stop()
            Directory.SetCurrentDirectory(old)
        End Try
        Return msg
    End Function

    Private Shared Function NewDisc() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "disc" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ' In an empty disc a document button names the path it handed on in the "not found" message.
    <Fact>
    Public Sub MissingFileNamesThePathHandedOn()
        ' The folder is empty, so the document never exists and the message carries the relative
        ' path unchanged.
        Assert.Equal("File: 'Dome\4M\Assembly_Instruction\MiveVia_4M_Manual_EN_1.1.pdf' not found", ClickIn(NewDisc(), "Button_4M_Dome_Manual"))
    End Sub

    <Fact>
    Public Sub InstallDriverRunsTheDiscProgram()
        Dim disc As String = NewDisc()
        ' The file name contains spaces, so the chmod argument below quotes it.
        Dim exe As String = Path.Combine(disc, "Software", "SolraVexDriver ver 5.0.0.07.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(exe))
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & disc & "/ran.txt""" & vbLf)
        Process.Start("chmod", "+x """ & exe & """").WaitForExit()
        ' An empty string means the install button raised no message box.
        Assert.Equal("", ClickIn(disc, "Button_Install_Driver"))
        Dim ran As String = Path.Combine(disc, "ran.txt")
        ' The started program runs on its own, so the test polls up to 50 times at 100 ms (about 5
        ' s) until ran.txt has content.
        For i As Integer = 1 To 50
            If File.Exists(ran) AndAlso File.ReadAllText(ran) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Trim drops echo's newline. Equality shows the button started exactly that file.
        Assert.Equal(exe, File.ReadAllText(ran).Trim())
    End Sub

    <Fact>
    Public Sub DriverSetupWithoutTheInstalledDriverGivesTheHint()
        ' An empty disc folder has no installed driver, so the setup button answers with the hint.
        Assert.Equal("Please instal the driver into C:\mivevia directory", ClickIn(NewDisc(), "Button_Driver_Setup"))
    End Sub

    <Fact>
    Public Sub ExitClosesTheMenu()
        Dim f As Global.Autorun.Autorun = Nothing
        ' form is passed ByRef so the test gets back the very instance that was clicked.
        ClickIn(NewDisc(), "Button_Exit", f)
        Assert.True(f.IsDisposed)
    End Sub
End Class
