Imports System.Drawing
Imports System.Reflection
Imports System.Threading

' The main window's jobs, run through its own handlers on the simulated cards, as Sub Main starts it.
<Collection("005")>
Public Class MainWindowTests

    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
    Private Shared ReadOnly Program As Assembly = GetType(Global.ASCOM.SolraVex.Dome).Assembly
    Private Shared ReadOnly TopLevel As Type = Program.GetType("ASCOM.SolraVex.Dome_TopLevel_Command")
    Private window As Form

    Private Shared Function Settings() As Global.System.Configuration.ApplicationSettingsBase
        Return Program.GetType("ASCOM.SolraVex.My.MySettings").GetProperty("Default").GetValue(Nothing)
    End Function

    ' Starts the window on the given card and simulator, as Sub Main does, runs the job, and stops the driver.
    Private Sub Run(card As String, mode As String, domeType As String, job As Action)
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "mainwindow-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(dir, "Profile.xml"))
        Dim failure As Exception = Nothing
        Dim t As New Thread(
            Sub()
                Try
                    ' The driver loads the settings from the ASCOM profile; the window reads them.
                    Dim driver As New Global.ASCOM.SolraVex.Dome()
                    Dim s = Settings()
                    s("Def_Driver_First_Run") = False : s("Def_FormSizeState") = 1 : s("Def_Card_Type") = card : s("Def_Arduino_Communication_Mode") = mode : s("Def_Dome_Type") = domeType
                    s("Def_Shutter_2_Active") = mode = "ClamshellSimulator" : s("Def_Shutter_3_Active") = mode = "ClamshellSimulator"
                    window = driver.Form
                    Pump(2)
                    job()
                    driver.Dispose()
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
    End Sub

    Private Shared Sub Pump(seconds As Double, Optional done As Func(Of Boolean) = Nothing)
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Thread.Sleep(50)
        Loop Until Now > until Or (done IsNot Nothing AndAlso done())
    End Sub

    Private Sub Click(handler As String)
        window.GetType().GetMethod(handler, Any).Invoke(window, {Nothing, EventArgs.Empty})
    End Sub

    Private Function Ctl(name As String) As Control
        Return window.Controls.Find(name, True)(0)
    End Function

    Private Shared Function Top(name As String) As Object
        Return TopLevel.GetField(name, Any).GetValue(Nothing)
    End Function

    Private Shared Function Card(member As String, ParamArray args As Object()) As Object
        Return CallByName(Top("card"), member, CallType.Get, args)
    End Function

    <Fact>
    Public Sub DomeTurnsWhileCwIsHeldAndGoesToTheTypedAzimuth()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Click("ButtonCW_MouseDown")
                Pump(6, Function() CDbl(Top("DomeAz")) > 0.5)
                Click("ButtonCW_MouseUp")
                Pump(2)
                Assert.Equal("DomeStop", Card("DomeState").ToString())
                Ctl("CurrentDomeGoToPosition").Text = "12"
                Click("ButtonGoTo_Click")
                Pump(60, Function() Math.Abs(CDbl(Top("DomeAz")) - 12) < 1.5 And Card("DomeState").ToString() = "DomeStop")
                Assert.InRange(CDbl(Top("DomeAz")), 10.5, 13.5)
            End Sub)
    End Sub

    ' With the rotation range 0..270, a GoTo to 300 lies outside the arc: it is found out of range (the action shows
    ' "GoTo - Out Off Limits"). The range goes back to unrestricted for the other cases.
    <Fact>
    Public Sub GoToOutsideTheRotationRangeIsFoundOutOfRange()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Settings()("Def_Rotate_Range_From") = 0.0 : Settings()("Def_Rotate_Range_To") = 270.0
                Ctl("CurrentDomeGoToPosition").Text = "300"
                Click("ButtonGoTo_Click")
                Pump(20, Function() Not CBool(Top("Dome_GoToAz_Is_In_Range")))
                Dim inRange As Boolean = CBool(Top("Dome_GoToAz_Is_In_Range"))
                Settings()("Def_Rotate_Range_To") = 0.0
                Assert.False(inRange)
            End Sub)
    End Sub

    ' Resetting shutter 2's counter stores its maximum of 1 for shutter 2 and keeps shutter 1's.
    <Fact>
    Public Sub ShutterTwoCounterResetStoresItsOwnMaximum()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim first As Long = CLng(Settings()("Def_Shutter_1_Counter_MaxValue"))
                Click("Shutter_2_Counter_Reset_Click")
                Assert.Equal(first, CLng(Settings()("Def_Shutter_1_Counter_MaxValue")))
                Assert.Equal(1L, CLng(Settings()("Def_Shutter_2_Counter_MaxValue")))
            End Sub)
    End Sub

    ' Under Mono only a process's first window thread receives the workers' progress reports, so this runs in a process of its own.
    <Collection("005")>
    Public Class DomeStateTests
        ' A bad-weather close (5006, as the weather check raises it) waits for the running GoTo; the window's azimuth keeps moving.
        <Fact>
        Public Sub DomeStateKeepsShowingWhileABadWeatherCloseWaitsForTheGoTo()
            Dim w As New MainWindowTests()
            w.Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
                Sub()
                    w.Click("Button_Shutter_1_Open_Click")
                    Pump(10, Function() Card("Shutter_State", CByte(1)).ToString() = "ShutterIsOpening")
                    w.Click("Button_Shutter_1_Stop_Click")
                    w.Ctl("CurrentDomeGoToPosition").Text = "12"
                    w.Click("ButtonGoTo_Click")
                    Pump(10, Function() Card("DomeState").ToString() = "DomeRotateCW")
                    Top("DriverError").ErrorNum = 5006
                    Pump(4)
                    Dim shown As String = w.Ctl("LabelCurrentDomePosition").Text
                    Pump(4)
                    Assert.NotEqual(shown, w.Ctl("LabelCurrentDomePosition").Text)
                End Sub)
        End Sub
    End Class

    <Fact>
    Public Sub ClamshellOpensAllThreeShuttersInTurn()
        Run("MiveVia Arduino Clamshell v10 f13", "ClamshellSimulator", "MiveVia Clamshell 3M",
            Sub()
                Assert.False(Ctl("ButtonCW").Enabled)
                Click("Button_ASCOM_Shutter_Open_Click")
                Pump(120, Function() Card("Shutter_State", 1).ToString() = "ShutterIsOpen")
                For i As Byte = 1 To 3
                    Assert.Equal("ShutterIsOpen", Card("Shutter_State", i).ToString())
                Next
                Click("Shutter_3_Counter_Reset_Click")
                Assert.Equal(0L, CLng(Card("Shutter_Counter_Get", CByte(3))))
            End Sub)
    End Sub

    <Fact>
    Public Sub RollOffRoofOpensAndStops()
        Run("MiveVia Arduino RollOffRoof v10 f13", "RollOffRoofSimulator", "MiveVia RollOff Roof",
            Sub()
                Click("Button_Shutter_1_Open_Click")
                Pump(10, Function() Card("Shutter_State", CByte(1)).ToString() = "ShutterIsOpening")
                Click("Button_Shutter_1_Stop_Click")
                Pump(3)
                Assert.Equal("ShutterStop", Card("Shutter_State", CByte(1)).ToString())
            End Sub)
    End Sub

    ' Sky track toggles on the card; "On/Off All Relays" switches the four power relays on, then off.
    <Fact>
    Public Sub ModesAndRelaysSwitchOnTheCard()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Click("ButtonSkyTrack_Click")
                Pump(2)
                Assert.Equal(CheckState.Checked, Card("TrackSky"))
                Dim roles = {"TelescopeOnOff", "CCDOnOff", "LightOnOff", "FanOnOff"}.Select(Function(r) [Enum].Parse(Program.GetType("ASCOM.SolraVex.CardIo+TOutRole"), r)).ToList()
                For Each target In {CheckState.Checked, CheckState.Unchecked}
                    Click("ToolStripMenuOnOffAll_Click")
                    Pump(20, Function() roles.All(Function(r) CType(Card("Out", r), CheckState) = target))
                    Assert.All(roles, Sub(r) Assert.Equal(target, CType(Card("Out", r), CheckState)))
                Next
            End Sub)
    End Sub

    ' Dew control leaves its relay as it is while the difference to the compare thermometer (7.2 - 5 = 2.2)
    ' lies inside trigger 2 +/- hysteresis 1 / 2.
    <Fact>
    Public Sub DewControlInsideItsBandLeavesTheRelay()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim th As Global.ASCOM.SolraVex.Class_Thermometers = CType(Top("th"), Global.ASCOM.SolraVex.Class_Thermometers)
                Dim compare = Global.ASCOM.SolraVex.Class_Thermometers.Thermometer_Id.Telescope_Dec
                th(compare).Value_With_Offset_List.Add(Now.ToOADate(), 5.0)
                Dim dew As New Global.ASCOM.SolraVex.Class_Thermometers.Class_Thrmometer With {.Enabled = True, .Thermostate_Mode = Global.ASCOM.SolraVex.Class_Thermometers.Thermostate_Mode.DevControl,
                    .Triger_Themperature = 2.0, .Histeresis = 1.0, .Relay_1 = Global.ASCOM.SolraVex.CardIo.TOutRole.LightOnOff, .Dev_Control_Compare_Thermometer = compare}
                dew.Value_With_Offset_List.Add(Now.ToOADate(), 7.2)
                Assert.Equal(CheckState.Unchecked, CType(Card("Out", dew.Relay_1), CheckState))
                dew.Thermostat_Action()
                Pump(3)
                Assert.Equal(CheckState.Unchecked, CType(Card("Out", dew.Relay_1), CheckState))
            End Sub)
    End Sub

    ' The Action menu's Park and Shutter On, clicked as the menu does, run to their end through the command queue.
    <Fact>
    Public Sub ActionMenuParksTheDomeAndOpensTheShutter()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim item = Function(n As String) CType(window.GetType().GetProperty(n, Any).GetValue(window), ToolStripMenuItem)
                Dim park As Double = (CDbl(Top("DomeAz")) + 10) Mod 360
                Settings()("Def_DomeParkPosition") = park
                item("ParkToolStripMenuItem").PerformClick()
                Pump(90, Function() Math.Abs(CDbl(Top("DomeAz")) - park) < 1.5 And Card("DomeState").ToString() = "DomeStop")
                Assert.InRange(CDbl(Top("DomeAz")), park - 1.5, park + 1.5)
                item("ShutterOnToolStripMenuItem").PerformClick()
                Pump(120, Function() Card("Shutter_State", CByte(1)).ToString() = "ShutterIsOpen")
                Assert.Equal("ShutterIsOpen", Card("Shutter_State", CByte(1)).ToString())
            End Sub)
    End Sub

    ' With a rotation range and derotate angle set, a command-line GoTo inside the range runs after a typed GoTo
    ' outside it was refused: each is checked against its own target.
    <Fact>
    Public Sub CommandLineGoToInsideTheRangeRunsAfterARefusedOne()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim s = Settings()
                Dim az As Double = Math.Round(CDbl(Top("DomeAz"))), target As Double = (az + 10) Mod 360
                s("Def_Rotate_Range_From") = (az + 340) Mod 360 : s("Def_Rotate_Range_To") = (az + 40) Mod 360 : s("Def_Rotate_Range_Max_Angle") = 60.0
                Try
                    Ctl("CurrentDomeGoToPosition").Text = CStr((az + 180) Mod 360)
                    Click("ButtonGoTo_Click")
                    Pump(5)
                    TopLevel.GetMethod("Command_Line_Procesor", Any).Invoke(Nothing, {New String() {"Dome_GoToAzPosition", CStr(target)}})
                    Pump(90, Function() Math.Abs(CDbl(Top("DomeAz")) - target) < 1.5 And Card("DomeState").ToString() = "DomeStop")
                    Assert.InRange(CDbl(Top("DomeAz")), target - 1.5, target + 1.5)
                Finally
                    s("Def_Rotate_Range_From") = 0.0 : s("Def_Rotate_Range_To") = 0.0 : s("Def_Rotate_Range_Max_Angle") = 360.0
                End Try
            End Sub)
    End Sub

    ' A shutter GoTo past the angle the shutter reaches at its end finishes once the card reports it open.
    <Fact>
    Public Sub ShutterGoToBeyondItsEndFinishesWhenOpen()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Ctl("Shutter_1_Angle_GoTo").Text = "200"
                Click("Button_Shutter_1_Angle_GoTo_Click")
                Pump(10, Function() CBool(Top("st_Ascom_Shutter_SlewToAlt_InProgress")))
                Pump(120, Function() Not CBool(Top("st_Ascom_Shutter_SlewToAlt_InProgress")))
                Assert.Equal("ShutterIsOpen", Card("Shutter_State", CByte(1)).ToString())
                Assert.False(CBool(Top("st_Ascom_Shutter_SlewToAlt_InProgress")))
            End Sub)
    End Sub

    ' Connectivity checks, run as the auto close runs them, against a web server that answers: each one answers at once,
    ' also past the two connections a host gets.
    <Fact>
    Public Sub HttpConnectionChecksAnswerAtOnceOneAfterAnother()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start() : Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Dim server As New Net.HttpListener()
        server.Prefixes.Add("http://127.0.0.1:" & port & "/")
        server.Start()
        Dim answer As New Thread(Sub()
                                     Try
                                         Do : server.GetContext().Response.Close() : Loop
                                     Catch
                                     End Try
                                 End Sub) With {.IsBackground = True}
        answer.Start()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim watch = Diagnostics.Stopwatch.StartNew()
                For i = 1 To 3
                    Assert.True(CBool(TopLevel.GetMethod("IsOneOffHttpConnectionsIsAvailable", Any).Invoke(Nothing, {"http://127.0.0.1:" & port & "/", 0L})))
                Next
                Assert.InRange(watch.Elapsed.TotalSeconds, 0, 3)
            End Sub)
        server.Close()
    End Sub

    ' A site given with a port and path whose web server is down still counts as reachable when its host answers the ping.
    <Fact>
    Public Sub HttpConnectionCheckPingsTheHostOfTheSite()
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start() : Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port : probe.Stop()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub() Assert.True(CBool(TopLevel.GetMethod("IsOneOffHttpConnectionsIsAvailable", Any).Invoke(Nothing, {"http://127.0.0.1:" & port & "/status", 0L}))))
    End Sub

    ' The LCD button switches the card's display on, then off: the simulated board keeps it, the monitor shows no command error.
    <Fact>
    Public Sub LcdButtonSwitchesTheCardDisplay()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim field = Function(o As Object, n As String) o.GetType().GetField(n, Any).GetValue(o)
                Dim board As ArduinoLibrary.SimulatedThermostats = field(field(GetType(ArduinoLibrary.Arduino).GetField("DomeBoardSimulator", Any).GetValue(Nothing), "Master"), "thermostats")
                Click("Button_Clean_Command_List_Click")
                For Each state In {"LEDON", "LEDOFF"}
                    Click("Button_LCD_Click")
                    Pump(1)
                    Assert.Equal(state, board.Display)
                Next
                Assert.DoesNotContain(CType(Ctl("ListBox_Command_Monitor"), ListBox).Items.Cast(Of String)(), Function(l) l.Contains("Command Error"))
            End Sub)
    End Sub

    ' Save writes the editor under the script name (making the Scripts folder); two loads show it once.
    <Fact>
    Public Sub ScriptSavedThenLoadedComesBackOnce()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim editor = Ctl("ScriptRichTextBox")
                Ctl("ScriptName").Text = "script_" & Guid.NewGuid().ToString("N")
                Ctl("ComboBox_Script_Command").Text = "Relay_Light_On"
                Click("Button_Add_Line_Click")
                Click("ButtonScript_Save_Click")
                Click("Button_ScriptClear_Click")
                Click("ButtonScript_Load_Click")
                Click("Button_ScriptClear_Click")
                Click("ButtonScript_Load_Click")
                Assert.Equal("Relay_Light_On", editor.Text.Trim())
            End Sub)
    End Sub

    ' A thermometer switched off while the window runs (as the settings window does) leaves the sensor grid.
    <Fact>
    Public Sub SensorGridDropsTheRowOfADisabledThermometer()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim thermometers = CType(Top("th").thermometers, IEnumerable(Of Object)).ToList()
                Dim show = Sub()
                               Pump(6, Function() Not CBool(Top("th").ReadData_InProgress))
                               window.GetType().GetMethod("Display_InternalSensors").Invoke(window, Nothing)
                           End Sub
                thermometers(0).Enabled = True : thermometers(1).Enabled = True
                show()
                thermometers(0).Enabled = False
                show()
                Assert.Equal(thermometers.Where(Function(t) t.Enabled).Select(Function(t) CStr(t.Name)),
                             CType(Ctl("DataGridView_Sensors"), DataGridView).Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)))
            End Sub)
    End Sub

    ' The size button cycles full, interface only and small; the topmost button toggles and is kept.
    <Fact>
    Public Sub WindowSizeAndTopmostCycle()
        Run("MiveVia Arduino Dome v10 f13", "DomeSimulator", "MiveVia 3M",
            Sub()
                Dim full As Size = window.Size
                Assert.True(full.Width > 300 And full.Height > 300)
                Click("ButtonMinMaxInterface_Click")
                Assert.Equal(New Size(260, full.Height), window.Size)
                Click("ButtonMinMaxInterface_Click")
                Assert.Equal(New Size(260, 197), window.Size)
                Click("ButtonMinMaxInterface_Click")
                Assert.Equal(full, window.Size)
                Click("ButtonTopMost_Click")
                Assert.True(window.TopMost)
                Assert.True(CBool(Settings()("Def_FormTopMostState")))
                Click("ButtonTopMost_Click")
                Assert.False(window.TopMost)
            End Sub)
    End Sub

    ' On the roof, light and fan (relays 7 and 9, shared with shutter 2) still switch on after the roof was stopped.
    <Fact>
    Public Sub RoofLightAndFanSwitchOnAfterAStop()
        Run("MiveVia Arduino RollOffRoof v10 f13", "RollOffRoofSimulator", "MiveVia RollOff Roof",
            Sub()
                Click("Button_Shutter_1_Open_Click")
                Pump(3)
                Click("Button_Shutter_1_Stop_Click")
                Pump(3)
                Click("Relay_Light_Click")
                Click("Relay_FAN_Click")
                Pump(6)
                Assert.Equal(CheckState.Checked, CType(Card("LightOnOff"), CheckState))
                Assert.Equal(CheckState.Checked, CType(Card("FanOnOff"), CheckState))
            End Sub)
    End Sub

End Class
