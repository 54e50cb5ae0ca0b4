''' <summary>
''' Keeps a semicolon-separated log of cloud-sensor readings, one line per quarter-hour slot, and
''' turns it into clear-sky counts. Add_To_Log_With_Period is the periodic entry point: it compares
''' the current day, hour and quarter-hour with the Last_Stat_* fields and, on a new slot, appends a
''' line, updates those fields and may archive a sky image. Read_Log_From_File reloads the file and
''' restores the Last_Stat_* fields from its last line. Make_Statistic reuses the same parser line
''' by line, so the Last_Stat_* fields double as the current parse state that Update_Rec reads.
''' </summary>
Public Class Cloud_Sensor_Statistic
    Public Property FileName As String
    Private Property Log As List(Of String)
    Public Property Last_Log_Line As String
    Public Property Last_Stat_Day As String
    Public Property Last_Stat_Week As Integer
    Public Property Last_Stat_Month As Integer
    Public Property Last_Stat_Year As Integer
    Public Property Last_Stat_Hour As Integer
    Public Property Last_Stat_Minute As Integer
    Public Property Last_Stat_DayNigth As Weather.TDayNightSensorStatus
    Public Property Last_Stat_SkyCondition As Weather.TCloudSensorStatus
    Public Property Last_Stat_Temperature_Out As Double
    Public Property Last_Stat_Pirometer_Temperature As Double

    Public Sub New()
        ' The log sits in the parent folder of the application directory, not in the application
        ' directory itself.
        FileName = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) &
            "\" & "Cloud_Statistic.log"
        Log = Nothing
        Last_Log_Line = ""
        ' Seeding with the current slot means the period check sees nothing new until the day,
        ' hour or quarter-hour changes.
        Last_Stat_Day = Current_Day
        Last_Stat_Week = Current_Week
        Last_Stat_Month = Now.Month
        Last_Stat_Year = Now.Year
        Last_Stat_Hour = Current_Hour
        Last_Stat_Minute = Current_Minute
        Last_Stat_DayNigth = Current_DayNight
        Last_Stat_SkyCondition = Current_SkyCondition
        Last_Stat_Temperature_Out = Current_Temperature_Out
        Last_Stat_Pirometer_Temperature = Current_Pirometer_Temperature

        stat_Global = New Stat_Rec
        stat_Year = New Stat_Rec
        stat_Month = New Stat_Rec
        stat_Week = New Stat_Rec
        stat_Day = New Stat_Rec
        stat_Hour = New Stat_Rec

    End Sub

    Public Sub New_Log()
        Try
            ' Creates the list only when none exists, so an already loaded log is kept.
            If Log Is Nothing Then Log = New List(Of String)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Read_Log_From_File()
        If Log Is Nothing Then New_Log()
        Try

            If My.Computer.FileSystem.FileExists(FileName) Then
                Log = Dome_TopLevel_Command.m_Weather.Get_Long_Log_File(FileName)
                'Fix End Line Bug
                Last_Log_Line = Log.Item(Log.Count - 1)
                ' Only one trailing empty line is dropped; the line before it then becomes the
                ' last record.
                If Last_Log_Line = "" Then Log.RemoveAt(Log.Count - 1)
                Last_Log_Line = Log.Item(Log.Count - 1)
                ' Restoring the last-slot fields from the file stops a restart in the same
                ' quarter-hour from writing that slot a second time.
                Call Get_Values_From_Log_line(Last_Log_Line)
            Else
                Log = New List(Of String)
                Call Add_To_Log_With_Period()
            End If
        Catch ex As Exception

        End Try


    End Sub
    Public ReadOnly Property Current_Day As String
        Get
            Return Format(Now, "yyyy-MM-dd")
        End Get
    End Property
    Public ReadOnly Property Current_Week As Integer
        Get
            ' Integer day-of-year divided by 7 and floored: days 1 to 6 give 0, day 7 gives 1 and
            ' day 365 gives 52, so weeks do not follow calendar weekdays.
            Return CInt(Int(Now.DayOfYear / 7))
        End Get
    End Property
    Public ReadOnly Property Current_Hour As Integer
        Get
            Return Now.Hour
        End Get
    End Property
    Public ReadOnly Property Current_Minute As Integer
        Get
            Dim interval As Integer = 15
            ' Rounds down to the quarter hour. Minutes 0 to 14 give 0, and minutes 45 to 59
            ' give 45.
            Return CInt(Math.Floor(Now.Minute / interval) * interval)
        End Get
    End Property
    Public ReadOnly Property Current_DayNight As Weather.TDayNightSensorStatus
        Get
            Return Dome_TopLevel_Command.m_Weather.DayNight_SensorStatus
        End Get
    End Property
    Public ReadOnly Property Current_SkyCondition As Weather.TCloudSensorStatus
        Get
            Return Dome_TopLevel_Command.m_Weather.CloudSensorStatus
        End Get
    End Property
    Public ReadOnly Property Current_Temperature_Out As Double
        Get
            Dim rtnValue As Double
            Try
                ' If the read throws, rtnValue keeps its default, so a failed reading is logged as
                ' 0.
                rtnValue = Math.Round(Dome_TopLevel_Command.th.Get_Last_Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out), 2)
            Catch ex As Exception

            End Try
            Return rtnValue
        End Get
    End Property
    Public ReadOnly Property Current_Pirometer_Temperature As Double
        Get
            Dim rtnValue As Double
            Try
                rtnValue = Math.Round(Dome_TopLevel_Command.th.Get_Last_Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor), 2)
            Catch ex As Exception

            End Try
            Return rtnValue
        End Get
    End Property
    ''' <summary>
    ''' Eight fields, each followed by ';', then CRLF. Splitting a stored line without the CRLF
    ''' gives nine elements, the last one empty.
    ''' </summary>
    Public Function Get_Line_Str() As String
        Dim rtnValue As String = ""
        rtnValue &= Current_Day & ";"
        rtnValue &= Format(Current_Week, "00") & ";"
        rtnValue &= Format(Current_Hour, "00") & ";"
        rtnValue &= Format(Current_Minute, "00") & ";"
        rtnValue &= Current_DayNight.ToString & ";"
        rtnValue &= Current_SkyCondition.ToString & ";"
        ' The decimal comma is swapped for a point, so the field is written the same way whatever
        ' the culture's decimal separator.
        rtnValue &= Current_Temperature_Out.ToString.Replace(",", ".") & ";"
        rtnValue &= Current_Pirometer_Temperature.ToString.Replace(",", ".") & ";"
        rtnValue &= vbCrLf
        Return rtnValue
    End Function
    Private Sub Get_Values_From_Log_line(Log_Line As String)
        Try
            ' Split on ';' gives the day at index 0, week 1, hour 2, minute 3, day/night 4, sky 5
            ' and the temperatures at 6 and 7.
            Dim S() As String = Log_Line.Split(";")
            Last_Stat_Day = S(0)
            Last_Stat_Week = CInt(S(1))
            Last_Stat_Hour = CInt(S(2))
            Last_Stat_Minute = CInt(S(3))
            ' Any text other than the day name maps to night. The sky field works the same way:
            ' anything other than clear maps to cloudy.
            Last_Stat_DayNigth = CInt(IIf(S(4) = Weather.TDayNightSensorStatus.stDay.ToString, Weather.TDayNightSensorStatus.stDay, Weather.TDayNightSensorStatus.stNight))
            Last_Stat_SkyCondition = CByte(IIf(S(5) = Weather.TCloudSensorStatus.stClear.ToString, Weather.TCloudSensorStatus.stClear, Weather.TCloudSensorStatus.stCloudy))
            ' Temperatures are read only when both fields are present; shorter lines leave the
            ' previous temperature values in place.
            If S.Length > 7 Then
                Last_Stat_Temperature_Out = Dome_TopLevel_Command.My_CDbl(S(6), "TempDecimal", "TempGroup")
                Last_Stat_Pirometer_Temperature = Dome_TopLevel_Command.My_CDbl(S(7), "TempDecimal", "TempGroup")

            End If
            ' Month and year are not stored as fields; they are cut from the "yyyy-MM-dd" date:
            ' characters 5 and 6 give the month and 0 to 3 the year.
            Last_Stat_Month = CInt(Last_Stat_Day.Substring(5, 2))
            Last_Stat_Year = CInt(Last_Stat_Day.Substring(0, 4))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Max_size_kB is multiplied by 1024 to get bytes. The caller passes 20 * 1024, so the limit is
    ''' 20,971,520 bytes.
    ''' </summary>
    Public Sub TruncateLog(logFileName As String, Max_size_kB As Long)
        Try
            If My.Computer.FileSystem.FileExists(logFileName) Then
                Dim FileSize As Long = My.Computer.FileSystem.GetFileInfo(logFileName).Length
                If FileSize > Max_size_kB * 1024 Then
                    Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(logFileName)
                    ' RenameFile takes only a new name, so the file stays in its folder as
                    ' Old_<name>. Any earlier Old_ copy is deleted first, so a single backup is
                    ' kept.
                    Dim FName As String = "Old_" & My.Computer.FileSystem.GetName(logFileName)
                    Dim L As String = ParentPath & "\" & FName
                    If My.Computer.FileSystem.FileExists(L) Then My.Computer.FileSystem.DeleteFile(L)
                    My.Computer.FileSystem.RenameFile(logFileName, FName)
                End If
            End If

        Catch ex As Exception

        End Try


    End Sub
    Private Sub Add_To_Log()
        Call TruncateLog(FileName, 20 * 1024)
        ' The line is built from live readings before the Last_Stat_* fields are refreshed.
        Dim s As String = Get_Line_Str()

        Last_Stat_Day = Current_Day
        Last_Stat_Week = Current_Week
        Last_Stat_Hour = Current_Hour
        Last_Stat_Minute = Current_Minute
        Last_Stat_DayNigth = Current_DayNight
        Last_Stat_SkyCondition = Current_SkyCondition
        Last_Stat_Pirometer_Temperature = Current_Pirometer_Temperature
        Last_Stat_Temperature_Out = Current_Temperature_Out
        Try
            ' Append mode creates the file again after TruncateLog has renamed it away. The image
            ' is archived only if this write did not throw.
            My.Computer.FileSystem.WriteAllText(FileName, s, True)
            Call Save_AllSky_Picture()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Save_AllSky_Picture()
        If Not My.Settings.Def_Weather_AllSky_Archive Then Exit Sub 'Archive Pictures
        If My.Settings.Def_Weather_AllSky_Camera_Ip_Address.Trim = "" Then Exit Sub  'Check Camera adress

        Dim I As Image
        Try
            I = Dome_TopLevel_Command.MiveViaMainForm.PictureBox_CurrentSkyImage.Image
        Catch ex As Exception
            ' If the current sky picture cannot be read, a stock resource image is archived in its
            ' place.
            I = My.Resources.unknown_weather
        End Try
        I = Img_Processor.Img_Scale(I, "", 0, 0, 30)
        ' Images are grouped into one folder per day, next to the log file.
        Dim Path_Folder As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) &
            "\" & "AllSky\" & Current_Day
        Try
            If Not My.Computer.FileSystem.DirectoryExists(Path_Folder) Then
                My.Computer.FileSystem.CreateDirectory(Path_Folder)
            End If
        Catch ex As Exception

        End Try
        ' The name ends in the slot time. For example, hour 7 and minute 30 give "<day>
        ' 07-30.jpg", so each slot maps to one file.
        Dim Path_filename As String = Path_Folder & "\"
        Path_filename &= Current_Day & " "
        Path_filename &= Format(Current_Hour, "00") & "-"
        Path_filename &= Format(Current_Minute, "00")
        Path_filename &= ".jpg"
        Try
            ' Image.Save hands the name to the imaging library as it is, so the separators are made native.
            I.Save(Path_filename.Replace("\"c, IO.Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Add_To_Log_With_Period()
        If My.Settings.Def_Weather_CloudSensor_Type = "None" Then Exit Sub
        ' Minutes are already rounded to quarter hours. Calls at 10:07 and 10:12 both fall in the
        ' 10:00 slot, so only the first writes; a call at 10:15 writes again.
        If (Last_Stat_Day <> Current_Day) Or (Not (Last_Stat_Hour = Current_Hour)) Or (Not (Last_Stat_Minute = Current_Minute)) Then
            Call Add_To_Log()
        End If
    End Sub
#Region "Statistics"
    ''' <summary>
    ''' One set of counters for one time bucket. Clear counts are split by day and night, alongside
    ''' total, day and night record counts.
    ''' </summary>
    Public Class Stat_Rec
        Public Records_counter As Long = 0
        Public Records_counter_per_Day As Long = 0
        Public Records_counter_per_Night As Long = 0
        Public Clear_Per_Day As Long = 0
        Public Clear_Per_Night As Long = 0
        Public Clear As Long = 0
    End Class
    Public Property stat_Global As Stat_Rec
    Public Property stat_Year As Stat_Rec
    Public Property stat_Month As Stat_Rec
    Public Property stat_Week As Stat_Rec
    Public Property stat_Day As Stat_Rec
    Public Property stat_Hour As Stat_Rec
    Public Property stat_Log_From As String
    Public Property stat_Log_recCount As Long
    ''' <summary>
    ''' The line argument is not read. Counting relies on the Last_Stat_* fields that
    ''' Get_Values_From_Log_line has just filled for that line.
    ''' </summary>
    Private Sub Update_Rec(line As String, ByRef rec As Stat_Rec)
        rec.Records_counter += 1L
        If Last_Stat_DayNigth = Weather.TDayNightSensorStatus.stDay And Last_Stat_SkyCondition = Weather.TCloudSensorStatus.stClear Then
            rec.Clear_Per_Day += 1L
        End If
        If Last_Stat_DayNigth = Weather.TDayNightSensorStatus.stNight And Last_Stat_SkyCondition = Weather.TCloudSensorStatus.stClear Then
            rec.Clear_Per_Night += 1L
        End If
        If Last_Stat_SkyCondition = Weather.TCloudSensorStatus.stClear Then
            rec.Clear += 1L
        End If
        If Last_Stat_DayNigth = Weather.TDayNightSensorStatus.stDay Then
            rec.Records_counter_per_Day += 1L
        End If
        If Last_Stat_DayNigth = Weather.TDayNightSensorStatus.stNight Then
            rec.Records_counter_per_Night += 1L
        End If

    End Sub
    Public Sub Make_Statistic()
        Try
            Call Read_Log_From_File()
            ' Records the date of the oldest line. If the log is empty, this throws and the
            ' counters stay as they were.
            stat_Log_From = Log.Item(0).Substring(0, 10)
            stat_Log_recCount = Log.Count
            ' Counters are rebuilt from scratch on each run, so repeated calls do not add up.
            stat_Global = New Stat_Rec
            stat_Year = New Stat_Rec
            stat_Month = New Stat_Rec
            stat_Week = New Stat_Rec
            stat_Day = New Stat_Rec
            stat_Hour = New Stat_Rec
            ' Each line goes into the global bucket, then into each bucket whose period matches
            ' now. Week, month and hour also check the year or day, so the same week number in
            ' another year is not counted.
            For Each line In Log
                Call Get_Values_From_Log_line(line)
                Call Update_Rec(line, stat_Global)
                If Last_Stat_Year = Now.Year Then Call Update_Rec(line, stat_Year)
                If Last_Stat_Month = Now.Month And Last_Stat_Year = Now.Year Then Call Update_Rec(line, stat_Month)
                If Last_Stat_Week = Current_Week And Last_Stat_Year = Now.Year Then Call Update_Rec(line, stat_Week)
                If Last_Stat_Day = Current_Day Then Call Update_Rec(line, stat_Day)
                If Last_Stat_Hour = Current_Hour And Last_Stat_Day = Current_Day Then Call Update_Rec(line, stat_Hour)
            Next

            ' Releases the line list. The Last_Stat_* fields are left holding the last line's
            ' values, as after a plain read.
            Log = Nothing
        Catch ex As Exception

        End Try

    End Sub

#End Region


End Class
