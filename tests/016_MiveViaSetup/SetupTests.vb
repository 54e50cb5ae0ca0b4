' The setup wizard's steps run as the user runs them: pick the step, press its action button.
Public Class SetupTests

    Shared Sub New()
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(IO.Path.GetTempPath(), "SetupTests-Profile.xml"))
    End Sub

    Private Shared Function RunStep(stepNo As Integer) As Global.MiveVia_Setup.Setup
        Dim f As New Global.MiveVia_Setup.Setup()
        f.Show()
        CType(f.Controls.Find("ComboBox_Steps", True)(0), ComboBox).SelectedIndex = stepNo
        Dim act = CType(f.Controls.Find("Button_Action", True)(0), Button)
        act.Enabled = True
        act.PerformClick()
        Return f
    End Function

    ' A step that points at a setting focuses that control of 005's Config window, on its tab page.
    <Fact>
    Public Sub ConfigStepFocusesItsControl()
        Dim f = RunStep(7)
        Assert.Equal("Def_Card_Type", f.ConfigWindow.ActiveControl.Name)
        Assert.True(f.ConfigWindow.ActiveControl.Visible)
        f.Close()
    End Sub

    ' The telescope step opens the chooser of 005's ASCOM telescope and keeps the driver chosen.
    <Fact>
    Public Sub TelescopeStepChoosesTheTelescopeDriver()
        Dim settings = GetType(ASCOM.SolraVex.Dome).Assembly.GetType("ASCOM.SolraVex.My.MySettings").GetProperty("Default").GetValue(Nothing)
        settings("Def_Ascom_Choser_Telescope_Type") = ""
        RunStep(5).Close()
        Assert.EndsWith(".Telescope", CStr(settings("Def_Ascom_Choser_Telescope_Type")))
    End Sub

    ' A dome step reaches the driver by its ProgID and queues an existing dome command.
    <Fact>
    Public Sub DomeStepQueuesItsCommand()
        Dim f = RunStep(13)
        Dim log = CType(GetType(ASCOM.SolraVex.Dome).Assembly.GetType("ASCOM.SolraVex.Dome_TopLevel_Command").GetField("DomeAction_List_Log").GetValue(Nothing), List(Of String))
        Assert.Contains(log, Function(l) l.EndsWith("| Pause 1000"))
        Assert.Contains(log, Function(l) l.EndsWith("| FindHome"))
        f.Close()
    End Sub

    ' Driver upgrade runs the local server with /regserver, which registers the drivers in the profile.
    <Fact>
    Public Sub DriverUpgradeRegistersTheDrivers()
        Dim p As New ASCOM.Utilities.Profile() With {.DeviceType = "Dome"}
        p.Unregister("ASCOM.SolraVex.DomeLS")
        Dim f = RunStep(3)
        For i = 1 To 300
            Threading.Thread.Sleep(200)
            Try
                If p.IsRegistered("ASCOM.SolraVex.DomeLS") Then Exit For
            Catch ex As Xml.XmlException ' the server is mid-write
            End Try
        Next
        Assert.True(p.IsRegistered("ASCOM.SolraVex.DomeLS"))
        f.Close()
    End Sub
End Class
