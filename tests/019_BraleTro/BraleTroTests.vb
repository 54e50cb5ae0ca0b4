Imports System.Threading
Imports ASCOM.DriverAccess

' 005's four drivers as their client 019 reaches them (Dome and Switch through DriverAccess by ProgID, the
' others by the ProgID the Chooser hands out), then 019's own window. The drivers share one card (the board
' simulator of 001), so the tests run one after another.
Public Class BraleTroTests

    Shared Sub New()
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(IO.Path.GetTempPath(), "BraleTroTests-Profile.xml"))
    End Sub

    ' Polls cond for up to 20 s; the card is read about once a second.
    Private Shared Function Soon(cond As Func(Of Boolean)) As Boolean
        For i = 1 To 40
            If cond() Then Return True
            Thread.Sleep(500)
        Next
        Return cond()
    End Function

    Private Shared Function Chosen(deviceType As String) As Object
        Dim c As Object = CreateObject("DriverHelper.Chooser")
        c.DeviceType = deviceType
        Dim o As Object = CreateObject(c.Choose())
        o.Connected = True
        Return o
    End Function

    ' The dome as 019's ASCOM branch makes it; connecting it starts the driver and its card.
    Private Shared Function ConnectedDome() As Dome
        Dim d As New Dome("ASCOM.SolraVex.DomeLS")
        d.Connected = True
        Return d
    End Function

    <Fact>
    Public Sub DomeConnectsSlewsAndTakesCommands()
        Dim d = ConnectedDome()
        Assert.True(d.Connected)
        d.SlewToAzimuth(2)
        Assert.True(Soon(Function() Math.Abs(d.Azimuth - 2) < 1))
        Assert.Equal("Ok", d.CommandString("Relay_Light_On"))
        Assert.True(Soon(Function() New ASCOM.SolraVex.Dome().Light))
        Assert.Equal(CStr(New ASCOM.SolraVex.ObservingConditions().Temperature), d.Action("th_Shutter_Temperature_Out", ""))
    End Sub

    <Fact>
    Public Sub SwitchSetsAndReadsARelay()
        ConnectedDome()
        Dim s As New Switch("ASCOM.SolraVex.DomeLS.Switch")
        s.Connected = True
        Dim fan As Short = CShort(Enumerable.Range(0, s.MaxSwitch).First(Function(i) s.GetSwitchName(CShort(i)) = "FanOnOff"))
        s.SetSwitch(fan, True)
        Assert.True(Soon(Function() s.GetSwitch(fan)))
        s.SetSwitch(fan, False)
        Assert.True(Soon(Function() Not s.GetSwitch(fan)))
    End Sub

    <Fact>
    Public Sub SafetyMonitorAndObservingConditionsReadTheCard()
        ConnectedDome()
        Dim sm As Object = Chosen("SafetyMonitor")
        Assert.True(sm.IsSafe)
        Dim oc As Object = Chosen("ObservingConditions")
        Assert.InRange(CDbl(oc.Humidity), 0.0, 100.0)
        Assert.False(Double.IsNaN(oc.Temperature))
    End Sub

    ' 019: Connect fills the switch list; ticking an item sends the new state to that switch.
    <Fact>
    Public Sub BraleTroConnectsAndTicksASwitch()
        Dim f As New Global.BraleTro.BraleTro()
        f.Show()
        CType(f.Controls.Find("Button_Connect", True)(0), Button).PerformClick()
        Dim list = CType(f.Controls.Find("Switch_List", True)(0), CheckedListBox)
        Dim ccd = list.Items.IndexOf("CCDOnOff")
        For Each state In {True, False}
            list.SetItemChecked(ccd, state)
            Assert.True(Soon(Function() New ASCOM.SolraVex.Switch().GetSwitch(CShort(ccd)) = state))
        Next
        f.Close()
    End Sub

    ' 019: a first run whose window closes on a box that does not parse (so its closing save is skipped)
    ' still leaves the demo parameters it read on disk for the next start.
    <Fact>
    Public Sub BraleTroKeepsItsDemoParametersOverARun()
        Dim s = CType(GetType(Global.BraleTro.BraleTro).Assembly.GetType("BraleTro.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        Dim f As New Global.BraleTro.BraleTro()
        f.Show()
        f.Controls.Find("Pause_TextBox", True)(0).Text = ""
        f.Close()
        s.Save() ' as on shutdown
        s.Reload()
        Assert.NotEqual("", CStr(s("Def_LoopTime")))
    End Sub

    ' 019: with a German number format under an English window language, "2,5" typed for Slew To reaches
    ' the dome as 2.5 degrees.
    <Fact>
    Public Sub BraleTroReadsATypedAzimuthInTheRegionalFormat()
        Dim culture = Thread.CurrentThread.CurrentCulture, uiCulture = Thread.CurrentThread.CurrentUICulture
        Try
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
            Dim f As New Global.BraleTro.BraleTro()
            f.Show()
            CType(f.Controls.Find("Button_Connect", True)(0), Button).PerformClick()
            f.Controls.Find("TextBox_Slev_And_Sync_Value", True)(0).Text = "2,5"
            CType(f.Controls.Find("Button_SlewTo", True)(0), Button).PerformClick()
            Assert.True(Soon(Function() Math.Abs(New ASCOM.SolraVex.Dome().Azimuth - 2.5) < 1))
            f.Close()
        Finally
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = uiCulture
        End Try
    End Sub

    ' 019: the demo loop reads the cycle time while it is being retyped (box empty) and still runs the
    ' demo's GoTos once a time is typed again.
    <Fact>
    Public Sub BraleTroDemoGoesOnAfterItsCycleTimeIsRetyped()
        Dim s = CType(GetType(Global.BraleTro.BraleTro).Assembly.GetType("BraleTro.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        Dim names = {"Def_Pause", "Def_GoTo_From", "Def_GoTo_To", "Def_LoopTime"}, old = names.Select(Function(n) s(n)).ToArray()
        s("Def_LoopTime") = "1"
        Dim f As New Global.BraleTro.BraleTro()
        f.Show()
        For Each b In {"Pause_TextBox=0", "GoTo_From=5", "GoTo_To=5", "TextBox_CycleTime="}
            f.Controls.Find(b.Split("="c)(0), True)(0).Text = b.Split("="c)(1)
        Next
        CType(f.Controls.Find("Button_Connect", True)(0), Button).PerformClick()
        Thread.Sleep(2000)
        f.Controls.Find("TextBox_CycleTime", True)(0).Text = "1"
        CType(f.Controls.Find("Demo_Test_CheckBox1", True)(0), CheckBox).Checked = True
        Assert.True(Soon(Function() Math.Abs(New ASCOM.SolraVex.Dome().Azimuth - 5) < 1))
        f.Close()
        For i = 0 To 3 : s(names(i)) = old(i) : Next ' the next start gets the demo parameters it had
        s.Save()
    End Sub
End Class
