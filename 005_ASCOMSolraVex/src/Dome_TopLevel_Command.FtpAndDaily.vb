' Moves files and images between the local disk and a place named by a URI, and runs the daily
' scheduled scripts. Uploads use an FTP connection for ftp, http and https URIs or plain file
' operations for file URIs, always writing to a "_Temp_" name from FTP_Get_Temp_Uri and renaming
' it onto the target last. Command text is read from a remote file that is then deleted.
' Daily_Operation_Processor, called repeatedly, compares the clock with start and finish times
' from fixed settings or from the Sun or Moon rise and set computed by
' Calculate_Current_Sun_Moon_Position. Flags kept in settings stop a script from running again
' until they are cleared.
Option Strict Off
Option Explicit On

Imports ASCOM.DriverAccess
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Imports System.Runtime.InteropServices
Imports ASCOM.SolraVex.Dome_TopLevel_Command.Config
Imports EnterpriseDT.Net.Ftp
Imports System.Drawing.Imaging

Partial Module Dome_TopLevel_Command

    Public Function FTP_Get_Temp_Uri(Uri As Uri) As Uri
        Dim Url_New As Uri = Nothing
        If Uri.Scheme = Uri.UriSchemeFtp Or Uri.Scheme = Uri.UriSchemeHttp Or Uri.Scheme = Uri.UriSchemeHttps Or Uri.Scheme = Uri.UriSchemeFile Then
            Try
                Dim str As String = Uri.ToString
                str = str.Replace("\", "/")
                ' Backslashes were turned into slashes first so file URIs with Windows separators
                ' still split at the file name; with no slash at all the index is -1 + 1 = 0 and
                ' the prefix goes at the start.
                Dim index As Integer = str.LastIndexOf("/") + 1
                str = str.Insert(index, "_Temp_")
                Url_New = New Uri(str)
                Return Url_New
            Catch e As Exception
                Return Nothing
            End Try
        End If
        Return Url_New
    End Function

    ''' <summary>
    ''' Saves the image as JPEG, replacing any file of that name; a null image or empty name does
    ''' nothing, and any failure is swallowed so the caller gets no signal.
    ''' </summary>
    Public Sub FTP_Write_Img_To_Local_File(Filename As String, image As Drawing.Image)
        If image Is Nothing Or Filename = "" Then Exit Sub
        Try
            If My.Computer.FileSystem.FileExists(Filename) Then My.Computer.FileSystem.DeleteFile(Filename)
            ' Image.Save hands the name to the imaging library as it is, so the separators are made native.
            image.Save(Filename.Replace("\"c, IO.Path.DirectorySeparatorChar), ImageFormat.Jpeg)
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the local file is missing or the scheme is not handled. An error inside
    ''' the existence check is ignored and the upload goes on. For the handled schemes each step
    ''' swallows its own error, so True means the connection (or file branch) got through to the
    ''' end, not that each step succeeded.
    ''' </summary>
    Public Function Ftp_Write_File_OnServer(serverUri As Uri, username As String, password As String, FileName As String, FTPTransferType As FTPTransferType) As Boolean
        Try
            If Not (My.Computer.FileSystem.FileExists(FileName)) Then Return False
        Catch e As Exception
        End Try

        If serverUri.Scheme = Uri.UriSchemeFtp Or serverUri.Scheme = Uri.UriSchemeHttp Or serverUri.Scheme = Uri.UriSchemeHttps Then
            Try
                Dim serverUri_Temp As Uri
                serverUri_Temp = FTP_Get_Temp_Uri(serverUri)
                Dim conn As FTPConnection = New FTPConnection()
                ' Only the host name is taken from the URI here; every remote path below is the
                ' URI's LocalPath, so http and https URIs are also served by FTP.
                conn.ServerAddress = serverUri.DnsSafeHost
                conn.UserName = username
                conn.Password = password
                conn.TransferType = FTPTransferType
                conn.Connect()
                Try
                    ' A temp file left over from an earlier run is removed first so the upload
                    ' starts from nothing.
                    conn.DeleteFile(serverUri_Temp.LocalPath)
                Catch e As Exception
                End Try
                Try
                    conn.UploadFile(FileName, serverUri_Temp.LocalPath)
                Catch e As Exception
                End Try
                Try
                    ' The target is removed so the rename in the next step has no existing file in
                    ' its way; until that rename the target name is absent on the server.
                    conn.DeleteFile(serverUri.LocalPath)
                Catch e As Exception
                End Try
                Try
                    conn.RenameFile(serverUri_Temp.LocalPath, serverUri.LocalPath)
                Catch e As Exception
                End Try
                conn.Close()
                Return True
            Catch e As Exception
                Return False
            End Try

        ElseIf serverUri.Scheme = Uri.UriSchemeFile Then
            Try
                Dim serverUri_Temp As Uri
                ' Same delete, write, delete, rename order as the FTP branch, done on the file
                ' system.
                serverUri_Temp = FTP_Get_Temp_Uri(serverUri)
                Try
                    My.Computer.FileSystem.DeleteFile(serverUri_Temp.LocalPath)
                Catch e As Exception

                End Try
                Try
                    My.Computer.FileSystem.CopyFile(FileName, serverUri_Temp.LocalPath)
                Catch e As Exception

                End Try
                Try
                    My.Computer.FileSystem.DeleteFile(serverUri.LocalPath)
                Catch e As Exception

                End Try
                Try
                    ' RenameFile takes only the new name, not a path, so just the file name of the
                    ' target is passed.
                    My.Computer.FileSystem.RenameFile(serverUri_Temp.LocalPath, My.Computer.FileSystem.GetName(serverUri.LocalPath))
                Catch e As Exception

                End Try
                Return True
            Catch e As Exception
                Return False
            End Try

        End If
    End Function

    ''' <summary>
    ''' ASCII mode lets the FTP transfer convert line endings for text files.
    ''' </summary>
    Public Function Ftp_Write_Txt_File_OnServer(serverUri As Uri, username As String, password As String, FileName As String) As Boolean
        Return Ftp_Write_File_OnServer(serverUri, username, password, FileName, FTPTransferType.ASCII)
    End Function


    ''' <summary>
    ''' Binary mode sends the bytes unchanged, which images need.
    ''' </summary>
    Public Function Ftp_Write_JPG_File_OnServer(serverUri As Uri, username As String, password As String, FileName As String) As Boolean
        Return Ftp_Write_File_OnServer(serverUri, username, password, FileName, FTPTransferType.BINARY)
    End Function
    ''' <summary>
    ''' Fetches the text of a remote command file and deletes it, so each command is read once.
    ''' Returns "" on any failure, for unknown schemes, and for an empty file alike.
    ''' </summary>
    Public Function Ftp_Get_String_From_File_On_FTP_Server(serverUri As Uri, username As String, password As String) As String
        Dim Result As String = ""
        Select Case serverUri.Scheme
            Case Uri.UriSchemeFtp, Uri.UriSchemeHttp, Uri.UriSchemeHttps
                Dim conn As FTPConnection = New FTPConnection()
                Try
                    conn.ServerAddress = serverUri.DnsSafeHost
                    conn.UserName = username
                    conn.Password = password
                    conn.TransferType = FTPTransferType.ASCII
                    conn.Connect()
                    Dim FTP_Get_Command_FileName As String
                    FTP_Get_Command_FileName = My.Settings.Def_Ftp_Server_Command_FileName
                    If My.Computer.FileSystem.FileExists(FTP_Get_Command_FileName) Then My.Computer.FileSystem.DeleteFile(FTP_Get_Command_FileName)
                    ' The download goes through a local file whose name comes from the settings;
                    ' it is read as ASCII and then deleted.
                    conn.DownloadFile(FTP_Get_Command_FileName, serverUri.LocalPath)
                    Dim str As String
                    str = My.Computer.FileSystem.ReadAllText(FTP_Get_Command_FileName, System.Text.Encoding.ASCII)
                    If My.Computer.FileSystem.FileExists(FTP_Get_Command_FileName) Then My.Computer.FileSystem.DeleteFile(FTP_Get_Command_FileName)
                    ' The remote file is deleted only after it was read; a failed download jumps
                    ' to the Catch and leaves it on the server.
                    conn.DeleteFile(serverUri.LocalPath)
                    conn.Close()
                    Return str
                Catch e As Exception
                    conn.Close()
                    Return ""
                End Try

            Case Uri.UriSchemeFile
                Try
                    Dim str As String
                    ' For file URIs the text is read with the default encoding rather than ASCII,
                    ' then the file is deleted.
                    str = My.Computer.FileSystem.ReadAllText(serverUri.LocalPath)
                    If My.Computer.FileSystem.FileExists(serverUri.LocalPath) Then My.Computer.FileSystem.DeleteFile(serverUri.LocalPath)
                    Return str
                Catch e As Exception
                    Return ""
                End Try
            Case Else
                Return ""
        End Select


    End Function
    ''' <summary>
    ''' Acts only on ftp URIs; errors are swallowed, and the connection is closed on both paths.
    ''' </summary>
    Public Sub Ftp_Delete_FileFromServer(serverUri As Uri, username As String, password As String)
        If serverUri.Scheme <> Uri.UriSchemeFtp Then Exit Sub
        Dim conn As FTPConnection = New FTPConnection()
        Try
            conn.ServerAddress = serverUri.DnsSafeHost
            conn.UserName = username
            conn.Password = password
            conn.Connect()
            conn.DeleteFile(serverUri.LocalPath)
            conn.Close()
        Catch e As Exception
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Turns "HH:MM" with an optional sign into decimal hours: "-01:30" loses its sign, gives HH 1
    ''' and MM 30, and returns -1 * (1 + 30/60) = -1.5. Hours must be the two characters at 0 and 1
    ''' and minutes the two at 3 and 4; the separator is not checked. Short or non-numeric input
    ''' returns 0, the same as "00:00".
    ''' </summary>
    Public Function Convert_HH_MM_To_Double(HH_MM As String) As Double
        Try
            Dim HH As Double
            Dim MM As Double
            Dim res As Double
            Dim sign As Double = 1
            If HH_MM.StartsWith("+") Then
                HH_MM = HH_MM.Substring(1, HH_MM.Length - 1)
                sign = 1
            End If
            If HH_MM.StartsWith("-") Then
                HH_MM = HH_MM.Substring(1, HH_MM.Length - 1)
                sign = -1
            End If

            HH = CDbl(HH_MM.Substring(0, 2))
            MM = CDbl(HH_MM.Substring(3, 2))
            res = sign * (HH + (MM / 60))
            Return res
        Catch e As Exception
            Return (0)
        End Try
    End Function

    Public Sub Daily_Operation_Processor(ScriptName As String)
        '
        ' This function Process the Daily operation  _
        ' Start_Script and _
        ' Finish_Script_
        '
        Dim Current_Time As Double
        ' The whole daily feature is switched off by this setting.
        If My.Settings.Def_Daily_Activate_Daily_Scripts = False Then Exit Sub

        ' The clock in decimal hours, e.g. 21:45 gives 21.75, the unit of Start_Time and
        ' Finish_Time.
        Current_Time = Convert_HH_MM_To_Double(Format(Now, "HH:mm"))
        Dim Time0 As Date = Now

        Dim Start_On_Rise_Offset = My.Settings.Def_Daily_Start_On_Object_Rise_Offset
        Dim Start_On_Set_Offset = My.Settings.Def_Daily_Start_On_Object_Rise_Offset

        'Planet.Name = Name of Planet , Moon or Sun !          

        If Old_Day_Number <> Now.DayOfYear Then
            ' On the first call of a new day of year the object's rise and set are recomputed for
            ' today and the start flag is cleared; both are written to settings and to the driver
            ' profile.
            Old_Day_Number = Now.DayOfYear

            My.Settings.Def_Daily_Start_Script_OldDayNumber = Old_Day_Number
            Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector)
            Calculate_Current_Sun_Moon_Position(Planet, Time0)
            My.Settings.Def_Daily_Start_Script_Was_Rised = False
            My.Settings.Save()
            My.Settings.Reload()
            Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)
        End If
        ' After a restart on the same day the day number comes from the settings, so the object is worked out here.
        If Planet.Name = "" Then Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector) : Calculate_Current_Sun_Moon_Position(Planet, Time0)
        Dim Start_Time As Double = 0.0
        Dim Finish_Time As Double = 0.0
        If My.Settings.Def_Daily_Start_On_Object_Rise = True Then Start_Time = Planet.Rise_Time + Convert_HH_MM_To_Double(My.Settings.Def_Daily_Start_On_Object_Rise_Offset)
        If My.Settings.Def_Daily_Finish_On_Object_Set = True Then Finish_Time = Planet.Set_Time + Convert_HH_MM_To_Double(My.Settings.Def_Daily_Finish_On_Object_Set_Offset)
        If My.Settings.Def_Daily_Start_On_Time = True Then Start_Time = Convert_HH_MM_To_Double(My.Settings.Def_Daily_Start_On_Time_Offset)
        If My.Settings.Def_Daily_Finish_On_Time = True Then Finish_Time = Convert_HH_MM_To_Double(My.Settings.Def_Daily_Finish_On_Time_Offset)

        If My.Settings.Def_Daily_Start_On_Time = True Or My.Settings.Def_Daily_Start_On_Object_Rise = True Then
            ' The start script fires once the time is reached and its flag is clear. Clearing the
            ' finish flag here is what allows a finish later in that day.
            If Current_Time >= Start_Time And My.Settings.Def_Daily_Start_Script_Was_Rised = False Then
                If Daily_Start_On_Week_Day() Then
                    My.Settings.Def_Daily_Start_Script_Was_Rised = True
                    My.Settings.Def_Daily_Finish_Script_Was_Rised = False
                    My.Settings.Save()
                    My.Settings.Reload()
                    Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)


                    ExecuteScript_PreSet("Daily_Start")

                    ' The position is recomputed at the time of this call, and a GoTo with its RA
                    ' and Dec is queued together with ScriptName.
                    If My.Settings.Def_Daily_Telescope_Slew_To_Object = True Then
                        Global_Telescope_Connect()
                        Global_Telescope_Park_Off()
                        Planet = Get_Planet(My.Settings.Def_Daily_Object_Selector)
                        Calculate_Current_Sun_Moon_Position(Planet, Time0)
                        DomeAction_List_Add_Command(Action_Command.Scope_GoToRaDec, Planet.Ra, Planet.Dec, ScriptName)
                    End If
                End If
                Exit Sub
            End If
        End If
        If My.Settings.Def_Daily_Finish_On_Time = True Or My.Settings.Def_Daily_Finish_On_Object_Set = True Then
            ' The finish flag set here is cleared again only by the start branch above.
            If Current_Time >= Finish_Time And My.Settings.Def_Daily_Finish_Script_Was_Rised = False Then
                If Daily_Start_On_Week_Day() Then
                    My.Settings.Def_Daily_Finish_Script_Was_Rised = True
                    My.Settings.Save()
                    My.Settings.Reload()
                    Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)
                    ExecuteScript_PreSet("Daily_Finish")
                End If
            End If

        End If
        ' Per-minute scripts are named from the clock, e.g. "21_45", and the last minute used is
        ' kept in Current_Time_FileName_Script_Old.
        Dim Current_Time_FileName = Format(Now, "HH_mm")
        If Daily_Start_On_Week_Day() And My.Settings.Def_Daily_HH_MM_Script_Was_Rised = False And Current_Time_FileName_Script_Old <> Current_Time_FileName Then
            My.Settings.Def_Daily_HH_MM_Script_Was_Rised = True
            Current_Time_FileName_Script_Old = Current_Time_FileName
            My.Settings.Save()
            My.Settings.Reload()
            ExecuteScript_PreSet(Current_Time_FileName)
        End If
        ' Within the same call this is false after a run, since the stored minute was just
        ' updated; the flag is cleared only in a later call whose minute differs from the stored
        ' one.
        If Daily_Start_On_Week_Day() And Current_Time_FileName_Script_Old <> Current_Time_FileName Then
            My.Settings.Def_Daily_HH_MM_Script_Was_Rised = False
            My.Settings.Save()
            My.Settings.Reload()
        End If

    End Sub

    ''' <summary>
    ''' Returns the enable setting for today's local day of week; all seven days are listed, so the
    ''' initial False is always replaced.
    ''' </summary>
    Public Function Daily_Start_On_Week_Day() As Boolean
        Daily_Start_On_Week_Day = False
        Select Case Now.DayOfWeek
            Case = DayOfWeek.Monday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Monday
            Case = DayOfWeek.Tuesday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Tuesday
            Case = DayOfWeek.Wednesday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Wednesday
            Case = DayOfWeek.Thursday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Thursday
            Case = DayOfWeek.Friday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Friday
            Case = DayOfWeek.Saturday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Saturday
            Case = DayOfWeek.Sunday
                Daily_Start_On_Week_Day = My.Settings.Def_Daily_Day_Sunday

        End Select

    End Function

    ''' <summary>
    ''' Matches the name without regard to case; anything other than "SUN" or "MOON", including "",
    ''' gives the Sun.
    ''' </summary>
    Public Function Get_Planet(Name As String) As Planet_Struct
        Get_Planet = New Planet_Struct
        Select Case Name.ToUpper
            Case = "SUN"
                Get_Planet.Name = "Sun"
                Get_Planet.Number = ASCOM.Astrometry.Body.Sun
                Get_Planet.Type = ASCOM.Astrometry.ObjectType.MajorPlanet
                Get_Planet.EventType = ASCOM.Astrometry.EventType.SunRiseSunset
            Case = "MOON"
                Get_Planet.Name = "Moon"
                Get_Planet.Number = ASCOM.Astrometry.Body.Moon
                Get_Planet.Type = ASCOM.Astrometry.ObjectType.MajorPlanet
                Get_Planet.EventType = ASCOM.Astrometry.EventType.MoonRiseMoonSet
            Case Else
                Get_Planet.Name = "Sun"
                Get_Planet.Number = ASCOM.Astrometry.Body.Sun
                Get_Planet.Type = ASCOM.Astrometry.ObjectType.MajorPlanet
                Get_Planet.EventType = ASCOM.Astrometry.EventType.SunRiseSunset
        End Select
    End Function

    ''' <summary>
    ''' Fills the caller's struct through ByRef with the topocentric Alt, Az, RA and Dec at
    ''' Current_Date for the site in the settings, then with today's rise and set times.
    ''' </summary>
    Public Sub Calculate_Current_Sun_Moon_Position(ByRef SunOrMoon As Planet_Struct, Current_Date As Date)
        Dim Sun_Moon_Planet As New ASCOM.Astrometry.NOVASCOM.Planet
        Dim Site As New ASCOM.Astrometry.NOVASCOM.Site
        Dim Position As New ASCOM.Astrometry.NOVASCOM.PositionVector
        Dim Site_Latitude As Double = Class_Telescope.Get_Site_Latitude_From_Settings()
        Dim Site_Longitude As Double = Class_Telescope.Get_Site_Longitude_From_Settings()
        Dim Site_Elevation As Double = Class_Telescope.Get_Site_Elevation_From_Settings()
        Sun_Moon_Planet.Name = SunOrMoon.Name
        Sun_Moon_Planet.Number = CInt(SunOrMoon.Number)
        Sun_Moon_Planet.Type = SunOrMoon.Type
        Site.Height = Site_Elevation
        Site.Latitude = Site_Latitude
        Site.Longitude = Site_Longitude
        Site.Pressure = 1000
        Site.Temperature = 20
        ' The local Current_Date is converted to a Julian date, the time argument of the NOVASCOM
        ' position calls.
        Dim Julian_Date As Double = Astro32.ASCOMUtilitiesUtil.DateLocalToJulian(Current_Date)
        Position = Sun_Moon_Planet.GetLocalPosition(Julian_Date, Site)
        Position = Sun_Moon_Planet.GetTopocentricPosition(Julian_Date, Site, True)
        SunOrMoon.Alt = Position.Elevation
        SunOrMoon.Az = Position.Azimuth
        SunOrMoon.Ra = Position.RightAscension
        SunOrMoon.Dec = Position.Declination
        Dim Astro_Utils As New ASCOM.Astrometry.AstroUtils.AstroUtils
        Dim Event_Times As New ArrayList
        Dim TimeZone_Offset As Double = Astro32.ASCOMUtilitiesUtil.TimeZoneOffset
        ' TimeZoneOffset is the number of hours to add to local time to get UTC, so it is negated
        ' to give the zone's offset from UTC.
        Dim Site_TimeZone As Double = -1 * TimeZone_Offset
        ' The rise and set date comes from Now, not from Current_Date; callers here pass a value
        ' taken from Now.
        Dim Current_Day As Integer = Now.Day
        Dim Current_Month As Integer = Now.Month
        Dim Current_Year As Integer = Now.Year
        Try
            Event_Times = Astro_Utils.EventTimes(SunOrMoon.EventType, Current_Day, Current_Month, Current_Year, Site_Latitude, Site_Longitude, Site_TimeZone)
            ' Indices 1 and 2 hold the numbers of rises and sets; the rise hours follow from index 3,
            ' then the set hours. The first rise and the first set are read. A day without a rise or
            ' a set, or any failure, leaves the earlier Rise_Time or Set_Time unchanged.
            If CInt(Event_Times(1)) > 0 Then SunOrMoon.Rise_Time = CDbl(Event_Times(3))
            ' The set hours start right after the rise hours, so with one rise the first set is at
            ' index 3 + 1 = 4.
            If CInt(Event_Times(2)) > 0 Then SunOrMoon.Set_Time = CDbl(Event_Times(3 + CInt(Event_Times(1))))
        Catch e As Exception
        End Try
    End Sub
End Module
