Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Def_SQM_Log_Sep_Decimal.Text = "."
        Me.Def_SQM_Log_Sep_Decimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_SQM_Log_Sep_Decimal, "Decimal symbol separator in log")
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(295, 68)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(26, 13)
        Me.Label121.TabIndex = 67
        Me.Label121.Text = "List:"
        Me.Label152.AutoSize = True
        Me.Label152.Location = New System.Drawing.Point(7, 36)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(93, 26)
        Me.Label152.TabIndex = 71
        Me.Label152.Text = "Sky Quality Meter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status File Name"
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(138, 67)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(48, 13)
        Me.Label119.TabIndex = 67
        Me.Label119.Text = "Decimal:"
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(219, 68)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(39, 13)
        Me.Label120.TabIndex = 67
        Me.Label120.Text = "Group:"
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Use_Separators_For_Weather)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_Log_Sep_List)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_CurrentData_FileName)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label92)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_Log_Sep_Group)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Button_Select_Current_Wether_FileName)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_StationType)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Def_Weather_Log_Sep_Decimal)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label93)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label118)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label115)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label116)
        Me.GroupBox_WeatherStation.Controls.Add(Me.Label117)
        Me.GroupBox_WeatherStation.Location = New System.Drawing.Point(8, 118)
        Me.GroupBox_WeatherStation.Name = "GroupBox_WeatherStation"
        Me.GroupBox_WeatherStation.Size = New System.Drawing.Size(470, 92)
        Me.GroupBox_WeatherStation.TabIndex = 73
        Me.GroupBox_WeatherStation.TabStop = False
        Me.GroupBox_WeatherStation.Text = "Weather Station Config"
        Me.ToolTip1.SetToolTip(Me.GroupBox_WeatherStation, "Select weather station type and log file name")
        Me.Def_Use_Separators_For_Weather.AutoSize = True
        Me.Def_Use_Separators_For_Weather.Location = New System.Drawing.Point(358, 65)
        Me.Def_Use_Separators_For_Weather.Name = "Def_Use_Separators_For_Weather"
        Me.Def_Use_Separators_For_Weather.Size = New System.Drawing.Size(54, 17)
        Me.Def_Use_Separators_For_Weather.TabIndex = 69
        Me.Def_Use_Separators_For_Weather.Text = "Use It"
        Me.ToolTip1.SetToolTip(Me.Def_Use_Separators_For_Weather, "Use custom separators for this log")
        Me.Def_Use_Separators_For_Weather.UseVisualStyleBackColor = True
        Me.Def_Weather_Log_Sep_List.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_Weather_Log_Sep_List.Location = New System.Drawing.Point(327, 62)
        Me.Def_Weather_Log_Sep_List.Name = "Def_Weather_Log_Sep_List"
        Me.Def_Weather_Log_Sep_List.Size = New System.Drawing.Size(20, 23)
        Me.Def_Weather_Log_Sep_List.TabIndex = 68
        Me.Def_Weather_Log_Sep_List.Text = ";"
        Me.Def_Weather_Log_Sep_List.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_Weather_Log_Sep_List, "List separator in log")
        Me.Def_Weather_CurrentData_FileName.Location = New System.Drawing.Point(140, 40)
        Me.Def_Weather_CurrentData_FileName.Name = "Def_Weather_CurrentData_FileName"
        Me.Def_Weather_CurrentData_FileName.Size = New System.Drawing.Size(300, 20)
        Me.Def_Weather_CurrentData_FileName.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Weather_CurrentData_FileName, "select data log file for weather station" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it must be comma delimited text file")
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(10, 35)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(85, 26)
        Me.Label92.TabIndex = 5
        Me.Label92.Text = "Current Weather" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Def_Weather_Log_Sep_Group.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_Weather_Log_Sep_Group.Location = New System.Drawing.Point(268, 62)
        Me.Def_Weather_Log_Sep_Group.Name = "Def_Weather_Log_Sep_Group"
        Me.Def_Weather_Log_Sep_Group.Size = New System.Drawing.Size(20, 23)
        Me.Def_Weather_Log_Sep_Group.TabIndex = 68
        Me.Def_Weather_Log_Sep_Group.Text = " "
        Me.Def_Weather_Log_Sep_Group.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_Weather_Log_Sep_Group, "Digit grouping symbol in log")
        Me.Button_Select_Current_Wether_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_Current_Wether_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_Current_Wether_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_Current_Wether_FileName.Location = New System.Drawing.Point(446, 41)
        Me.Button_Select_Current_Wether_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_Current_Wether_FileName.Name = "Button_Select_Current_Wether_FileName"
        Me.Button_Select_Current_Wether_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_Current_Wether_FileName.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.Button_Select_Current_Wether_FileName, "Select current weather station data fie name")
        Me.Button_Select_Current_Wether_FileName.UseVisualStyleBackColor = True
        Me.Def_Weather_StationType.FormattingEnabled = True
        Me.Def_Weather_StationType.Items.AddRange(New Object() {"None", "MiveVia Cloud Sensor", "Heavy Weather", "HeavyWeather PRO WS 2800", "Boltwood Cloud Sensor (from current date log - eq. 2020-02-26.txt)", "Boltwood Cloud Sensor (Single Line - New Format)", "AAG CloudWatcher", "AAG Solo", "Davis Vantage Pro", "Sirene", "Virtual Weather Station", "Sentinel Weather Station", "Cumulus", "MeteoBridge (RealTime.txt)", "Weather Display", "EMA", "Davis Ventage Vue (WeatherLink)", "EasyWeather v6.2", "ASCOM Observing Condition Hub", "ASCOM Open Weather Map", "WeatherLink", "SkyAlert", "Weater Underground API"})
        Me.Def_Weather_StationType.Location = New System.Drawing.Point(140, 13)
        Me.Def_Weather_StationType.Name = "Def_Weather_StationType"
        Me.Def_Weather_StationType.Size = New System.Drawing.Size(324, 21)
        Me.Def_Weather_StationType.TabIndex = 8
        Me.Def_Weather_StationType.Text = "None"
        Me.ToolTip1.SetToolTip(Me.Def_Weather_StationType, "Select weather station type")
        Me.Def_Weather_Log_Sep_Decimal.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_Weather_Log_Sep_Decimal.Location = New System.Drawing.Point(197, 62)
        Me.Def_Weather_Log_Sep_Decimal.Name = "Def_Weather_Log_Sep_Decimal"
        Me.Def_Weather_Log_Sep_Decimal.Size = New System.Drawing.Size(20, 23)
        Me.Def_Weather_Log_Sep_Decimal.TabIndex = 68
        Me.Def_Weather_Log_Sep_Decimal.Text = "."
        Me.Def_Weather_Log_Sep_Decimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_Weather_Log_Sep_Decimal, "Decimal symbol separator in log")
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(10, 16)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(111, 13)
        Me.Label93.TabIndex = 7
        Me.Label93.Text = "Weather Station Type"
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(299, 67)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(26, 13)
        Me.Label118.TabIndex = 67
        Me.Label118.Text = "List:"
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(142, 66)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(48, 13)
        Me.Label115.TabIndex = 67
        Me.Label115.Text = "Decimal:"
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(9, 66)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(58, 13)
        Me.Label116.TabIndex = 67
        Me.Label116.Text = "Separators"
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(223, 67)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(39, 13)
        Me.Label117.TabIndex = 67
        Me.Label117.Text = "Group:"
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Use_Separators_For_CloudSensor)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_CloudSensor_Log_Sep_List)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_AllSky_Archive)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_CloudSensor_Log_Sep_Group)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_Current_Sky_Condition_Log_Filename)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_CloudSensor_Log_Sep_Decimal)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label114)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label90)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label112)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_AllSky_Camera_Ip_Address)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label113)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Button_Select_CloudSensor_Status_FileName)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label102)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label91)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Def_Weather_CloudSensor_Type)
        Me.GroupBox_CloudSensor.Controls.Add(Me.Label95)
        Me.GroupBox_CloudSensor.Location = New System.Drawing.Point(9, 214)
        Me.GroupBox_CloudSensor.Name = "GroupBox_CloudSensor"
        Me.GroupBox_CloudSensor.Size = New System.Drawing.Size(469, 136)
        Me.GroupBox_CloudSensor.TabIndex = 72
        Me.GroupBox_CloudSensor.TabStop = False
        Me.GroupBox_CloudSensor.Text = "Cloud Sensor Config"
        Me.ToolTip1.SetToolTip(Me.GroupBox_CloudSensor, "Select Cloud Sensor station type and log file name")
        Me.Def_Use_Separators_For_CloudSensor.AutoSize = True
        Me.Def_Use_Separators_For_CloudSensor.Location = New System.Drawing.Point(358, 70)
        Me.Def_Use_Separators_For_CloudSensor.Name = "Def_Use_Separators_For_CloudSensor"
        Me.Def_Use_Separators_For_CloudSensor.Size = New System.Drawing.Size(54, 17)
        Me.Def_Use_Separators_For_CloudSensor.TabIndex = 69
        Me.Def_Use_Separators_For_CloudSensor.Text = "Use It"
        Me.ToolTip1.SetToolTip(Me.Def_Use_Separators_For_CloudSensor, "Use custom separators for this log")
        Me.Def_Use_Separators_For_CloudSensor.UseVisualStyleBackColor = True
        Me.Def_CloudSensor_Log_Sep_List.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_CloudSensor_Log_Sep_List.Location = New System.Drawing.Point(323, 66)
        Me.Def_CloudSensor_Log_Sep_List.Name = "Def_CloudSensor_Log_Sep_List"
        Me.Def_CloudSensor_Log_Sep_List.Size = New System.Drawing.Size(20, 23)
        Me.Def_CloudSensor_Log_Sep_List.TabIndex = 68
        Me.Def_CloudSensor_Log_Sep_List.Text = ";"
        Me.Def_CloudSensor_Log_Sep_List.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_CloudSensor_Log_Sep_List, "List separator in log")
        Me.Def_Weather_AllSky_Archive.AutoSize = True
        Me.Def_Weather_AllSky_Archive.Location = New System.Drawing.Point(139, 116)
        Me.Def_Weather_AllSky_Archive.Name = "Def_Weather_AllSky_Archive"
        Me.Def_Weather_AllSky_Archive.Size = New System.Drawing.Size(218, 17)
        Me.Def_Weather_AllSky_Archive.TabIndex = 76
        Me.Def_Weather_AllSky_Archive.Text = "Archive photos in the AllSky subdirectory"
        Me.Def_Weather_AllSky_Archive.UseVisualStyleBackColor = True
        Me.Def_CloudSensor_Log_Sep_Group.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_CloudSensor_Log_Sep_Group.Location = New System.Drawing.Point(264, 66)
        Me.Def_CloudSensor_Log_Sep_Group.Name = "Def_CloudSensor_Log_Sep_Group"
        Me.Def_CloudSensor_Log_Sep_Group.Size = New System.Drawing.Size(20, 23)
        Me.Def_CloudSensor_Log_Sep_Group.TabIndex = 68
        Me.Def_CloudSensor_Log_Sep_Group.Text = " "
        Me.Def_CloudSensor_Log_Sep_Group.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_CloudSensor_Log_Sep_Group, "Digit grouping symbol in log")
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Location = New System.Drawing.Point(139, 45)
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Name = "Def_Weather_Current_Sky_Condition_Log_Filename"
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.Size = New System.Drawing.Size(300, 20)
        Me.Def_Weather_Current_Sky_Condition_Log_Filename.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Def_Weather_Current_Sky_Condition_Log_Filename, "select data log file for cloud sensor " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it must be comma delimited text file")
        Me.Def_CloudSensor_Log_Sep_Decimal.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_CloudSensor_Log_Sep_Decimal.Location = New System.Drawing.Point(193, 66)
        Me.Def_CloudSensor_Log_Sep_Decimal.Name = "Def_CloudSensor_Log_Sep_Decimal"
        Me.Def_CloudSensor_Log_Sep_Decimal.Size = New System.Drawing.Size(20, 23)
        Me.Def_CloudSensor_Log_Sep_Decimal.TabIndex = 68
        Me.Def_CloudSensor_Log_Sep_Decimal.Text = "."
        Me.Def_CloudSensor_Log_Sep_Decimal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_CloudSensor_Log_Sep_Decimal, "Decimal symbol separator in log")
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(295, 71)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(26, 13)
        Me.Label114.TabIndex = 67
        Me.Label114.Text = "List:"
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(6, 89)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(123, 26)
        Me.Label90.TabIndex = 0
        Me.Label90.Text = "All Sky Camera" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ip, FileName or Directory"
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(219, 71)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(39, 13)
        Me.Label112.TabIndex = 67
        Me.Label112.Text = "Group:"
        Me.Def_Weather_AllSky_Camera_Ip_Address.Location = New System.Drawing.Point(139, 93)
        Me.Def_Weather_AllSky_Camera_Ip_Address.Name = "Def_Weather_AllSky_Camera_Ip_Address"
        Me.Def_Weather_AllSky_Camera_Ip_Address.Size = New System.Drawing.Size(300, 20)
        Me.Def_Weather_AllSky_Camera_Ip_Address.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.Def_Weather_AllSky_Camera_Ip_Address, resources.GetString("Def_Weather_AllSky_Camera_Ip_Address.ToolTip"))
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(5, 70)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(58, 13)
        Me.Label113.TabIndex = 67
        Me.Label113.Text = "Separators"
        Me.Button_Select_CloudSensor_Status_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_CloudSensor_Status_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_CloudSensor_Status_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_CloudSensor_Status_FileName.Location = New System.Drawing.Point(445, 46)
        Me.Button_Select_CloudSensor_Status_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_CloudSensor_Status_FileName.Name = "Button_Select_CloudSensor_Status_FileName"
        Me.Button_Select_CloudSensor_Status_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_CloudSensor_Status_FileName.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.Button_Select_CloudSensor_Status_FileName, "Select Cloud Sensor log file name")
        Me.Button_Select_CloudSensor_Status_FileName.UseVisualStyleBackColor = True
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(138, 70)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(48, 13)
        Me.Label102.TabIndex = 67
        Me.Label102.Text = "Decimal:"
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(6, 42)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(110, 26)
        Me.Label91.TabIndex = 3
        Me.Label91.Text = "Current Cloud Sensor " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Def_Weather_CloudSensor_Type.FormattingEnabled = True
        Me.Def_Weather_CloudSensor_Type.Items.AddRange(New Object() {"None", "MiveVia Cloud Sensor", "Boltwood Cloud Sensor (from current date log - eq. 2020-02-26.txt)", "Boltwood Cloud Sensor (Single Line - New Format)", "AAG CloudWatcher", "AAG Solo", "EMA", "Tektite", "Virtual Weather Station", "ASCOM Observing Condition Hub", "ASCOM Open Weather Map", "SkyAlert"})
        Me.Def_Weather_CloudSensor_Type.Location = New System.Drawing.Point(140, 15)
        Me.Def_Weather_CloudSensor_Type.Name = "Def_Weather_CloudSensor_Type"
        Me.Def_Weather_CloudSensor_Type.Size = New System.Drawing.Size(323, 21)
        Me.Def_Weather_CloudSensor_Type.TabIndex = 74
        Me.Def_Weather_CloudSensor_Type.Text = "None"
        Me.ToolTip1.SetToolTip(Me.Def_Weather_CloudSensor_Type, "Select cloud sensor type")
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(6, 15)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(70, 26)
        Me.Label95.TabIndex = 75
        Me.Label95.Text = "Cloud Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Station Type"
        Me.WWW.Controls.Add(Me.GroupBox11)
        Me.WWW.Controls.Add(Me.GroupBox13)
        Me.WWW.Location = New System.Drawing.Point(4, 22)
        Me.WWW.Name = "WWW"
        Me.WWW.Padding = New System.Windows.Forms.Padding(3)
        Me.WWW.Size = New System.Drawing.Size(487, 460)
        Me.WWW.TabIndex = 8
        Me.WWW.Text = "WWW"
        Me.WWW.UseVisualStyleBackColor = True
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_Telescope_State)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_CloudSensorData)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_WeatherData)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_DomeState_JPG)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_InternalSensors)
        Me.GroupBox11.Controls.Add(Me.Def_Ftp_Server_HTML_Export_Dome_State)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 343)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(409, 112)
        Me.GroupBox11.TabIndex = 1
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "HTML Template Export"
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Location = New System.Drawing.Point(129, 20)
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Name = "Def_Ftp_Server_HTML_Export_MaximDL_Camera_State"
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Size = New System.Drawing.Size(137, 17)
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.Text = "MaximDL Camera State"
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Location = New System.Drawing.Point(129, 43)
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Name = "Def_Ftp_Server_HTML_Export_Telescope_State"
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Size = New System.Drawing.Size(104, 17)
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.Text = "Telescope State"
        Me.Def_Ftp_Server_HTML_Export_Telescope_State.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Location = New System.Drawing.Point(274, 43)
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Name = "Def_Ftp_Server_HTML_Export_CloudSensorData"
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Size = New System.Drawing.Size(122, 17)
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.Text = "Cloud Sensor Status"
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_WeatherData.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Location = New System.Drawing.Point(274, 20)
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Name = "Def_Ftp_Server_HTML_Export_WeatherData"
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Size = New System.Drawing.Size(136, 17)
        Me.Def_Ftp_Server_HTML_Export_WeatherData.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_WeatherData.Text = "Weather Station Status"
        Me.Def_Ftp_Server_HTML_Export_WeatherData.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Location = New System.Drawing.Point(274, 66)
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Name = "Def_Ftp_Server_HTML_Export_SkyCondition_JPG"
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Size = New System.Drawing.Size(105, 17)
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.Text = "SkyCondition.jpg"
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Location = New System.Drawing.Point(129, 66)
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Name = "Def_Ftp_Server_HTML_Export_DomeRadar_JPG"
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Size = New System.Drawing.Size(100, 17)
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.Text = "DomeRadar.jpg"
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Location = New System.Drawing.Point(6, 66)
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Name = "Def_Ftp_Server_HTML_Export_DomeState_JPG"
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Size = New System.Drawing.Size(96, 17)
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.Text = "DomeState.jpg"
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Location = New System.Drawing.Point(6, 43)
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Name = "Def_Ftp_Server_HTML_Export_InternalSensors"
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Size = New System.Drawing.Size(127, 17)
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.Text = "Card Internal Sensors"
        Me.Def_Ftp_Server_HTML_Export_InternalSensors.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_HTML_Export_Dome_State.AutoSize = True
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Location = New System.Drawing.Point(7, 20)
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Name = "Def_Ftp_Server_HTML_Export_Dome_State"
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Size = New System.Drawing.Size(80, 17)
        Me.Def_Ftp_Server_HTML_Export_Dome_State.TabIndex = 0
        Me.Def_Ftp_Server_HTML_Export_Dome_State.Text = "Dome state"
        Me.Def_Ftp_Server_HTML_Export_Dome_State.UseVisualStyleBackColor = True
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Enable)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Html_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Command_Proccesor)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Enable_Current_Dome_Status)
        Me.GroupBox13.Controls.Add(Me.Label201)
        Me.GroupBox13.Controls.Add(Me.Label159)
        Me.GroupBox13.Controls.Add(Me.Label204)
        Me.GroupBox13.Controls.Add(Me.Label203)
        Me.GroupBox13.Controls.Add(Me.Label202)
        Me.GroupBox13.Controls.Add(Me.Label192)
        Me.GroupBox13.Controls.Add(Me.Label190)
        Me.GroupBox13.Controls.Add(Me.Label191)
        Me.GroupBox13.Controls.Add(Me.Label148)
        Me.GroupBox13.Controls.Add(Me.Label158)
        Me.GroupBox13.Controls.Add(Me.Label111)
        Me.GroupBox13.Controls.Add(Me.Label189)
        Me.GroupBox13.Controls.Add(Me.Label_Def_Ftp_Server_Address)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Html_Export)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Command_Proccesor)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Loop_Current_Dome_Status)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Password)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_MaximDL_Photo_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_HTML_Template_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Current_Dome_Status_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Command_FileName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_UserName)
        Me.GroupBox13.Controls.Add(Me.Def_Ftp_Server_Address)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(408, 331)
        Me.GroupBox13.TabIndex = 0
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "FTP / HTTP Server Parameters"
        Me.ToolTip1.SetToolTip(Me.GroupBox13, "Driver can send card and observatory status to you WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Typical template files you can finde in /DomeState subdirect" & _
        "ory")
        Me.Def_Ftp_Enable.AutoSize = True
        Me.Def_Ftp_Enable.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Def_Ftp_Enable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Ftp_Enable.Location = New System.Drawing.Point(260, 140)
        Me.Def_Ftp_Enable.Name = "Def_Ftp_Enable"
        Me.Def_Ftp_Enable.Size = New System.Drawing.Size(87, 17)
        Me.Def_Ftp_Enable.TabIndex = 7
        Me.Def_Ftp_Enable.Text = "Ftp Enable"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Enable, "Global enable/disable FTP operation")
        Me.Def_Ftp_Enable.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.AutoSize = True
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Location = New System.Drawing.Point(333, 274)
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Name = "Def_Ftp_Server_Enable_MaximDL_Photo_Export"
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export, "Enable upload active MaximDL doc to your WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_Enable_Html_Export.AutoSize = True
        Me.Def_Ftp_Server_Enable_Html_Export.Location = New System.Drawing.Point(333, 239)
        Me.Def_Ftp_Server_Enable_Html_Export.Name = "Def_Ftp_Server_Enable_Html_Export"
        Me.Def_Ftp_Server_Enable_Html_Export.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Html_Export.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Html_Export, "Enable upload HTML page with observatory status")
        Me.Def_Ftp_Server_Enable_Html_Export.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_Enable_Command_Proccesor.AutoSize = True
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Location = New System.Drawing.Point(333, 203)
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Name = "Def_Ftp_Server_Enable_Command_Proccesor"
        Me.Def_Ftp_Server_Enable_Command_Proccesor.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Command_Proccesor.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Command_Proccesor, "Enable procces Command from WWW page")
        Me.Def_Ftp_Server_Enable_Command_Proccesor.UseVisualStyleBackColor = True
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.AutoSize = True
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Location = New System.Drawing.Point(333, 168)
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Name = "Def_Ftp_Server_Enable_Current_Dome_Status"
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.Size = New System.Drawing.Size(15, 14)
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Enable_Current_Dome_Status, "Enable Current Observatory Status upload to WWW server")
        Me.Def_Ftp_Server_Enable_Current_Dome_Status.UseVisualStyleBackColor = True
        Me.Label201.AutoSize = True
        Me.Label201.Location = New System.Drawing.Point(359, 120)
        Me.Label201.Name = "Label201"
        Me.Label201.Size = New System.Drawing.Size(31, 13)
        Me.Label201.TabIndex = 5
        Me.Label201.Text = "Loop"
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(318, 120)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(40, 13)
        Me.Label159.TabIndex = 5
        Me.Label159.Text = "Enable"
        Me.Label204.AutoSize = True
        Me.Label204.Location = New System.Drawing.Point(391, 275)
        Me.Label204.Name = "Label204"
        Me.Label204.Size = New System.Drawing.Size(12, 13)
        Me.Label204.TabIndex = 4
        Me.Label204.Text = "s"
        Me.Label203.AutoSize = True
        Me.Label203.Location = New System.Drawing.Point(391, 240)
        Me.Label203.Name = "Label203"
        Me.Label203.Size = New System.Drawing.Size(12, 13)
        Me.Label203.TabIndex = 4
        Me.Label203.Text = "s"
        Me.Label202.AutoSize = True
        Me.Label202.Location = New System.Drawing.Point(391, 207)
        Me.Label202.Name = "Label202"
        Me.Label202.Size = New System.Drawing.Size(12, 13)
        Me.Label202.TabIndex = 4
        Me.Label202.Text = "s"
        Me.Label192.AutoSize = True
        Me.Label192.Location = New System.Drawing.Point(391, 169)
        Me.Label192.Name = "Label192"
        Me.Label192.Size = New System.Drawing.Size(12, 13)
        Me.Label192.TabIndex = 4
        Me.Label192.Text = "s"
        Me.Label190.AutoSize = True
        Me.Label190.Location = New System.Drawing.Point(10, 79)
        Me.Label190.Name = "Label190"
        Me.Label190.Size = New System.Drawing.Size(53, 13)
        Me.Label190.TabIndex = 4
        Me.Label190.Text = "Password"
        Me.Label191.AutoSize = True
        Me.Label191.Location = New System.Drawing.Point(9, 274)
        Me.Label191.Name = "Label191"
        Me.Label191.Size = New System.Drawing.Size(82, 26)
        Me.Label191.TabIndex = 3
        Me.Label191.Text = "MaximDL Photo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label148.AutoSize = True
        Me.Label148.Location = New System.Drawing.Point(9, 239)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(87, 26)
        Me.Label148.TabIndex = 3
        Me.Label148.Text = "HTML Template " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label158.AutoSize = True
        Me.Label158.Location = New System.Drawing.Point(9, 168)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(77, 26)
        Me.Label158.TabIndex = 3
        Me.Label158.Text = "Current Status " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name"
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(10, 203)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(57, 26)
        Me.Label111.TabIndex = 3
        Me.Label111.Text = "Command " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "File Name"
        Me.Label189.AutoSize = True
        Me.Label189.Location = New System.Drawing.Point(10, 51)
        Me.Label189.Name = "Label189"
        Me.Label189.Size = New System.Drawing.Size(60, 13)
        Me.Label189.TabIndex = 3
        Me.Label189.Text = "User Name"
        Me.Label_Def_Ftp_Server_Address.AutoSize = True
        Me.Label_Def_Ftp_Server_Address.Location = New System.Drawing.Point(10, 22)
        Me.Label_Def_Ftp_Server_Address.Name = "Label_Def_Ftp_Server_Address"
        Me.Label_Def_Ftp_Server_Address.Size = New System.Drawing.Size(73, 26)
        Me.Label_Def_Ftp_Server_Address.TabIndex = 2
        Me.Label_Def_Ftp_Server_Address.Text = "Ftp Server " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Address (URI)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Location = New System.Drawing.Point(362, 271)
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Name = "Def_Ftp_Server_Loop_MaximDL_Photo_Export"
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.TabIndex = 1
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export, "The time interval between successive uploads.")
        Me.Def_Ftp_Server_Loop_Html_Export.Location = New System.Drawing.Point(362, 236)
        Me.Def_Ftp_Server_Loop_Html_Export.Name = "Def_Ftp_Server_Loop_Html_Export"
        Me.Def_Ftp_Server_Loop_Html_Export.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Html_Export.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Html_Export.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Html_Export, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "updates the HTML status file " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on WWW server")
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Location = New System.Drawing.Point(362, 203)
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Name = "Def_Ftp_Server_Loop_Command_Proccesor"
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Command_Proccesor.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Command_Proccesor.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Command_Proccesor, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "reading and proccesing  commands " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from WWW serwer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Location = New System.Drawing.Point(362, 165)
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Name = "Def_Ftp_Server_Loop_Current_Dome_Status"
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Size = New System.Drawing.Size(23, 20)
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.TabIndex = 1
        Me.Def_Ftp_Server_Loop_Current_Dome_Status.Text = "60"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Loop_Current_Dome_Status, "The time interval between successive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "updates the status file on the WWW server")
        Me.Def_Ftp_Server_Password.Location = New System.Drawing.Point(103, 76)
        Me.Def_Ftp_Server_Password.Name = "Def_Ftp_Server_Password"
        Me.Def_Ftp_Server_Password.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_Password.TabIndex = 1
        Me.Def_Ftp_Server_Password.Text = "YourPassword"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Password, "Your password")
        Me.Def_Ftp_Server_Password.UseSystemPasswordChar = True
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Location = New System.Drawing.Point(103, 271)
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Name = "Def_Ftp_Server_MaximDL_Photo_FileName"
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.TabIndex = 1
        Me.Def_Ftp_Server_MaximDL_Photo_FileName.Text = "MaximDL_Last_Photo.jpg"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_MaximDL_Photo_FileName, "File with the active document opened into MaximDL." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This file will be uploaded to your WWW serve" & _
        "r into jpg file format.")
        Me.Def_Ftp_Server_HTML_Template_FileName.Location = New System.Drawing.Point(103, 236)
        Me.Def_Ftp_Server_HTML_Template_FileName.Name = "Def_Ftp_Server_HTML_Template_FileName"
        Me.Def_Ftp_Server_HTML_Template_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_HTML_Template_FileName.TabIndex = 1
        Me.Def_Ftp_Server_HTML_Template_FileName.Text = "Temlate_Observatory_Page.html"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_HTML_Template_FileName, resources.GetString("Def_Ftp_Server_HTML_Template_FileName.ToolTip"))
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Location = New System.Drawing.Point(103, 165)
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Name = "Def_Ftp_Server_Current_Dome_Status_FileName"
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.TabIndex = 1
        Me.Def_Ftp_Server_Current_Dome_Status_FileName.Text = "CurrentDomeStatus.txt"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Current_Dome_Status_FileName, "File with the current status data of the observatory." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This file wil be uploaded to your WWW server." & _
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Ftp_Server_Command_FileName.Location = New System.Drawing.Point(103, 200)
        Me.Def_Ftp_Server_Command_FileName.Name = "Def_Ftp_Server_Command_FileName"
        Me.Def_Ftp_Server_Command_FileName.Size = New System.Drawing.Size(221, 20)
        Me.Def_Ftp_Server_Command_FileName.TabIndex = 1
        Me.Def_Ftp_Server_Command_FileName.Text = "WWW_Command_Log.txt"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Command_FileName, "File with dome commands " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "generated by WWW server." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "This file will be downloaded " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from your WWW server and proccesed by driver.")
        Me.Def_Ftp_Server_UserName.Location = New System.Drawing.Point(103, 48)
        Me.Def_Ftp_Server_UserName.Name = "Def_Ftp_Server_UserName"
        Me.Def_Ftp_Server_UserName.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_UserName.TabIndex = 1
        Me.Def_Ftp_Server_UserName.Text = "YourUserName"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_UserName, "Your user name")
        Me.Def_Ftp_Server_Address.Location = New System.Drawing.Point(103, 19)
        Me.Def_Ftp_Server_Address.Name = "Def_Ftp_Server_Address"
        Me.Def_Ftp_Server_Address.Size = New System.Drawing.Size(299, 20)
        Me.Def_Ftp_Server_Address.TabIndex = 1
        Me.Def_Ftp_Server_Address.Text = "ftp://ftp.YourServerName.com/Directory/"
        Me.ToolTip1.SetToolTip(Me.Def_Ftp_Server_Address, "for eq: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ftp://ftp.FtpServerAddress.com/Directory/" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "c:\MiveVia\DomeStatus_O" & _
                "ut\" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\\Dome\MiveVia\DomeStarus_Out\")
        Me.Daily.Controls.Add(Me.GroupBox17)
        Me.Daily.Controls.Add(Me.GroupBox21)
        Me.Daily.Controls.Add(Me.GroupBox16)
        Me.Daily.Controls.Add(Me.GroupBox_Daily_Finish)
        Me.Daily.Controls.Add(Me.Label215)
        Me.Daily.Controls.Add(Me.Label212)
        Me.Daily.Controls.Add(Me.GroupBox_Daily_Start)
        Me.Daily.Location = New System.Drawing.Point(4, 22)
        Me.Daily.Name = "Daily"
        Me.Daily.Padding = New System.Windows.Forms.Padding(3)
        Me.Daily.Size = New System.Drawing.Size(487, 460)
        Me.Daily.TabIndex = 9
        Me.Daily.Text = "Daily Operations"
        Me.Daily.UseVisualStyleBackColor = True
        Me.GroupBox17.Controls.Add(Me.Def_Daily_Activate_Daily_Scripts)
        Me.GroupBox17.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(409, 48)
        Me.GroupBox17.TabIndex = 7
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Daily Scripts"
        Me.ToolTip1.SetToolTip(Me.GroupBox17, resources.GetString("GroupBox17.ToolTip"))
        Me.Def_Daily_Activate_Daily_Scripts.AutoSize = True
        Me.Def_Daily_Activate_Daily_Scripts.Location = New System.Drawing.Point(6, 19)
        Me.Def_Daily_Activate_Daily_Scripts.Name = "Def_Daily_Activate_Daily_Scripts"
        Me.Def_Daily_Activate_Daily_Scripts.Size = New System.Drawing.Size(120, 17)
        Me.Def_Daily_Activate_Daily_Scripts.TabIndex = 6
        Me.Def_Daily_Activate_Daily_Scripts.Text = "Enable Daily Scripts"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Activate_Daily_Scripts, "Enable or disable daily scripts exeqution")
        Me.Def_Daily_Activate_Daily_Scripts.UseVisualStyleBackColor = True
        Me.GroupBox21.Controls.Add(Me.Planet_AZ_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_DEC_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_Set_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_ALT_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_RA_Label)
        Me.GroupBox21.Controls.Add(Me.Planet_Rise_Label)
        Me.GroupBox21.Controls.Add(Me.Label218)
        Me.GroupBox21.Controls.Add(Me.Label217)
        Me.GroupBox21.Controls.Add(Me.Label216)
        Me.GroupBox21.Controls.Add(Me.Label208)
        Me.GroupBox21.Controls.Add(Me.Label207)
        Me.GroupBox21.Controls.Add(Me.Label206)
        Me.GroupBox21.Controls.Add(Me.Def_Daily_Telescope_Slew_To_Object)
        Me.GroupBox21.Controls.Add(Me.Label209)
        Me.GroupBox21.Controls.Add(Me.Def_Daily_Object_Selector)
        Me.GroupBox21.Location = New System.Drawing.Point(202, 185)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(214, 188)
        Me.GroupBox21.TabIndex = 4
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Object"
        Me.ToolTip1.SetToolTip(Me.GroupBox21, "Calculate Sun or Moon " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "rise/set time and position.")
        Me.Planet_AZ_Label.AutoSize = True
        Me.Planet_AZ_Label.Location = New System.Drawing.Point(147, 163)
        Me.Planet_AZ_Label.Name = "Planet_AZ_Label"
        Me.Planet_AZ_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_AZ_Label.TabIndex = 7
        Me.Planet_AZ_Label.Text = "00:00:00"
        Me.Planet_DEC_Label.AutoSize = True
        Me.Planet_DEC_Label.Location = New System.Drawing.Point(147, 133)
        Me.Planet_DEC_Label.Name = "Planet_DEC_Label"
        Me.Planet_DEC_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_DEC_Label.TabIndex = 7
        Me.Planet_DEC_Label.Text = "00:00:00"
        Me.Planet_Set_Label.AutoSize = True
        Me.Planet_Set_Label.Location = New System.Drawing.Point(147, 58)
        Me.Planet_Set_Label.Name = "Planet_Set_Label"
        Me.Planet_Set_Label.Size = New System.Drawing.Size(34, 13)
        Me.Planet_Set_Label.TabIndex = 7
        Me.Planet_Set_Label.Text = "00:00"
        Me.Planet_ALT_Label.AutoSize = True
        Me.Planet_ALT_Label.Location = New System.Drawing.Point(57, 163)
        Me.Planet_ALT_Label.Name = "Planet_ALT_Label"
        Me.Planet_ALT_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_ALT_Label.TabIndex = 7
        Me.Planet_ALT_Label.Text = "00:00:00"
        Me.Planet_RA_Label.AutoSize = True
        Me.Planet_RA_Label.Location = New System.Drawing.Point(57, 133)
        Me.Planet_RA_Label.Name = "Planet_RA_Label"
        Me.Planet_RA_Label.Size = New System.Drawing.Size(49, 13)
        Me.Planet_RA_Label.TabIndex = 7
        Me.Planet_RA_Label.Text = "00:00:00"
        Me.Planet_Rise_Label.AutoSize = True
        Me.Planet_Rise_Label.Location = New System.Drawing.Point(57, 58)
        Me.Planet_Rise_Label.Name = "Planet_Rise_Label"
        Me.Planet_Rise_Label.Size = New System.Drawing.Size(34, 13)
        Me.Planet_Rise_Label.TabIndex = 7
        Me.Planet_Rise_Label.Text = "00:00"
        Me.Label218.AutoSize = True
        Me.Label218.Location = New System.Drawing.Point(57, 151)
        Me.Label218.Name = "Label218"
        Me.Label218.Size = New System.Drawing.Size(27, 13)
        Me.Label218.TabIndex = 7
        Me.Label218.Text = "ALT"
        Me.Label217.AutoSize = True
        Me.Label217.Location = New System.Drawing.Point(147, 150)
        Me.Label217.Name = "Label217"
        Me.Label217.Size = New System.Drawing.Size(21, 13)
        Me.Label217.TabIndex = 7
        Me.Label217.Text = "AZ"
        Me.Label216.AutoSize = True
        Me.Label216.Location = New System.Drawing.Point(57, 121)
        Me.Label216.Name = "Label216"
        Me.Label216.Size = New System.Drawing.Size(22, 13)
        Me.Label216.TabIndex = 7
        Me.Label216.Text = "RA"
        Me.Label208.AutoSize = True
        Me.Label208.Location = New System.Drawing.Point(147, 120)
        Me.Label208.Name = "Label208"
        Me.Label208.Size = New System.Drawing.Size(29, 13)
        Me.Label208.TabIndex = 7
        Me.Label208.Text = "DEC"
        Me.Label207.AutoSize = True
        Me.Label207.Location = New System.Drawing.Point(57, 45)
        Me.Label207.Name = "Label207"
        Me.Label207.Size = New System.Drawing.Size(34, 13)
        Me.Label207.TabIndex = 7
        Me.Label207.Text = "Raise"
        Me.Label206.AutoSize = True
        Me.Label206.Location = New System.Drawing.Point(147, 45)
        Me.Label206.Name = "Label206"
        Me.Label206.Size = New System.Drawing.Size(23, 13)
        Me.Label206.TabIndex = 7
        Me.Label206.Text = "Set"
        Me.Def_Daily_Telescope_Slew_To_Object.AutoSize = True
        Me.Def_Daily_Telescope_Slew_To_Object.Location = New System.Drawing.Point(8, 87)
        Me.Def_Daily_Telescope_Slew_To_Object.Name = "Def_Daily_Telescope_Slew_To_Object"
        Me.Def_Daily_Telescope_Slew_To_Object.Size = New System.Drawing.Size(149, 30)
        Me.Def_Daily_Telescope_Slew_To_Object.TabIndex = 6
        Me.Def_Daily_Telescope_Slew_To_Object.Text = "Slew Telescope to object " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when script start"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Telescope_Slew_To_Object, "Enable slew telescope to the Sun or Moon position")
        Me.Def_Daily_Telescope_Slew_To_Object.UseVisualStyleBackColor = True
        Me.Label209.AutoSize = True
        Me.Label209.Location = New System.Drawing.Point(3, 22)
        Me.Label209.Name = "Label209"
        Me.Label209.Size = New System.Drawing.Size(37, 13)
        Me.Label209.TabIndex = 0
        Me.Label209.Text = "Select"
        Me.Def_Daily_Object_Selector.FormattingEnabled = True
        Me.Def_Daily_Object_Selector.Items.AddRange(New Object() {"Sun", "Moon"})
        Me.Def_Daily_Object_Selector.Location = New System.Drawing.Point(60, 19)
        Me.Def_Daily_Object_Selector.Name = "Def_Daily_Object_Selector"
        Me.Def_Daily_Object_Selector.Size = New System.Drawing.Size(131, 21)
        Me.Def_Daily_Object_Selector.TabIndex = 2
        Me.Def_Daily_Object_Selector.Text = "Sun"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Object_Selector, "Select object (Sun or Moon) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for calculate exequte time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Daily_Start and" & _
        " Daily_Finish scripts")
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Sunday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Saturday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Friday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Thursday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Wednesday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Tuesday)
        Me.GroupBox16.Controls.Add(Me.Def_Daily_Day_Monday)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 185)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(190, 188)
        Me.GroupBox16.TabIndex = 5
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Period"
        Me.ToolTip1.SetToolTip(Me.GroupBox16, "Run scripts only on selected week days")
        Me.Def_Daily_Day_Sunday.AutoSize = True
        Me.Def_Daily_Day_Sunday.Location = New System.Drawing.Point(6, 156)
        Me.Def_Daily_Day_Sunday.Name = "Def_Daily_Day_Sunday"
        Me.Def_Daily_Day_Sunday.Size = New System.Drawing.Size(62, 17)
        Me.Def_Daily_Day_Sunday.TabIndex = 6
        Me.Def_Daily_Day_Sunday.Text = "Sunday"
        Me.Def_Daily_Day_Sunday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Saturday.AutoSize = True
        Me.Def_Daily_Day_Saturday.Location = New System.Drawing.Point(6, 133)
        Me.Def_Daily_Day_Saturday.Name = "Def_Daily_Day_Saturday"
        Me.Def_Daily_Day_Saturday.Size = New System.Drawing.Size(68, 17)
        Me.Def_Daily_Day_Saturday.TabIndex = 6
        Me.Def_Daily_Day_Saturday.Text = "Saturday"
        Me.Def_Daily_Day_Saturday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Friday.AutoSize = True
        Me.Def_Daily_Day_Friday.Location = New System.Drawing.Point(6, 110)
        Me.Def_Daily_Day_Friday.Name = "Def_Daily_Day_Friday"
        Me.Def_Daily_Day_Friday.Size = New System.Drawing.Size(54, 17)
        Me.Def_Daily_Day_Friday.TabIndex = 6
        Me.Def_Daily_Day_Friday.Text = "Friday"
        Me.Def_Daily_Day_Friday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Thursday.AutoSize = True
        Me.Def_Daily_Day_Thursday.Location = New System.Drawing.Point(6, 87)
        Me.Def_Daily_Day_Thursday.Name = "Def_Daily_Day_Thursday"
        Me.Def_Daily_Day_Thursday.Size = New System.Drawing.Size(70, 17)
        Me.Def_Daily_Day_Thursday.TabIndex = 6
        Me.Def_Daily_Day_Thursday.Text = "Thursday"
        Me.Def_Daily_Day_Thursday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Wednesday.AutoSize = True
        Me.Def_Daily_Day_Wednesday.Location = New System.Drawing.Point(6, 64)
        Me.Def_Daily_Day_Wednesday.Name = "Def_Daily_Day_Wednesday"
        Me.Def_Daily_Day_Wednesday.Size = New System.Drawing.Size(83, 17)
        Me.Def_Daily_Day_Wednesday.TabIndex = 6
        Me.Def_Daily_Day_Wednesday.Text = "Wednesday"
        Me.Def_Daily_Day_Wednesday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Tuesday.AutoSize = True
        Me.Def_Daily_Day_Tuesday.Location = New System.Drawing.Point(6, 41)
        Me.Def_Daily_Day_Tuesday.Name = "Def_Daily_Day_Tuesday"
        Me.Def_Daily_Day_Tuesday.Size = New System.Drawing.Size(67, 17)
        Me.Def_Daily_Day_Tuesday.TabIndex = 6
        Me.Def_Daily_Day_Tuesday.Text = "Tuesday"
        Me.Def_Daily_Day_Tuesday.UseVisualStyleBackColor = True
        Me.Def_Daily_Day_Monday.AutoSize = True
        Me.Def_Daily_Day_Monday.Location = New System.Drawing.Point(6, 18)
        Me.Def_Daily_Day_Monday.Name = "Def_Daily_Day_Monday"
        Me.Def_Daily_Day_Monday.Size = New System.Drawing.Size(64, 17)
        Me.Def_Daily_Day_Monday.TabIndex = 6
        Me.Def_Daily_Day_Monday.Text = "Monday"
        Me.Def_Daily_Day_Monday.UseVisualStyleBackColor = True
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_Script_Was_Rised)
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Object_Set)
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Time)
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Label210)
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Object_Set_Offset)
        Me.GroupBox_Daily_Finish.Controls.Add(Me.Def_Daily_Finish_On_Time_Offset)
        Me.GroupBox_Daily_Finish.Location = New System.Drawing.Point(202, 80)
        Me.GroupBox_Daily_Finish.Name = "GroupBox_Daily_Finish"
        Me.GroupBox_Daily_Finish.Size = New System.Drawing.Size(213, 99)
        Me.GroupBox_Daily_Finish.TabIndex = 2
        Me.GroupBox_Daily_Finish.TabStop = False
        Me.GroupBox_Daily_Finish.Text = "Finish"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Daily_Finish, "Start Daily_Finish on time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or on Sun/Moon set  time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Daily_Finish_Script_Was_Rised.AutoSize = True
        Me.Def_Daily_Finish_Script_Was_Rised.Location = New System.Drawing.Point(6, 76)
        Me.Def_Daily_Finish_Script_Was_Rised.Name = "Def_Daily_Finish_Script_Was_Rised"
        Me.Def_Daily_Finish_Script_Was_Rised.Size = New System.Drawing.Size(183, 17)
        Me.Def_Daily_Finish_Script_Was_Rised.TabIndex = 6
        Me.Def_Daily_Finish_Script_Was_Rised.Text = "Daily Finish script was rised today"
        Me.Def_Daily_Finish_Script_Was_Rised.UseVisualStyleBackColor = True
        Me.Def_Daily_Finish_On_Object_Set.AutoSize = True
        Me.Def_Daily_Finish_On_Object_Set.Location = New System.Drawing.Point(6, 44)
        Me.Def_Daily_Finish_On_Object_Set.Name = "Def_Daily_Finish_On_Object_Set"
        Me.Def_Daily_Finish_On_Object_Set.Size = New System.Drawing.Size(89, 17)
        Me.Def_Daily_Finish_On_Object_Set.TabIndex = 8
        Me.Def_Daily_Finish_On_Object_Set.Text = "On object set"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Finish_On_Object_Set, "Exequte script on object set")
        Me.Def_Daily_Finish_On_Object_Set.UseVisualStyleBackColor = True
        Me.Def_Daily_Finish_On_Time.AutoSize = True
        Me.Def_Daily_Finish_On_Time.Location = New System.Drawing.Point(6, 21)
        Me.Def_Daily_Finish_On_Time.Name = "Def_Daily_Finish_On_Time"
        Me.Def_Daily_Finish_On_Time.Size = New System.Drawing.Size(66, 17)
        Me.Def_Daily_Finish_On_Time.TabIndex = 8
        Me.Def_Daily_Finish_On_Time.Text = "On Time"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Finish_On_Time, "Exequte script on selected time")
    End Sub

End Class
