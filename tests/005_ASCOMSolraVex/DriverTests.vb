Imports System.Threading
Imports ASCOM.DriverAccess

' The served drivers as a client alone makes them by ProgID (through the ASCOM stand-in), in a process
' where no Dome driver or window was made before: the first one made starts the window and the card.
<Collection("005")>
Public Class DriverTests

    Shared Sub New()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "drivers-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(dir, "Profile.xml"))
    End Sub

    ' Polls cond for up to 20 s; the card is read about once a second.
    Private Shared Function Soon(cond As Func(Of Boolean)) As Boolean
        For i = 1 To 40
            If cond() Then Return True
            Thread.Sleep(500)
        Next
        Return cond()
    End Function

    <Fact>
    Public Sub ClientAloneConnectsTheSwitchAndTheSafetyMonitor()
        Dim s As New Switch("ASCOM.SolraVex.DomeLS.Switch")
        s.Connected = True
        Assert.True(s.Connected)
        Dim fan As Short = CShort(Enumerable.Range(0, s.MaxSwitch).First(Function(i) s.GetSwitchName(CShort(i)) = "FanOnOff"))
        s.SetSwitch(fan, True)
        Assert.True(Soon(Function() s.GetSwitch(fan)))
        Dim sm As Object = CreateObject("ASCOM.SolraVex.DomeLS.SafetyMonitor")
        sm.Connected = True
        Assert.True(sm.IsSafe)
    End Sub

    ' The Switch hands Action on to its Dome driver; th_ names read the thermometer of that name.
    <Fact>
    Public Sub ThermometerActionAnswersTheDomeAzimuth()
        Dim s As New Switch("ASCOM.SolraVex.DomeLS.Switch")
        Assert.InRange(CDbl(s.Action("th_Dome_Azimuth_Value", "")), 0.0, 360.0)
    End Sub

    ' A client that disconnects reads the driver disconnected, though the card stays attached. In a process of its own,
    ' so that in the one above a client alone still starts the window.
    <Collection("005")>
    Public Class DisconnectTests
        Shared Sub New()
            Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(DriverTests).TypeHandle)
        End Sub

        <Fact>
        Public Sub DomeReadsDisconnectedAfterTheClientDisconnects()
            Dim d As New Dome("ASCOM.SolraVex.DomeLS")
            d.Connected = True
            Assert.True(Soon(Function() d.Connected))
            d.Connected = False
            Assert.False(d.Connected)
        End Sub

        <Fact>
        Public Sub SafetyMonitorReadsDisconnectedAfterTheClientDisconnects()
            Dim sm As Object = CreateObject("ASCOM.SolraVex.DomeLS.SafetyMonitor")
            sm.Connected = True
            Assert.True(Soon(Function() sm.Connected))
            sm.Connected = False
            Assert.False(sm.Connected)
        End Sub

        ' A Dome client's Dispose stops the driver and its window; a Switch client can still disconnect after it.
        <Fact>
        Public Sub SwitchReadsDisconnectedAfterTheClientDisconnectsOnceTheWindowIsGone()
            Dim s As New Switch("ASCOM.SolraVex.DomeLS.Switch")
            s.Connected = True
            Assert.True(Soon(Function() s.Connected))
            CreateObject("ASCOM.SolraVex.DomeLS").Dispose()
            s.Connected = False
            Dim connected As Boolean = s.Connected
            ' A Dome client starts the window and the card again for the other tests.
            CreateObject("ASCOM.SolraVex.DomeLS").Connected = True
            Assert.False(connected)
        End Sub
    End Class

End Class
