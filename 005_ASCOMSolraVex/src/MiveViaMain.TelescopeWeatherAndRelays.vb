' Wires the main form's relay buttons and icons, telescope buttons, PWM buttons and quick-help
' handlers to the rest of the program, and refreshes the telescope, weather, all-sky and
' cloud-statistic displays. Click handlers mostly do no hardware work themselves: they call
' Relay_Click or Relay_Set_State, or queue a command through Telescope_Action_List_Add_Command or
' DomeAction_List_Add_Command. The public Display_ methods only read shared fields
' (Global_Telescope, m_Weather, m_cloud_sensor_statistic) and copy their text into labels.
' Display_Weather_Data also triggers DisplayAllSkyImage, which limits itself through the
' lastAllSkyImageDateAndTime field.
Imports System.Drawing
Imports ZedGraph
Imports System.Windows
Imports System.Windows.Forms
Imports System.Collections.ObjectModel

Partial Public Class MiveViaMain
    Inherits Form

    ''' <summary>
    ''' The Relays tab checkbox and the slave icon for the light both toggle the same LightOnOff
    ''' role, and the fan controls do the same with FanOnOff, so either control switches the same
    ''' output.
    ''' </summary>
    Private Sub Relay_Light_Click(sender As Object, e As EventArgs) Handles Relay_Light.Click
        Relay_Click(CardIo.TOutRole.LightOnOff)
    End Sub

    Private Sub Relay_FAN_Click(sender As Object, e As EventArgs) Handles Relay_Fan.Click
        Relay_Click(CardIo.TOutRole.FanOnOff)
    End Sub

    Private Sub Relay_Heating_Shutter_Box_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Shutter_Box.Click
        Relay_Click(CardIo.TOutRole.Heater_Shutter_InBox)
    End Sub

    Private Sub Relay_Heating_Shutter_Motor_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Shutter_Motor.Click
        Relay_Click(CardIo.TOutRole.Heater_Shutter_Motor)
    End Sub

    Private Sub Relay_Heating_PWM1_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Shutter_PWM1.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_1_Slave)
    End Sub

    Private Sub Relay_Heating_PWM2_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Shutter_PWM2.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_2_Slave)
    End Sub

    Private Sub Ico_Telescope_Click(sender As Object, e As EventArgs) Handles Ico_Main_Telescope.Click
        Relay_Click(CardIo.TOutRole.TelescopeOnOff)
    End Sub

    Private Sub Ico_CCD_Click(sender As Object, e As EventArgs) Handles Ico_Main_CCD.Click
        Relay_Click(CardIo.TOutRole.CCDOnOff)
    End Sub

    Private Sub Ico_Light_Click(sender As Object, e As EventArgs) Handles Ico_Slave_Light.Click
        Relay_Click(CardIo.TOutRole.LightOnOff)
    End Sub

    Private Sub Ico_Fan_Click(sender As Object, e As EventArgs) Handles Ico_Slave_Fan.Click
        Relay_Click(CardIo.TOutRole.FanOnOff)
    End Sub

    ''' <summary>
    ''' Switches the telescope, CCD, light and fan relays enabled on the Relays tab all on, or all
    ''' off when every one of them is already on.
    ''' </summary>
    Private Sub ToolStripMenuOnOffAll_Click(sender As Object, e As EventArgs) Handles ToolStripMenuOnOffAll.Click
        ' Each checkbox is paired with the relay role it stands for, so a relay whose checkbox is
        ' disabled on the Relays tab is left out of the bulk switch.
        Dim relays As New Dictionary(Of CheckBox, CardIo.TOutRole) From {{Relay_Scope, CardIo.TOutRole.TelescopeOnOff}, {Relay_CCD, CardIo.TOutRole.CCDOnOff}, {Relay_Light, CardIo.TOutRole.LightOnOff}, {Relay_Fan, CardIo.TOutRole.FanOnOff}}
        Dim enabled = relays.Where(Function(r) r.Key.Enabled).Select(Function(r) r.Value).ToList()
        ' If every enabled relay already reads Checked the target becomes Unchecked, otherwise
        ' Checked. For example, scope on and CCD off turns all four on. With no enabled relays All
        ' returns True on the empty list, and the loop then does nothing.
        Dim state As CheckState = If(enabled.All(Function(r) Relay_Get_State(r) = CheckState.Checked), CheckState.Unchecked, CheckState.Checked)
        For Each r In enabled
            Relay_Set_State(r, state, m_ScriptName)
        Next
    End Sub

    ''' <summary>
    ''' Besides resetting the labels, this drops the Global_Telescope reference. After that, the
    ''' Conn button queues a fresh Connect, and the next status refresh takes the Nothing branch,
    ''' which also blanks the status-bar label.
    ''' </summary>
    Private Sub Global_Telescope_Display_Info_For_Disconnected_Telescope()
        ButtonTelescopeConnect.Text = "Conn"
        Telescope_Status.Text = "Not Connected"
        TelescopeAlt.Text = "?---.--.--"
        TelescopeAz.Text = "?---.--.--"
        TelescopeRa.Text = "?---.--.--"
        TelescopeDec.Text = "?---.--.--"
        Scope_Pier_Side.Text = "SideOfPier"
        Global_Telescope = Nothing
    End Sub

    ''' <summary>
    ''' Copies the connected telescope's coordinates, status, park state and pier side into the
    ''' labels. When the telescope is missing or not connected, the disconnected placeholders are
    ''' shown instead. The dome map is also recalculated here, so dome-follows-scope tracking
    ''' advances only as often as this method is called.
    ''' </summary>
    Public Sub Global_Telescope_Display_Telescope_Status_For_Background_Worker()
        If Global_Telescope IsNot Nothing Then
            If Global_Telescope.Connect Then
                ButtonTelescopeConnect.Text = "Disc"
                TelescopeAlt.Text = Global_Telescope.Alt_Txt
                TelescopeAz.Text = Global_Telescope.Az_Txt
                TelescopeRa.Text = Global_Telescope.Ra_Txt
                TelescopeDec.Text = Global_Telescope.Dec_Txt
                Telescope_Status.Text = Global_Telescope.TelescopeStatusTxt
                If Global_Telescope.AtPark Then
                    ButtonTelescopePark.Text = "UnPark"
                Else
                    ButtonTelescopePark.Text = "Park"
                End If
                Scope_Pier_Side.Text = Global_Telescope.SideOfPier_ToString(Global_Telescope.SideOfPier)
            Else
                Global_Telescope_Display_Info_For_Disconnected_Telescope()
            End If
        Else
            Global_Telescope_Display_Info_For_Disconnected_Telescope()
            S_Label_Scope_Status.Text = ""
        End If

        If F_DomeMap IsNot Nothing Then
            ' The dome map position is recomputed only when the map form has been created and the
            ' dome is in scope-sync mode. Getting the scope position must come before
            ' Calculate_Dome_Position.
            If F_DomeMap.Created And DomeAction = Action_Command.Dome_SyncWithScope_On Then
                F_DomeMap.Get_Current_Scope_Position()
                F_DomeMap.Calculate_Dome_Position()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Connecting and disconnecting go through the telescope action list rather than the driver. A
    ''' missing telescope object is treated like a disconnected one, so the button always queues
    ''' either Connect or Disconnect.
    ''' </summary>
    Private Sub ButtonTelescopeConnect_Click(sender As Object, e As EventArgs) Handles ButtonTelescopeConnect.Click
        If Global_Telescope IsNot Nothing Then
            If Global_Telescope.Connect Then
                Telescope_Action_List_Add_Command(Telescope_cmd.Disconnect, 0, 0, 0, 0, 10, "Telescope Connect Button")
            Else
                Telescope_Action_List_Add_Command(Telescope_cmd.Connect, 0, 0, 0, 0, 10, "Telescope Connect Button")
            End If
        Else
            Telescope_Action_List_Add_Command(Telescope_cmd.Connect, 0, 0, 0, 0, 10, "Telescope Connect Button")
        End If
    End Sub

    Private Sub ButtonTelescopeHome_Click(sender As Object, e As EventArgs) Handles ButtonTelescopeHome.Click
        Telescope_Action_List_Add_Command(Telescope_cmd.Home, 0, 0, 0, 0, 60, "Home Button")
    End Sub

    ''' <summary>
    ''' Parked means queue Unpark and unparked means queue Park. Both pass the configured park
    ''' altitude and azimuth. With no telescope object, nothing is queued.
    ''' </summary>
    Private Sub ButtonTelescopePark_Click(sender As Object, e As EventArgs) Handles ButtonTelescopePark.Click
        If Global_Telescope IsNot Nothing Then
            If Global_Telescope.AtPark Then
                Telescope_Action_List_Add_Command(Telescope_cmd.Unpark, 0, 0, My.Settings.Def_TelescopeAtPark_Alt, My.Settings.Def_TelescopeAtPark_Az, 60, "Telescope Park Button")
            ElseIf Global_Telescope.AtPark = False Then
                Telescope_Action_List_Add_Command(Telescope_cmd.Park, 0, 0, My.Settings.Def_TelescopeAtPark_Alt, My.Settings.Def_TelescopeAtPark_Az, 60, "Telescope Park Button")
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
    '=============================================
    '=============================================
    '
    '           WEATHER DATA
    '
    '=============================================
    '=============================================


    Public Sub Display_Clud_Sensor_data()
        ' Nothing is shown until the weather object exists.
        If m_Weather Is Nothing Then Exit Sub

        ' The wind part is shown only when a weather station type other than "None" is configured.
        If My.Settings.Def_Weather_StationType <> "None" Then
            Label_Wind.Text = "Wind: " & m_Weather.HW_WindSpeed_Average_Txt & " | " & Format(m_Weather.HW_Wind_Direction, "0.00") & "°"
        Else
            Label_Wind.Text = ""
        End If

        ' The SQM reading is added only when an SQM status file is configured. The separator goes
        ' in only if wind text is already there: with no station the label holds just the SQM
        ' value, otherwise something like "Wind: ... | ...° | <SQM>".
        If My.Settings.Def_Weather_SQM_Status_FileName <> "" Then
            If Label_Wind.Text.Trim() <> "" Then
                Label_Wind.Text &= " | "
            End If
            Label_Wind.Text += m_Weather.HW_SQM_Val_Txt
            Label_sqmVal.Text = m_Weather.HW_SQM_Val_Txt
        End If

        Label_CloudSensorData.Text = m_Weather.CloudSensorData_Txt
        Label_WeatherStationData.Text = m_Weather.WeatherStationData_Txt
        Label_DayNightSensorStatus.Text = m_Weather.CloudSensorDayNight_Txt
        Label_CloudSensorStatus.Text = m_Weather.CloudSensorClearCloudy_Txt
        Label_RainSensorStatus.Text = m_Weather.RainSensorStatusTxt
        Label_WindSensorStatus.Text = m_Weather.WindSensorStatusTxt
        Label_Allow_Open_Shutter.Text = m_Weather.WeatherConditionTxt
        Label_SwitchStatus.Text = m_Weather.SwitchStatusTxt
        ' Only the stBad condition turns the open-shutter label dark red. Every other condition
        ' resets it to black, so the colour clears once the weather improves.
        If m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad Then
            Label_Allow_Open_Shutter.ForeColor = Drawing.Color.DarkRed
        Else
            Label_Allow_Open_Shutter.ForeColor = Drawing.Color.Black
        End If

        ' A statistic log entry is attempted on every display refresh. Any exception from logging
        ' is discarded so the labels above stay updated.
        Try
            m_cloud_sensor_statistic.Add_To_Log_With_Period()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub DisplayAllSkyImage()
        ' Despite its name, this setting can hold an HTTP(S) URL, a file path or a directory path.
        ' An empty value disables the all-sky image.
        If My.Settings.Def_Weather_AllSky_Camera_Ip_Address = "" Then Exit Sub


        ' The image is refreshed at most once per 61 whole seconds. Last at 12:00:00, a call at
        ' 12:01:00 gives 60 and exits, while 12:01:01 gives 61 and proceeds. The timestamp is
        ' stored before fetching, so a failed fetch also waits a full interval.
        If DateDiff(DateInterval.Second, lastAllSkyImageDateAndTime, Now) < 61 Then Exit Sub
        lastAllSkyImageDateAndTime = Now

        ' The local copy is always CurrentSky.jpg in the parent of the current directory. Deleting
        ' it first means a failed fetch leaves no stale file, and the load at the end then fails
        ' quietly, keeping the picture box's previous image.
        Dim path As String = My.Computer.FileSystem.CurrentDirectory
        path = My.Computer.FileSystem.GetParentPath(path)
        Dim AllSkyDestination_FName As String = IO.Path.Combine(path, "CurrentSky.jpg")

        Try
            My.Computer.FileSystem.DeleteFile(AllSkyDestination_FName)
        Catch ex As Exception

        End Try

        Dim HttpFlg As Boolean = False
        Dim FileFlg As Boolean = False
        Dim DirectoryFlg As Boolean = False

        ' Upper-casing makes the scheme test case-insensitive. The unchanged setting string is
        ' still what gets downloaded, copied or listed.
        Dim AllSkySourceString = My.Settings.Def_Weather_AllSky_Camera_Ip_Address.ToUpper()
        AllSkySourceString = AllSkySourceString.Replace("\\", "//")

        HttpFlg = AllSkySourceString.Trim().StartsWith("HTTP://") Or AllSkySourceString.Trim().StartsWith("HTTPS://")

        ' File and directory existence are tested on the raw setting. Each of the three source
        ' kinds is handled independently below, and each failure sets its own DriverError code.
        If My.Computer.FileSystem.FileExists(My.Settings.Def_Weather_AllSky_Camera_Ip_Address) Then FileFlg = True
        If My.Computer.FileSystem.DirectoryExists(My.Settings.Def_Weather_AllSky_Camera_Ip_Address) Then DirectoryFlg = True

        If HttpFlg = True Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Def_Weather_AllSky_Camera_Ip_Address, AllSkyDestination_FName)
            Catch ex As Exception
                DriverError.ErrorNum = 8001
            End Try
        End If

        If FileFlg = True Then
            Try
                ' CopyFile is called without overwrite, so it relies on the earlier delete having
                ' removed the previous CurrentSky.jpg.
                If My.Computer.FileSystem.FileExists(My.Settings.Def_Weather_AllSky_Camera_Ip_Address) Then My.Computer.FileSystem.CopyFile(My.Settings.Def_Weather_AllSky_Camera_Ip_Address, AllSkyDestination_FName)
            Catch ex As Exception
                DriverError.ErrorNum = 8002
            End Try
        End If

        If DirectoryFlg = True Then
            Try
                Dim MyFiles As ReadOnlyCollection(Of String)
                MyFiles = My.Computer.FileSystem.GetFiles(My.Settings.Def_Weather_AllSky_Camera_Ip_Address)
                Dim Info As IO.FileInfo
                ' An empty directory makes MyFiles(0) throw. That lands in the catch, which sets
                ' the error code and shows the partly-cloudy placeholder image.
                Info = My.Computer.FileSystem.GetFileInfo(MyFiles(0))
                Dim lastModifDateTime As DateTime = Info.LastWriteTime.ToUniversalTime
                Dim lastModifFileIndex As Integer = 0

                Dim index As Long = 0

                ' Finds the newest file by UTC last-write time. Only strictly newer times replace
                ' the candidate, so on a tie the earlier-listed file wins. For example, times
                ' 10:00, 10:05, 10:05 select index 1.
                For Each fileName As String In MyFiles
                    Dim modifDateTime As DateTime = My.Computer.FileSystem.GetFileInfo(fileName).LastWriteTime.ToUniversalTime
                    If DateTime.Compare(modifDateTime, lastModifDateTime) > 0 Then
                        lastModifFileIndex = index
                        lastModifDateTime = modifDateTime
                    End If

                    index += 1
                Next

                Dim lastModifiedFileName As String = MyFiles(lastModifFileIndex)

                My.Computer.FileSystem.CopyFile(lastModifiedFileName, AllSkyDestination_FName)

            Catch ex As Exception
                DriverError.ErrorNum = 8003
                PictureBox_CurrentSkyImage.Image = My.Resources.partial_cloudy
            End Try
        End If


        Try
            Dim my_img As Bitmap
            Dim img_source As System.Drawing.Image
            ' The image is copied into a new Bitmap and the source is disposed, because
            ' Image.FromFile keeps the file locked until disposal, which would block the delete on
            ' the next refresh. Any load failure is ignored and the picture box keeps its current
            ' image.
            img_source = Image.FromFile(AllSkyDestination_FName)
            my_img = New Bitmap(img_source)
            PictureBox_CurrentSkyImage.Image = my_img
            img_source.Dispose()
            GC.Collect()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Unlike Display_Clud_Sensor_data, this reads m_Weather without a Nothing check, so it must
    ''' only be called once the weather object exists.
    ''' </summary>
    Public Sub Display_Weather_Data()
        Label_Hw_Dew_Point.Text = m_Weather.HW_DevPoint_Txt
        Label_HW_Indor_Hum.Text = m_Weather.HW_InDorHumidity_Txt

        Label_HW_Indor_Temp.Text = m_Weather.HW_IndorTemperature_Txt

        Label_Hw_Outdor_Hum.Text = m_Weather.HW_OutDorHumidity_Txt
        Label_Hw_OutDor_Temp.Text = m_Weather.HW_OutdorTemperature_Txt

        Label_Hw_Preassure.Text = m_Weather.HW_PressureAbsolute_Txt

        Label_HW_WindDirection.Text = m_Weather.HW_Wind_Direction_Txt
        Label_HW_WindSpid.Text = m_Weather.HW_WindSpeed_Average_Txt

        Label_Hw_Rain.Text = m_Weather.HW_Rain_Txt

        Label_HW_WindGust.Text = m_Weather.HW_WindSpeed_Gust_Txt

        Label_HW_Solar_Radiation.Text = m_Weather.HW_Solar_Radiation_Txt

        DisplayAllSkyImage()
    End Sub

    Private Sub PictureBox_WeatherProtect_Click(sender As Object, e As EventArgs) Handles PictureBox_SkyCondition_Small.Click
        Weather_GetCondition()
    End Sub

    '=============================================
    '=============================================
    '
    '           CLOUD SENSOR STATISTICS
    '
    '=============================================
    '=============================================

    Private Function Stat_Percent_Txt(clear As Double, count As Double) As String
        ' A zero record count returns "0 %" instead of dividing by zero. Otherwise the share is
        ' rounded to a whole percent: 45 clear of 60 records gives "75 %".
        If count = 0 Then Return "0 %"
        Return Format(100 * clear / count, "0") & " %"
    End Function

    Public Sub Display_Cloud_Sensor_Statistic()
        ' Rows are Global, Year, Month, Week, Day and Hour, and columns are day-time, night-time
        ' and all records. If any statistic object is missing, the exception is swallowed and the
        ' remaining labels keep their old text.
        Try
            Stat_G_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Global.Clear_Per_Day, m_cloud_sensor_statistic.stat_Global.Records_counter_per_Day)
            Stat_G_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Global.Clear_Per_Night, m_cloud_sensor_statistic.stat_Global.Records_counter_per_Night)
            Stat_G_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Global.Clear, m_cloud_sensor_statistic.stat_Global.Records_counter)
            Stat_Y_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Year.Clear_Per_Day, m_cloud_sensor_statistic.stat_Year.Records_counter_per_Day)
            Stat_Y_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Year.Clear_Per_Night, m_cloud_sensor_statistic.stat_Year.Records_counter_per_Night)
            Stat_Y_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Year.Clear, m_cloud_sensor_statistic.stat_Year.Records_counter)
            Stat_M_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Month.Clear_Per_Day, m_cloud_sensor_statistic.stat_Month.Records_counter_per_Day)
            Stat_M_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Month.Clear_Per_Night, m_cloud_sensor_statistic.stat_Month.Records_counter_per_Night)
            Stat_M_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Month.Clear, m_cloud_sensor_statistic.stat_Month.Records_counter)
            Stat_W_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Week.Clear_Per_Day, m_cloud_sensor_statistic.stat_Week.Records_counter_per_Day)
            Stat_W_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Week.Clear_Per_Night, m_cloud_sensor_statistic.stat_Week.Records_counter_per_Night)
            Stat_W_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Week.Clear, m_cloud_sensor_statistic.stat_Week.Records_counter)
            Stat_D_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Day.Clear_Per_Day, m_cloud_sensor_statistic.stat_Day.Records_counter_per_Day)
            Stat_D_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Day.Clear_Per_Night, m_cloud_sensor_statistic.stat_Day.Records_counter_per_Night)
            Stat_D_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Day.Clear, m_cloud_sensor_statistic.stat_Day.Records_counter)
            Stat_H_D.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Hour.Clear_Per_Day, m_cloud_sensor_statistic.stat_Hour.Records_counter_per_Day)
            Stat_H_N.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Hour.Clear_Per_Night, m_cloud_sensor_statistic.stat_Hour.Records_counter_per_Night)
            Stat_H_A.Text = Stat_Percent_Txt(m_cloud_sensor_statistic.stat_Hour.Clear, m_cloud_sensor_statistic.stat_Hour.Records_counter)
            stat_Log_From.Text = "Log data from: " & m_cloud_sensor_statistic.stat_Log_From & " (" & m_cloud_sensor_statistic.stat_Log_recCount.ToString & ")"
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button_PWM_Shutter_1_Set_Click(sender As Object, e As EventArgs) Handles Button_PWM_Shutter_1_Set.Click
        ' A PWM value of 0 sends the Off command instead of a zero Set. Otherwise the value is
        ' divided by 100 and written with four decimals, with any comma replaced by a dot so the
        ' argument is culture-independent: 37 becomes "0.3700". The other three PWM buttons follow
        ' the same rule.
        If Pwm_Shutter_1.PWM_Value = 0 Then
            DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM1_Off, "", "", "MainWindow")
        Else
            Dim pwm_value = Format(Pwm_Shutter_1.PWM_Value / 100, "0.0000").Replace(",", ".")
            DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM1_Set, pwm_value, "", "MainWindow")
        End If
    End Sub

    Private Sub Button_PWM_Shutter_2_Set_Click(sender As Object, e As EventArgs) Handles Button_PWM_Shutter_2_Set.Click
        If Pwm_Shutter_2.PWM_Value = 0 Then
            DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM2_Off, "", "", "MainWindow")
        Else
            Dim pwm_value = Format(Pwm_Shutter_2.PWM_Value / 100, "0.0000").Replace(",", ".")
            DomeAction_List_Add_Command(Action_Command.Relay_Shutter_PWM2_Set, pwm_value, "", "MainWindow")
        End If
    End Sub

    Private Sub Button_PWM_Dome_1_Set_Click(sender As Object, e As EventArgs) Handles Button_PWM_Dome_1_Set.Click
        If Pwm_Dome_1.PWM_Value = 0 Then
            DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM1_Off, "", "", "MainWindow")
        Else
            Dim pwm_value = Format(Pwm_Dome_1.PWM_Value / 100, "0.0000").Replace(",", ".")
            DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM1_Set, pwm_value, "", "MainWindow")
        End If
    End Sub

    Private Sub Button_PWM_Dome_2_Set_Click(sender As Object, e As EventArgs) Handles Button_PWM_Dome_2_Set.Click
        If Pwm_Dome_2.PWM_Value = 0 Then
            DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM2_Off, "", "", "MainWindow")
        Else
            Dim pwm_value = Format(Pwm_Dome_2.PWM_Value / 100, "0.0000").Replace(",", ".")
            DomeAction_List_Add_Command(Action_Command.Relay_Main_PWM2_Set, pwm_value, "", "MainWindow")
        End If
    End Sub

    Private Sub Main_Tab_Selected_IndexChanged(sender As Object, e As EventArgs) Handles Main_Tab.SelectedIndexChanged
        ' The form is repainted before the graph properties are reapplied for the newly selected
        ' tab.
        Me.Refresh()
        InternalSensors_SetGraphProperties()
    End Sub

    Private Sub Error_Label_Click(sender As Object, e As EventArgs) Handles S_Label_Error.Click
        ' Clicking the error label clears both the driver and card error numbers along with the
        ' text.
        S_Label_Error.Text = ""
        DriverError.ErrorNum = 0
        CardError.ErrorNum = 0
    End Sub

    Private Sub CurrentDomeGoToPosition_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CurrentDomeGoToPosition.SelectedIndexChanged
        ' Selecting an entry sends its text to GoToList under the current script name.
        GoToList(CurrentDomeGoToPosition.Text, m_ScriptName)
    End Sub

    Private Sub Button_Clean_Command_List_Click(sender As Object, e As EventArgs) Handles Button_Clean_Command_List.Click
        ' Both the visible monitor list and the underlying command log are cleared, so the two
        ' stay consistent.
        ListBox_Command_Monitor.Items.Clear()
        DomeAction_List_Log.Clear()
    End Sub

    Private Sub Button_CloudSensor_Statistic_Click(sender As Object, e As EventArgs) Handles Button_CloudSensor_Statistic.Click
        ' The statistics are rebuilt before being displayed, so the labels show freshly computed
        ' percentages.
        m_cloud_sensor_statistic.Make_Statistic()
        Display_Cloud_Sensor_Statistic()
    End Sub

    '=============================================
    '=============================================
    '
    '           DISPLAY TIPS
    '
    '=============================================
    '=============================================
    Public Sub Display_Tips_On(ByVal sender As Object, ByVal e As System.EventArgs)


        ' With quick help turned off in settings, any open help window is closed and nothing new
        ' is shown.
        If My.Settings.Def_Quick_Help_On_Off = False Then
            If quick_Help_Form IsNot Nothing Then quick_Help_Form.Close()
            Exit Sub
        End If

        ' The help title comes from the control's name through late binding: underscores become
        ' spaces and "Button" is removed, so "Button_Open_Shutter" becomes " Open Shutter". The
        ' body is the control's tooltip text.
        Dim st As String = ToolTip1.GetToolTip(sender)
        Dim temp As Object = sender.name.replace("_", " ")
        temp = temp.replace("Button", "")

        My_Quick_Help_Window(temp, st, Me)
    End Sub

    Public Sub Display_Tips_Off(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub MiveViaMain_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Keeps the quick-help window docked to the main form's right edge, at the same top
        ' coordinate, while the form is moved.
        If quick_Help_Form IsNot Nothing Then
            Dim helpLocation As New System.Drawing.Point()
            helpLocation = Me.Location
            helpLocation.X += Me.Width
            quick_Help_Form.Location = helpLocation

        End If
    End Sub


End Class
