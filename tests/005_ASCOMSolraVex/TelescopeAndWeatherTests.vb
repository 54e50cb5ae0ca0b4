Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports ASCOM.SolraVex

' Telescope, dome slaving, weather, safety, sky statistics, scheduler and FTP export, run through 005's own
' module and classes with the card on the in-process DomeSimulator and the stand-ins of stubs/.
<Collection("005")>
Public Class TelescopeAndWeatherTests
    ''' <summary>
    ''' The program's assembly, taken from a type it defines; every reflective lookup below starts
    ''' from it.
    ''' </summary>
    Shared ReadOnly Asm As Assembly = GetType(Class_Telescope).Assembly
    ''' <summary>
    ''' The program's module type: G reads its fields and C calls its methods by name, which reaches
    ''' members the test cannot name directly.
    ''' </summary>
    Shared ReadOnly Md As Type = Asm.GetType("ASCOM.SolraVex.Dome_TopLevel_Command")
    ''' <summary>
    ''' Public or non-public, but only static, so G and C see the module's shared members and
    ''' nothing per instance.
    ''' </summary>
    Const Fl = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static
    ''' <summary>
    ''' Named after the process id, so every test of this class in one run writes into the same
    ''' folder and F overwrites files of the same name.
    ''' </summary>
    Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "telescopeweather-" & Process.GetCurrentProcess().Id)

    ''' <summary>
    ''' The Default property is looked up on each call; a setting name misspelled in a test fails
    ''' only when it runs, not when it compiles.
    ''' </summary>
    Shared Function S() As ApplicationSettingsBase
        Return Asm.GetType("ASCOM.SolraVex.My.MySettings").GetProperty("Default").GetValue(Nothing)
    End Function
    ' Mono's settings setter takes no lock and re-reads the file after a Reload, while the window's threads read:
    ' reload and read back under the settings' own lock, so the tests' later writes find the values loaded.
    Shared Sub Reload()
        SyncLock S()
            ' The read value is thrown away; only the reading, inside the lock, matters here.
            S().Reload() : S()("Def_Telescope_Type").ToString()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Returns the value of a static module field by name; a name with no field makes GetField
    ''' return Nothing, and the call then throws.
    ''' </summary>
    Shared Function G(n As String) As Object
        Return Md.GetField(n, Fl).GetValue(Nothing)
    End Function
    ''' <summary>
    ''' An Object array passed as the only argument becomes the argument array itself, so values
    ''' Invoke writes back for ByRef parameters show up in the caller's array.
    ''' </summary>
    Shared Function C(n As String, ParamArray a() As Object) As Object
        Return Md.GetMethod(n, Fl).Invoke(Nothing, a)
    End Function

    Shared Sub New()
        ' Starts the class from the saved settings, whatever earlier tests in the process left in
        ' memory.
        Directory.CreateDirectory(Dir) : Reload()
        ' Any error from the release, for example a count already at its maximum or no such field,
        ' is swallowed so the constructor goes on.
        Try : G("_semaphore").Release(1) : Catch : End Try
        ' Both are late-bound, so the card's members are resolved at run time.
        Dim cd = G("card"), t = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
        ' Selected and opened only when absent, so a card opened by other tests in the process is
        ' kept as it is.
        If Not cd.CardExists Then cd.Card_Select(t) : cd.CardOpen(t)
    End Sub

    ''' <summary>
    ''' Writes the text to a file in Dir and returns its full path; calling it again with the same
    ''' name replaces the content between two reads.
    ''' </summary>
    Shared Function F(name As String, text As String) As String
        Dim p = Path.Combine(Dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' The type and both park settings are written before the telescope is made, then it is put
    ''' into the module's Global_Telescope so module code that reads the scope sees this one.
    ''' </summary>
    Shared Function Scope() As Class_Telescope
        S()("Def_Telescope_Type") = "ASCOM HUB"
        S()("Def_TelescopeParkMethod") = "Telescope Driver AtPark Solution"
        S()("Def_TelescopeParkSensorType") = "Telescope Driver AtPark Solution"
        Dim t As New Class_Telescope("ASCOM HUB")
        Md.GetField("Global_Telescope", Fl).SetValue(Nothing, t)
        t.Connect = True
        t.Park = False
        ' The True call is synchronous (the async test passes False), so every test begins at alt
        ' 45, az 10.
        t.Slew_To_AltAz(45, 10, True)
        ' The poll fills Alt, Az and the other status properties read afterwards.
        t.Get_Telescope_Status()
        Return t
    End Function

    <Fact>
    Public Sub TelescopeMovesParksAndTakesTheSiteOfTheSettings()
        Dim t = Scope()
        Assert.True(t.Connect)
        Assert.Equal(45, t.Alt, 0)
        Assert.Equal(10, t.Az, 0)
        ' Latitude 12° 26' 56" N gives 12 + 26/60 + 56/3600 = 12.4489, which the assert compares
        ' to two decimals.
        S()("Def_Site_Latitude_Degrees") = 12.0 : S()("Def_Site_Longitude_Degrees") = 34.0 : S()("Def_Site_Elevation") = 150.0
        S()("Def_Site_Latitude_Direction") = "N" : S()("Def_Site_Latitude_Minutes") = 26.0 : S()("Def_Site_Latitude_Seconds") = 56.0
        ' The property is written so its setter runs for the hub type; the test then reconnects
        ' and reads the values back.
        t.Site_Lat_Long_Elevation("ASCOM HUB") = 0
        t.Connect = False
        Assert.False(t.Connect)
        t.Connect = True
        ' The getter is called for its effect on Site_Latitude and Site_Elevation; its return
        ' value is not used.
        Dim unused = t.Site_Lat_Long_Elevation("ASCOM HUB")
        Assert.Equal(12.449, t.Site_Latitude, 2)
        Assert.Equal(150, t.Site_Elevation, 0)
        t.Park = True
        ' Polls up to 60 times with 500 ms pauses, about 30 seconds, leaving as soon as AtPark
        ' reads true.
        For i = 1 To 60
            t.Get_Telescope_Status()
            If t.AtPark Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Assert.True(t.AtPark)
        ' Reload drops the settings this test changed in memory, so later tests start from the
        ' saved values.
        Reload()
    End Sub

    ' A computed side of pier comes from the sky part of the same poll: az 350 is part B, west.
    <Fact>
    Public Sub ComputedSideOfPierFollowsTheScopeIntoANewSkyPart()
        Dim t = Scope()
        ' Set before the slew so the poll that follows computes the side instead of reading it.
        S()("Def_SideOfPier_Calculate") = True
        t.Slew_To_AltAz(45, 350, True)
        t.Get_Telescope_Status()
        Assert.Equal(ASCOM.DeviceInterface.PierSide.pierWest, t.SideOfPier)
        Reload()
    End Sub

    ' An async alt-az slew runs with tracking off and still reads as slewing.
    <Fact>
    Public Sub AnAltAzSlewWithTrackingOffReadsAsSlewing()
        Dim t = Scope()
        ' False starts the slew without waiting, so the poll right after it catches the mount
        ' still moving.
        t.Slew_To_AltAz(80, 10, False)
        t.Get_Telescope_Status()
        Assert.True(t.Slewing)
    End Sub

    ' A chosen driver that cannot be made leaves the scope unconnected, not connected to another driver.
    <Fact>
    Public Sub AChosenDriverThatCannotBeMadeIsNotSwappedForAnother()
        S()("Def_Ascom_Choser_Telescope_Type") = "Missing.Telescope"
        ' A forms timer whose Tick fires only while messages are pumped, as a shown message box
        ' does; it closes such boxes so Connect can return.
        Dim tm As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler tm.Tick, Sub() Application.OpenForms.OfType(Of My_Message_Form)().ToList().ForEach(Sub(m) m.Close())
        Dim t As New Class_Telescope("ASCOM CHOSER")
        t.Connect = True
        ' Disposed as soon as Connect returns, so it does not close windows of later tests.
        tm.Dispose()
        Assert.False(t.Connect)
        Reload()
    End Sub

    ' Config's Get: the POTH telescope's site fills the settings window's site boxes.
    <Fact>
    Public Sub GetSiteFromTheTelescopeFillsTheSiteBoxes()
        ' Latitude -33.5 should show as S 33° 30' and longitude 20.25 as E 20° 15', since 0.5 × 60
        ' = 30 and 0.25 × 60 = 15.
        Dim drv As New ASCOM.DriverAccess.Telescope("POTH.Telescope") With {.SiteLatitude = -33.5, .SiteLongitude = 20.25}
        S()("Def_Telescope_Type") = "ASCOM POTH"
        ' Cleared so the button makes its own telescope from the type setting rather than reusing
        ' the one Scope stored.
        Md.GetField("Global_Telescope", Fl).SetValue(Nothing, Nothing)
        Dim t As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of My_Message_Form)().ToList().ForEach(Sub(m) m.Close())
        Using f As New Config
            GetType(Config).GetMethod("Button_Get_Site_Info_From_Scope_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
            Dim boxes = {"Latitude_Direction", "Latitude_Degrees", "Latitude_Minutes", "Longitude_Direction", "Longitude_Degrees", "Longitude_Minutes"}
            ' The projection is compared element by element with the six expected texts.
            Assert.Equal({"S", "33", "30", "E", "20", "15"}, boxes.Select(Function(b) f.Controls.Find("Def_Site_" & b, True)(0).Text))
        End Using
        t.Dispose()
        Reload()
    End Sub

    ' TheSky6 and TheSkyX on the TheSky stand-in: a synchronous slew after an asynchronous one waits for the mount.
    <Fact>
    Public Sub TheSkyScopesWaitForASynchronousSlewAfterAnAsynchronousOne()
        ' Declared as Object so both classes are called late-bound through the same member names.
        For Each x As Object In {New Telescope_TheSky6, New Telescope_TheSkyX}
            x.Get_Telescope_Status()
            ' d points toward the equator: for dec 30 the async target is 10 and the sync one 20,
            ' which keeps both targets in range.
            Dim ra As Double = x.Position_RightAscension, dec As Double = x.Position_Declination, d = If(dec > 0, -10, 10)
            x.Slew_To_RaDec(ra, dec + 2 * d, False)
            x.Slew_To_RaDec(ra, dec + d, True)
            ' Once a synchronous slew returns, the mount must no longer read as slewing.
            Assert.False(x.Slewing)
        Next
    End Sub

    <Fact>
    Public Sub ParkedTheSkyScopesIgnoreAnAsynchronousSlew()
        For Each x As Object In {New Telescope_TheSky6, New Telescope_TheSkyX}
            x.Park = True
            x.Get_Telescope_Status()
            x.Slew_To_RaDec(x.Position_RightAscension, 80, False)
            Assert.False(x.Slewing)
            ' Unparked again so the next instance does not start from a parked mount.
            x.Park = False
        Next
    End Sub

    <Fact>
    Public Sub FileTelescopeSlewsWhileItsPositionChanges()
        ' Filled only when empty, so a weather object set by an earlier test is kept.
        If G("m_Weather") Is Nothing Then Md.GetField("m_Weather", Fl).SetValue(Nothing, New Weather)
        ' Ra is left without a value so the two writes differ only in it: 1 at construction, 3
        ' afterwards.
        Dim st = String.Join(vbCrLf, {"[Telescope]", "Alt=10", "Az=20", "SideOfPier=0", "Slewing=False", "AtPark=False", "Dec=2", "Ra="})
        Dim t As New Telescope_FileSystem(F("scope.txt", st & "1"))
        F("scope.txt", st & "3")
        t.Get_Telescope_Status()
        Assert.True(t.Slewing)
    End Sub

    <Fact>
    Public Sub DomeFollowsTheTelescopeByGeometryAndByMapPoints()
        ' Grid of telescope az 0 to 360 in steps of 30 (13 values) by alt 0 to 90 in steps of 15
        ' (7 values), 91 points; each dome az runs 10° ahead, wrapped with Mod 360, and every
        ' number is formatted as 00000.00000.
        Dim lines As New List(Of String), n = 0
        For az = 0 To 360 Step 30
            For alt = 0 To 90 Step 15
                lines.Add(String.Join("; ", {n, az, alt, (az + 10) Mod 360, alt, 2, 0}.Select(Function(v) Format(v, "00000.00000"))))
                n += 1
            Next
        Next
        S()("Def_MapPoint_FileName") = F("map.txt", String.Join(vbCrLf, lines) & vbCrLf)
        C("Map_Point_LoadPoints")
        ' Its return value is dropped; Scope already put the telescope, at alt 45, az 10, into the
        ' module.
        Scope()
        S()("Def_MapPoint_UseMapPoint") = False
        ' Without map points the dome follows the scope's 10°; with them the map's +10° shift
        ' gives 20°, both compared to whole degrees.
        Assert.Equal(10, C("Calculate_GoTo_Dome_From_Telescope_Position"), 0)
        S()("Def_MapPoint_UseMapPoint") = True
        Assert.Equal(20, C("Calculate_GoTo_Dome_From_Telescope_Position"), 0)
        ' The module's indicator text shows that the map points were used.
        Assert.Equal("Map.", G("MapPointsIndicator"))
        S()("Def_MapPoint_UseMapPoint") = False
    End Sub

    ''' <summary>
    ''' A new Weather is made for each read, so reads that must build on each other reuse the
    ''' returned object instead.
    ''' </summary>
    Shared Function Read(type As String, file As String) As Weather
        S()("Def_Use_Separators_For_Weather") = False
        S()("Def_Weather_StationType") = type : S()("Def_Weather_CurrentData_FileName") = file
        Dim w As New Weather
        w.Read_WeatherStationStatus()
        Return w
    End Function

    <Fact>
    Public Sub WeatherStationsAreReadFromFilesAndHttp()
        Dim dv = "2024 01 15 22 10 00 6.2 9.3 270 40 80 68.0 41.0 35.6 0 0 1013.2 0 0 0 0 0.0" & vbCrLf
        Dim w = Read("Davis Vantage Pro", F("davis.txt", dv & dv & dv))
        Assert.Equal(5, w.HW_OutdorTemperature, 1)
        Assert.Equal(9.98, w.HW_WindSpeed_Average, 1)
        ' Doubled quotes in the literal give single quotes in the file: a header line and one data
        ' row.
        Dim aag = """Date"",""Time"",""Ambient Temperature"",""RH Value"",""Wind Value"",""Switch Status"",""Cloud Condition"",""Brightness Condition"",""Rain Condition""" & vbCrLf &
                  """2024-01-15"",""22:10:00"",""7.5"",""70%"",""12"",""Open"",""Cloudy"",""Dark"",""Dry""" & vbCrLf
        w = Read("AAG CloudWatcher", F("aag.csv", aag))
        Assert.Equal(70, w.HW_OutDorHumidity, 1)
        Assert.Equal(Weather.TCloudSensorStatus.stCloudy, w.CloudSensorStatus)
        Dim cu = "15/01/24 22:10:00 5.0 80 1.8 10.0 14.0 270 0.4 0 1013.2 W 3 km/h C hPa mm 0 0 0 0 0 20.0 40"
        ' The listener answers exactly three requests with the same body and closes each response;
        ' a fourth request would find nobody listening.
        Dim l As New Net.HttpListener
        l.Prefixes.Add("http://127.0.0.1:18765/") : l.Start()
        Dim srv = Threading.Tasks.Task.Run(Sub()
                                               For i = 1 To 3
                                                   Dim ctx = l.GetContext(), b = Text.Encoding.ASCII.GetBytes(cu)
                                                   ctx.Response.ContentLength64 = b.Length : ctx.Response.OutputStream.Write(b, 0, b.Length) : ctx.Response.Close()
                                               Next
                                           End Sub)
        ' Read three times in a row: each read frees its connection, so none waits for one.
        Dim reads = Threading.Tasks.Task.Run(Sub()
                                                 ' w is written from the task; after the wait the
                                                 ' test checks the last of the three results.
                                                 For i = 1 To 3 : w = Read("MeteoBridge (RealTime.txt)", "http://127.0.0.1:18765/realtime.txt") : Next
                                             End Sub)
        ' A read that kept its connection would block here, so the test fails after 20 seconds
        ' instead of hanging.
        Assert.True(reads.Wait(20000))
        l.Stop()
        Assert.Equal(1013.2, w.HW_PressureAbsolute, 1)
        Assert.Equal(14, w.HW_WindSpeed_Gust, 1)
        Assert.Equal(Weather.TRainSensorStatus.stRaining, w.RainSensorStatus)
        ' The hub type is read with an empty file name; the assert needs a pressure that is
        ' neither NaN nor zero.
        w = Read("ASCOM Observing Condition Hub", "")
        Assert.False(Double.IsNaN(w.HW_PressureAbsolute) OrElse w.HW_PressureAbsolute = 0)
        ' SQM type and file are set after Read, and Read_SqmStatus runs on the same object.
        S()("Def_Weather_SQM_Type") = "SQM Reader 2" : S()("Def_Weather_SQM_Status_FileName") = F("sqm.txt", "2024-01-15 22:10:00 20.10" & vbCrLf)
        w.Read_SqmStatus()
        Assert.Equal(20.1, w.HW_SQM_Val, 2)
        Reload()
    End Sub

    <Fact>
    Public Sub WindDirectionAveragedAcrossNorthStaysNearNorth()
        Dim dv = "2024 01 15 22 10 00 6.2 9.3 {0} 40 80 68.0 41.0 35.6 0 0 1013.2 0 0 0 0 0.0"
        ' Two reads on one object: 350° and 30° average to 10° across north (350 counts as -10),
        ' whereas a plain mean would give 190°.
        Dim w = Read("Davis Vantage Pro", F("davis.txt", String.Format(dv, 350)))
        F("davis.txt", String.Format(dv, 30)) : w.Read_WeatherStationStatus()
        Assert.Equal(10, w.HW_Wind_Direction, 0)
        Reload()
    End Sub

    <Fact>
    Public Sub BadWeatherCountsDownThenRefusesOpeningAndIsUnsafe()
        ' The line is stamped with the current time; only the tail appended at each write changes.
        Dim line = Now.ToString("yyyy-MM-dd HH:mm:ss") & " C K -30.1 5.0 10.2 10.0 80 1.8 0 0 0 0 00000 "
        S()("Def_Weather_StationType") = "None" : S()("Def_Use_Separators_For_CloudSensor") = False
        S()("Def_Weather_CloudSensor_Type") = "Boltwood Cloud Sensor (Single Line - New Format)"
        S()("Def_Weather_Current_Sky_Condition_Log_Filename") = F("bolt.txt", line & "1 1 1 1 0 00000 1")
        ' A maximum of 2 matches the two increments that take the condition from going-bad to bad.
        S()("Def_CloseShutter_Automatically_Bad_Weather_CMax") = 2
        Dim w As New Weather, cd = G("card")
        Md.GetField("m_Weather", Fl).SetValue(Nothing, w)
        cd.WeatherProtect = CheckState.Checked
        w.Read_CloudSensorStatus()
        Assert.Equal(Weather.TWeatherCondition.stGood, w.GetWeatherCondition)
        Assert.True(w.AllowOpenShutter)
        F("bolt.txt", line & "3 1 3 1 1 00000 1")
        w.Read_CloudSensorStatus()
        Assert.Equal(Weather.TWeatherCondition.stGoToBad, w.GetWeatherCondition)
        w.Increment_GoToBadWeatherCounter() : w.Increment_GoToBadWeatherCounter()
        Assert.Equal(Weather.TWeatherCondition.stBad, w.GetWeatherCondition)
        Assert.False(w.AllowOpenShutter)
        ' isSafe reads the weather put into m_Weather above.
        Assert.False(C("ASCOM_isSafe"))
        ' With protection off, opening is allowed again even though the condition is still bad.
        cd.WeatherProtect = CheckState.Unchecked
        Assert.True(w.AllowOpenShutter)
        Reload()
    End Sub

    <Fact>
    Public Sub CloudStatisticLogsASlotCountsItAndArchivesTheSky()
        S()("Def_Weather_CloudSensor_Type") = "SkyAlert"
        ' The archive's camera address is the test folder itself.
        S()("Def_Weather_AllSky_Archive") = True : S()("Def_Weather_AllSky_Camera_Ip_Address") = Dir
        Dim st As New Cloud_Sensor_Statistic
        st.FileName = Path.Combine(Dir, "Cloud_Statistic.log")
        ' Minutes run from 0 to 59, so -1 matches none of them before the first log call.
        st.Last_Stat_Minute = -1
        st.Add_To_Log_With_Period()
        st.Make_Statistic()
        Assert.Equal(1, st.stat_Day.Records_counter)
        Assert.StartsWith(Now.ToString("yyyy-MM-dd") & ";", File.ReadAllText(st.FileName))
        ' The archive is looked up under AllSky beside the folder above the assembly's folder, in
        ' a subfolder for the current day.
        Dim sky = Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(Asm.Location)), "AllSky", st.Current_Day)
        Assert.NotEmpty(Directory.GetFiles(sky, "*.jpg"))
        Reload()
    End Sub

    <Fact>
    Public Sub DailySchedulerWorksOutTheSunAndStartsOnce()
        S()("Def_Daily_Object_Selector") = "SUN"
        S()("Def_Daily_Start_On_Object_Rise") = True : S()("Def_Daily_Start_On_Object_Rise_Offset") = "-12:00"
        S()("Def_Daily_Start_Script_Was_Rised") = False : S()("Def_Daily_Activate_Daily_Scripts") = True
        ' Only today's weekday flag is set, so the processor finds today enabled.
        S()("Def_Daily_Day_" & Now.DayOfWeek.ToString()) = True
        ' The processor saves the settings; Mono saves an unchanged string setting as empty, so each is set first.
        For Each sp As SettingsProperty In S().Properties : S()(sp.Name) = S()(sp.Name) : Next
        C("Daily_Operation_Processor", "DailyScript")
        Dim p = G("Planet")
        Assert.Equal("Sun", p.Name)
        Assert.InRange(CDbl(p.Set_Time - p.Rise_Time), 4.0, 20.0)
        Assert.True(S()("Def_Daily_Start_Script_Was_Rised"))
        ' The processor saved the settings itself, so the flags are turned off and saved rather
        ' than undone by a Reload.
        S()("Def_Daily_Activate_Daily_Scripts") = False : S()("Def_Daily_Start_On_Object_Rise") = False : S().Save()
    End Sub

    <Fact>
    Public Sub DailyMoonWithoutARiseTodayKeepsTheRiseAndTakesTheSet()
        ' The site's longitude is moved east until today's moon sets but does not rise (a few degrees of longitude each day).
        Dim ev As ArrayList = Nothing, lat = Class_Telescope.Get_Site_Latitude_From_Settings()
        S()("Def_Site_Longitude_Direction") = "E" : S()("Def_Site_Longitude_Minutes") = 0.0 : S()("Def_Site_Longitude_Seconds") = 0.0
        ' EventTimes' list holds the always-up flag, the rise count, the set count, then the
        ' times; the loop stops at the first longitude with no rise and at least one set, leaving
        ' ev for the asserts.
        For lon = 0 To 359
            S()("Def_Site_Longitude_Degrees") = CDbl(lon)
            ev = New ASCOM.Astrometry.AstroUtils.AstroUtils().EventTimes(ASCOM.Astrometry.EventType.MoonRiseMoonSet, Now.Day, Now.Month, Now.Year, lat, lon, TimeZoneInfo.Local.GetUtcOffset(Now).TotalHours)
            If ev(1) = 0 And ev(2) > 0 Then Exit For
        Next
        ' The planet and the time go in an Object array so values written back by the call are
        ' visible through a.
        Dim a() As Object = {C("Get_Planet", "MOON"), Now}
        C("Calculate_Current_Sun_Moon_Position", a)
        Assert.Equal(0.0, CDbl(a(0).Rise_Time))
        ' With no rise, element 3 of the list is the first set time.
        Assert.Equal(CDbl(ev(3)), CDbl(a(0).Set_Time))
        Reload()
    End Sub

    ' Serves the folder root on a local FTP server (its debug log on standard error) and points the settings at it.
    Private Shared Function FtpServer(root As String) As Process
        Directory.CreateDirectory(root)
        Dim ftpd = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -D -i 127.0.0.1 -p 21 -w -d {root} -u observer -P pw") With {.UseShellExecute = False, .RedirectStandardError = True})
        ' Gives the server time to start listening before the settings point at it.
        Threading.Thread.Sleep(1500)
        S()("Def_Ftp_Server_Address") = "ftp://127.0.0.1/" : S()("Def_Ftp_Server_UserName") = "observer" : S()("Def_Ftp_Server_Password") = "pw"
        Return ftpd
    End Function

    <Fact>
    Public Sub StatusAndHtmlPageAreExportedToAnFtpServer()
        Dim root = Path.Combine(Dir, "ftp")
        Dim ftpd = FtpServer(root)
        Try
            ' The template holds one @@Date placeholder, enough for the page to be written and
            ' uploaded.
            S()("Def_Ftp_Server_HTML_Template_FileName") = F("Page.html", "<p>@@Date</p>")
            S()("Def_Ftp_Server_Current_Dome_Status_FileName") = Path.Combine(Dir, "Status.txt")
            C("FTP_Server_Upload_Dome_Status_File")
            C("FTP_Server_Write_HTML_Status_Template")
            Assert.Contains("DomeAction:", File.ReadAllText(Path.Combine(root, "Status.txt")))
            ' Both files must appear in the server's root folder.
            Assert.True(File.Exists(Path.Combine(root, "_CurrentStatus_Page.html")))
        Finally
            ' Killed in Finally so a failed assert does not leave the server holding the port.
            ftpd.Kill()
            Reload()
        End Try
    End Sub

    ' Polls for the command file while none is on the server, the usual case between commands, each end their session.
    <Fact>
    Public Sub CommandPollsWithoutACommandFileEndTheirFtpSessions()
        Dim ftpd = FtpServer(Path.Combine(Dir, "ftpcmd"))
        Try
            S()("Def_Ftp_Server_Command_FileName") = Path.Combine(Dir, "Command.txt")
            For i = 1 To 3 : C("Ftp_Server_Commands_Porcessor") : Next
            ' Gives the server time to log the last session before it is killed.
            Threading.Thread.Sleep(1000)
        Finally
            ftpd.Kill()
            Reload()
        End Try
        ' Read after the kill, so the whole log is available.
        Dim log = ftpd.StandardError.ReadToEnd()
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(log, "logged in").Count)
        ' Three polls must give three logins and three QUITs, one session each.
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(log, "<- QUIT").Count)
    End Sub
End Class
