Imports System.Reflection
Imports ASCOM.SolraVex

' The settings window's jobs, run through Config and the program's module as the window calls them.
<Collection("005")>
Public Class SettingsWindowTests

    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
    Private ReadOnly Prog As Assembly = GetType(Config).Assembly
    Private ReadOnly Settings As Object = Prog.GetType("ASCOM.SolraVex.My.MySettings").GetProperty("Default", Any).GetValue(Nothing)

    Private Function Setting(name As String) As Object
        Return Settings.GetType().GetProperty("Item").GetValue(Settings, {name})
    End Function

    Private Function Modul(name As String) As Object
        Return Prog.GetType("ASCOM.SolraVex.Dome_TopLevel_Command").GetField(name, Any).GetValue(Nothing)
    End Function

    Private Shared Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    ' Answers OK to every My_Msg_Box the job shows while it runs.
    Private Shared Sub Answering(job As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of My_Message_Form)().ToList().ForEach(Sub(m) m.DialogResult = DialogResult.OK)
        t.Start()
        Try
            job()
        Finally
            t.Dispose()
        End Try
    End Sub

    ' The settings and the ASCOM profile live in a folder of this run's own, so what an earlier run saved
    ' in them does not change the card the calibrations connect.
    Shared Sub New()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "settingswindow-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Environment.SetEnvironmentVariable("ASCOM_PROFILE_FILE", IO.Path.Combine(dir, "Profile.xml"))
    End Sub

    Public Sub New()
        ' The INI reader stand-in is found beside the program when no library path names it.
        Dim so As String = IO.Path.GetFullPath(IO.Path.Combine(AppContext.BaseDirectory, "../../../../../stubs/kernel32/libkernel32.so"))
        Dim here As String = IO.Path.Combine(IO.Path.GetDirectoryName(Prog.Location), "libkernel32.so")
        If IO.File.Exists(so) AndAlso Not IO.File.Exists(here) Then IO.File.Copy(so, here)
        ' The default config files go where the program looks for them (a runner may shadow-copy it).
        Dim defaults As String = IO.Path.Combine(CStr(Modul("App_Root_Directory")), "_Def_Config_Files")
        IO.Directory.CreateDirectory(defaults)
        For Each file In IO.Directory.GetFiles(IO.Path.Combine(AppContext.BaseDirectory, "../_Def_Config_Files"))
            IO.File.Copy(file, IO.Path.Combine(defaults, IO.Path.GetFileName(file)), True)
        Next
    End Sub

    <Fact>
    Public Sub SaveAndLoadCopyEachControlToItsSettingAndBack()
        Using f As New Config
            f.LoadSettings()
            Ctl(f, "Def_DomeRadius").Text = "1777"
            CType(Ctl(f, "Def_TelescopeWakeUpPause"), TextBox).Text = "7"
            f.SaveSettings()
            Assert.Equal(1777.0, CDbl(Setting("Def_DomeRadius")))
            Ctl(f, "Def_DomeRadius").Text = "1"
            f.LoadSettings()
            Assert.Equal("1777", Ctl(f, "Def_DomeRadius").Text)
            Assert.Equal("7", Ctl(f, "Def_TelescopeWakeUpPause").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFileSavedThenLoadedRestoresTheControls()
        Dim file As String = IO.Path.GetTempFileName()
        Using f As New Config
            Ctl(f, "Def_DomeRadius").Text = "1500"
            f.Settings_Save_To_File(file)
            Ctl(f, "Def_DomeRadius").Text = "99"
            f.Settings_Load_From_File(file)
            Assert.Equal("1500", Ctl(f, "Def_DomeRadius").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFileSavedThenLoadedRestoresThePwmValues()
        Dim file As String = IO.Path.GetTempFileName()
        Using f As New Config
            Dim pwm As PWM_Control.PWM = CType(Ctl(f, "Def_Heater_Mirror_1_Set_Temperature"), PWM_Control.PWM)
            pwm.PWM_Value = 40
            f.Settings_Save_To_File(file)
            pwm.PWM_Value = 10
            f.Settings_Load_From_File(file)
            Assert.Equal(40, pwm.PWM_Value)
        End Using
    End Sub

    ' The heating editor shows each sensor's own graph flag: one ticked and saved for one sensor is not
    ' saved over the next sensor chosen.
    <Fact>
    Public Sub HeatingEditorKeepsEachSensorsGraphFlag()
        Using f As New Config
            GetType(Config).GetMethod("Heating_Setup_Init", Any).Invoke(f, Nothing)
            Dim th As Class_Thermometers = CType(Modul("th"), Class_Thermometers)
            Dim sensor As ComboBox = CType(Ctl(f, "Selected_Sensor_Idx"), ComboBox)
            Dim save = Sub() GetType(Config).GetMethod("th_Save_Settings_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
            th(Class_Thermometers.Thermometer_Id.Telescope_Alt).Graph = False
            sensor.SelectedIndex = Class_Thermometers.Thermometer_Id.Telescope_Az
            CType(Ctl(f, "th_On_Graph"), CheckBox).Checked = True
            save()
            sensor.SelectedIndex = Class_Thermometers.Thermometer_Id.Telescope_Alt
            save()
            Assert.True(th(Class_Thermometers.Thermometer_Id.Telescope_Az).Graph)
            Assert.False(th(Class_Thermometers.Thermometer_Id.Telescope_Alt).Graph)
        End Using
    End Sub

    ' Mirror 2's heater takes its mode from its own Relative to Outside box, not from mirror 1's.
    <Fact>
    Public Sub Mirror2HeaterFollowsItsOwnRelativeToOutsideBox()
        Using f As New Config
            f.LoadSettings()
            CType(Ctl(f, "Def_Heater_Mirror_1_Relative_To_Outside"), CheckBox).Checked = False
            CType(Ctl(f, "Def_Heater_Mirror_2_Relative_To_Outside"), CheckBox).Checked = True
            Answering(Sub() GetType(Config).GetMethod("Button_Mirror_2_Heat_Enable_Click", Any).Invoke(f, {Nothing, EventArgs.Empty}))
        End Using
        Dim th As Class_Thermometers = CType(Modul("th"), Class_Thermometers)
        Assert.Equal(Class_Thermometers.Thermostate_Mode.DevControl, th(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2).Thermostate_Mode)
    End Sub

    ' Restore for a card type: every value back to its default, then the card's default file on
    ' top, and the dome type's default inertia table in place of the program's.
    <Fact>
    Public Sub RestoreDefaultsForACardTypeLoadsItsFilesAndResetsTheRest()
        Dim table As String = CStr(Modul("DefaultProgramDomeInertiaTableFileName")).Replace("\", "/")
        Using f As New Config
            f.LoadSettings()
            Ctl(f, "Def_DomeAzCounterFor360").Text = "3999"
            Ctl(f, "Def_Dome_Type").Text = "MiveVia 4M"
            Answering(Sub() f.RestoreDefaultsSettings(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13))
        End Using
        ' The thermometers restore theirs in their own worker, which builds their list anew: the
        ' test ends when that is done, so no later job reads the list while it is built.
        Dim th As Class_Thermometers = CType(Modul("th"), Class_Thermometers), until As Date = Now.AddSeconds(60)
        Do While th IsNot Nothing AndAlso th.Command_List.Contains(Class_Thermometers.st_Command.restore_default_settings) And Now < until
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal("MiveVia Arduino Clamshell v10 f13", Setting("Def_Card_Type"))
        Assert.Equal("MiveVia Clamshell 3M", Setting("Def_Dome_Type"))
        Assert.True(CBool(Setting("Def_Card_Disable_Calibration_Request")))
        Assert.Equal(3681.0, CDbl(Setting("Def_DomeAzCounterFor360")))
        Assert.StartsWith("4  ; 6 ", IO.File.ReadAllLines(table)(4))
    End Sub

    ' Quick setup's dome type: its default inertia table takes the place of the program's, which is
    ' kept under the day's date.
    <Fact>
    Public Sub DomeTypeDefaultTableReplacesTheProgramsTable()
        Dim table As String = CStr(Modul("card").GetType().GetField("Dome_Inertia_Table_FileName").GetValue(Modul("card"))).Replace("\", "/")
        Dim defaults As String = IO.Path.Combine(CStr(Modul("App_Root_Directory")), "_Def_Config_Files", "MiveVia_DomeInertia_Table_")
        IO.File.Copy(defaults & "2M.txt", table, True)
        Call New Class_Dome_Types().Dome_Inertia_Table_Load_Default("MiveVia 4M")
        Assert.Equal(IO.File.ReadAllText(defaults & "4M.txt"), IO.File.ReadAllText(table))
        Assert.Equal(IO.File.ReadAllText(defaults & "2M.txt"), IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetDirectoryName(table), Format(Now, "yyyy_MM_dd") & "_" & IO.Path.GetFileName(table))))
    End Sub

    ' Send to the card: the simulated Dome board takes the encoder range it is sent.
    <Fact>
    Public Sub SendSettingsReachTheSimulatedCard()
        Using f As New Config
            f.LoadSettings()
            Ctl(f, "Def_Arduino_Communication_Mode").Text = "DomeSimulator"
            Ctl(f, "Def_DomeAzCounter_Max").Text = "10000"
            f.SaveSettings()
            Answering(Sub() f.Send_Settings_To_Card(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13))
        End Using
        Dim sim As Object = GetType(ArduinoLibrary.Arduino).GetField("DomeBoardSimulator", Any).GetValue(Nothing)
        Dim master As Object = sim.GetType().GetField("Master", Any).GetValue(sim)
        Assert.Equal(32000 + 19800, CInt(master.GetType().GetField("Enc_Max", Any).GetValue(master)))
    End Sub

    <Fact>
    Public Sub RegisterAndUnregisterTheServedDriversInTheProfile()
        Using f As New Config, p As New ASCOM.Utilities.Profile With {.DeviceType = "Switch"}
            Dim click = Sub(name As String) Answering(Sub() GetType(Config).GetMethod(name & "_Click", Any).Invoke(f, {Nothing, EventArgs.Empty}))
            click("Button_UnReg_ASCOM")
            Assert.False(p.IsRegistered("ASCOM.SolraVex.DomeLS.Switch"))
            click("Button_Reg_ASCOM")
            Assert.True(p.IsRegistered("ASCOM.SolraVex.DomeLS.Switch"))
        End Using
    End Sub

    <Fact>
    Public Sub ThermostatPresetsSetTheCardsHeatersAndDisableClearsThem()
        Dim th As Class_Thermometers = CType(Modul("th"), Class_Thermometers)
        Dim box As Class_Thermometers.Class_Thrmometer = th.thermometers(Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater)
        Using f As New Config
            f.Thermostates_Enable(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, 15)
            Assert.Equal(Class_Thermometers.Thermostate_Mode.Heater, box.Thermostate_Mode)
            Assert.Equal(15.0, box.Triger_Themperature)
            f.Thermostates_Disable()
            Assert.Equal(Class_Thermometers.Thermostate_Mode.none, box.Thermostate_Mode)
        End Using
    End Sub

    ' The mirror heater's preset keeps the hysteresis it gives the card (0.5), not the default band.
    <Fact>
    Public Sub MirrorHeaterPresetKeepsItsHysteresis()
        Using f As New Config
            f.LoadSettings()
            Answering(Sub() GetType(Config).GetMethod("Button_Mirror_1_Heat_Enable_Click", Any).Invoke(f, {Nothing, EventArgs.Empty}))
        End Using
        Dim th As Class_Thermometers = CType(Modul("th"), Class_Thermometers)
        Assert.Equal(0.5, th(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1).Histeresis)
    End Sub

    ' Quick help: pointing at a control shows its tooltip in the help window.
    <Fact>
    Public Sub QuickHelpShowsTheControlsTip()
        Using f As New Config
            f.Display_Tips_On(Ctl(f, "Def_TelescopeWakeUpPause"), EventArgs.Empty)
            Dim help As Quick_Help = Application.OpenForms.OfType(Of Quick_Help)().Single()
            Assert.Equal("Telescope Wake Up time", help.Controls.Find("TextBox_Help", True)(0).Text)
            help.Close()
        End Using
    End Sub

    ' The calibrations run in the window's command worker: on default settings (Dome card on the
    ' DomeSimulator) with a dome of few counts a turn (the simulator moves 4 a second), the job
    ' runs until done, answering OK to its questions. The window stays open for later tests.
    Private Sub Calibrating(job As Action(Of Config), done As Func(Of Boolean))
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(
            Sub()
                Try
                    Prog.GetType("ASCOM.SolraVex.Dome_TopLevel_Command").GetMethod("RestoreMyDefaultsSettings").Invoke(Nothing, Nothing)
                    Dim window As Form = New Dome().Form
                    Settings.GetType().GetProperty("Item").SetValue(Settings, 40, {"Def_DomeAzCounterFor360"})
                    Answering(Sub()
                                  Using f As New Config
                                      job(f)
                                  End Using
                                  Dim until As Date = Now.AddSeconds(120)
                                  Do
                                      Application.DoEvents()
                                      Threading.Thread.Sleep(50)
                                  Loop Until done() Or Now > until
                              End Sub)
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        Assert.Null(failure)
    End Sub

    ' The card measures one turn from home to home; the program stores the counts it reports.
    <Fact>
    Public Sub EncoderCalibrationFinishesAndStoresTheCountsFor360()
        Calibrating(Sub(f)
                        f.Send_Settings_To_Card(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13)
                        Settings.GetType().GetProperty("Item").SetValue(Settings, 30, {"Def_DomeAzCounterFor360"})
                        GetType(Config).GetMethod("ButtonCalibrate_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                    End Sub, Function() CInt(Setting("Def_DomeAzCounterFor360")) <> 30 And CInt(Modul("Mode")) = 0)
        Assert.Equal(40, CInt(Setting("Def_DomeAzCounterFor360")))
    End Sub

    ' Set park puts the dome's azimuth in place of an old park (123): in the profile, which the next
    ' start loads, and in the box, which the next Save writes.
    <Fact>
    Public Sub SetParkIsKeptByTheNextStartAndSave()
        Dim az, started As Double
        Calibrating(Sub(f)
                        f.LoadSettings()
                        Ctl(f, "Def_DomeParkPosition").Text = "123"
                        f.SaveSettings()
                        az = CDbl(Modul("DomeAz"))
                        GetType(Config).GetMethod("ButtonSetParkPosition_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                        Dim start As New Dome()
                        started = CDbl(Setting("Def_DomeParkPosition"))
                        f.SaveSettings()
                    End Sub, Function() True)
        Dim restart As New Dome()
        Assert.Equal(az, started, 6)
        Assert.Equal(az, CDbl(Setting("Def_DomeParkPosition")), 6)
    End Sub

    <Fact>
    Public Sub InertiaCalibrationFinishesAndWritesTheTable()
        Dim table As String = "", start As Date = Now
        Calibrating(Sub(f)
                        Settings.GetType().GetProperty("Item").SetValue(Settings, 3, {"Def_Dome_Inertia_Calibration_Steps"})
                        table = CStr(Modul("card").GetType().GetField("Dome_Inertia_Table_FileName").GetValue(Modul("card"))).Replace("\", "/")
                        GetType(Config).GetMethod("Button_Calibrate_Engine_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
                    End Sub, Function() IO.File.Exists(table) AndAlso IO.File.GetLastWriteTime(table) > start AndAlso CInt(Setting("Def_DomeAzCounter_Max")) = 15000 AndAlso CInt(Modul("Mode")) = 0)
        Assert.Equal({"0  ; 0         ; ", "1  ; 1         ; ", "2  ; 2         ; "}, IO.File.ReadAllLines(table))
        Assert.Equal(15000, CInt(Setting("Def_DomeAzCounter_Max")))
    End Sub

End Class
