Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Clicks the menu's buttons in a disc folder made for the test and reads what each hands on.
Public Class AutorunTests

    ' Clicks a button with the working directory at disc; returns the text of the message box it showed.
    Private Shared Function ClickIn(disc As String, button As String, Optional ByRef form As Global.Autorun.Autorun = Nothing) As String
        Dim msg As String = ""
        form = New Global.Autorun.Autorun()
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms
                                   If o.GetType().Name = "MessageBoxForm" Then
                                       msg = CStr(o.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o))
                                       o.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        Dim old As String = Directory.GetCurrentDirectory()
        Directory.SetCurrentDirectory(disc)
        Try
            form.Show()
            t.Start()
            CType(form.Controls.Find(button, True)(0), Button).PerformClick()
        Finally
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

    ' One button of each group; in an empty disc each names its path in the "not found" message.
    <Theory>
    <InlineData("Button_4M_Dome_Manual", "Dome\4M\Assembly_Instruction\MiveVia_4M_Manual_EN_1.1.pdf")>
    <InlineData("Button_Browse_CD_ROM", ".")>
    <InlineData("Button_Install_Instruction", "Software\Software_installation_instructions_EN.pdf")>
    <InlineData("Button_55M_Video", "Dome\55M\Video")>
    <InlineData("Button_Building_Plans_55M_AstroCenter_A", "Dome_Buildings_Plans\Dome_55M\55M_Dome_Visualisation.pdf")>
    <InlineData("Button_Card_PlugAndPlay_Diagram_3M", "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_3M_V3_Dome.pdf")>
    <InlineData("Button_Sample_2M", "Dome\2M\Photo")>
    <InlineData("Button_Dimention_Compare", "Dome\MiveVia 55M 4M 3M dimentions compare.pdf")>
    <InlineData("Button_Card_Heating_System_Diagram_2_1", "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System\MiveVia_USB_Card_v2.1_Heating_System_ver_1.1.pdf")>
    Public Sub MissingFileNamesThePathHandedOn(button As String, fileName As String)
        Assert.Equal("File: '" & fileName & "' not found", ClickIn(NewDisc(), button))
    End Sub

    <Fact>
    Public Sub InstallDriverRunsTheDiscProgram()
        Dim disc As String = NewDisc()
        Dim exe As String = Path.Combine(disc, "Software", "SolraVexDriver ver 5.0.0.07.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(exe))
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "echo ""$0"" > """ & disc & "/ran.txt""" & vbLf)
        Process.Start("chmod", "+x """ & exe & """").WaitForExit()
        Assert.Equal("", ClickIn(disc, "Button_Install_Driver"))
        Dim ran As String = Path.Combine(disc, "ran.txt")
        For i As Integer = 1 To 50
            If File.Exists(ran) AndAlso File.ReadAllText(ran) <> "" Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(exe, File.ReadAllText(ran).Trim())
    End Sub

    <Fact>
    Public Sub DriverSetupWithoutTheInstalledDriverGivesTheHint()
        Assert.Equal("Please instal the driver into C:\mivevia directory", ClickIn(NewDisc(), "Button_Driver_Setup"))
    End Sub

    <Fact>
    Public Sub ExitClosesTheMenu()
        Dim f As Global.Autorun.Autorun = Nothing
        ClickIn(NewDisc(), "Button_Exit", f)
        Assert.True(f.IsDisposed)
    End Sub
End Class
