Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
    
        Me.Label182.AutoSize = True
        Me.Label182.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label182.ForeColor = System.Drawing.Color.Black
        Me.Label182.Location = New System.Drawing.Point(90, 121)
        Me.Label182.Name = "Label182"
        Me.Label182.Size = New System.Drawing.Size(15, 13)
        Me.Label182.TabIndex = 97
        Me.Label182.Text = "S"
        Me.ToolTip1.SetToolTip(Me.Label182, "South =180°")
        '
        'Def_SideOfPier_Diagram_Part_C
        '
        Me.Def_SideOfPier_Diagram_Part_C.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_C.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_C.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_C.Location = New System.Drawing.Point(102, 54)
        Me.Def_SideOfPier_Diagram_Part_C.Name = "Def_SideOfPier_Diagram_Part_C"
        Me.Def_SideOfPier_Diagram_Part_C.Size = New System.Drawing.Size(37, 21)
        Me.Def_SideOfPier_Diagram_Part_C.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_C.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_C, "Select SideOfPier for part of the sky")
        '
        'Label186
        '
        Me.Label186.AutoSize = True
        Me.Label186.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label186.Location = New System.Drawing.Point(109, 108)
        Me.Label186.Name = "Label186"
        Me.Label186.Size = New System.Drawing.Size(14, 13)
        Me.Label186.TabIndex = 97
        Me.Label186.Text = "A"
        Me.ToolTip1.SetToolTip(Me.Label186, "Part of the Sky = A")
        '
        'Label181
        '
        Me.Label181.AutoSize = True
        Me.Label181.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label181.ForeColor = System.Drawing.Color.Black
        Me.Label181.Location = New System.Drawing.Point(89, 20)
        Me.Label181.Name = "Label181"
        Me.Label181.Size = New System.Drawing.Size(16, 13)
        Me.Label181.TabIndex = 97
        Me.Label181.Text = "N"
        Me.ToolTip1.SetToolTip(Me.Label181, "North = 0°")
        '
        'Def_SideOfPier_Diagram_Part_A
        '
        Me.Def_SideOfPier_Diagram_Part_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_A.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_A.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_A.Location = New System.Drawing.Point(103, 80)
        Me.Def_SideOfPier_Diagram_Part_A.Name = "Def_SideOfPier_Diagram_Part_A"
        Me.Def_SideOfPier_Diagram_Part_A.Size = New System.Drawing.Size(36, 21)
        Me.Def_SideOfPier_Diagram_Part_A.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_A.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_A, "Select SideOfPier for part of the sky")
        '
        'Label185
        '
        Me.Label185.AutoSize = True
        Me.Label185.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label185.Location = New System.Drawing.Point(106, 35)
        Me.Label185.Name = "Label185"
        Me.Label185.Size = New System.Drawing.Size(14, 13)
        Me.Label185.TabIndex = 97
        Me.Label185.Text = "C"
        Me.ToolTip1.SetToolTip(Me.Label185, "Part of the Sky = C")
        '
        'Def_SideOfPier_Diagram_Part_B
        '
        Me.Def_SideOfPier_Diagram_Part_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_B.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_B.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_B.Location = New System.Drawing.Point(54, 53)
        Me.Def_SideOfPier_Diagram_Part_B.Name = "Def_SideOfPier_Diagram_Part_B"
        Me.Def_SideOfPier_Diagram_Part_B.Size = New System.Drawing.Size(38, 21)
        Me.Def_SideOfPier_Diagram_Part_B.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_B.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_B, "Select SideOfPier for part of the sky")
        '
        'GroupBox_SiteInfo
        '
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label78)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Button_Set_Site_Info_Into_Scope)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Button_Get_Site_Info_From_Scope)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label43)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label39)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Elevation)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Direction)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Degrees)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Minutes)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label67)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Longitude_Seconds)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label68)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label69)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Direction)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Degrees)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Minutes)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label66)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Def_Site_Latitude_Seconds)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label65)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label64)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label71)
        Me.GroupBox_SiteInfo.Controls.Add(Me.Label70)
        Me.GroupBox_SiteInfo.Location = New System.Drawing.Point(227, 11)
        Me.GroupBox_SiteInfo.Name = "GroupBox_SiteInfo"
        Me.GroupBox_SiteInfo.Size = New System.Drawing.Size(189, 164)
        Me.GroupBox_SiteInfo.TabIndex = 92
        Me.GroupBox_SiteInfo.TabStop = False
        Me.GroupBox_SiteInfo.Text = "Site Info"
        Me.ToolTip1.SetToolTip(Me.GroupBox_SiteInfo, "Site latitude and longitude." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please remember in all" & _
                " other drivers " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(for eq EqMod, TheSky, MaximDL)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mast have the s" & _
                "ame Lat/Long values.")
        Me.GroupBox_SiteInfo.UseCompatibleTextRendering = True
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(98, 134)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(89, 13)
        Me.Label78.TabIndex = 91
        Me.Label78.Text = "from/in telescope"
        '
        'Button_Set_Site_Info_Into_Scope
        '
        Me.Button_Set_Site_Info_Into_Scope.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Set_Site_Info_Into_Scope.Location = New System.Drawing.Point(54, 128)
        Me.Button_Set_Site_Info_Into_Scope.Name = "Button_Set_Site_Info_Into_Scope"
        Me.Button_Set_Site_Info_Into_Scope.Size = New System.Drawing.Size(43, 26)
        Me.Button_Set_Site_Info_Into_Scope.TabIndex = 90
        Me.Button_Set_Site_Info_Into_Scope.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.Button_Set_Site_Info_Into_Scope, "Set Lat/Long parameters in ASCOM driver")
        Me.Button_Set_Site_Info_Into_Scope.UseVisualStyleBackColor = True
        '
        'Button_Get_Site_Info_From_Scope
        '
        Me.Button_Get_Site_Info_From_Scope.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Get_Site_Info_From_Scope.Location = New System.Drawing.Point(7, 128)
        Me.Button_Get_Site_Info_From_Scope.Name = "Button_Get_Site_Info_From_Scope"
        Me.Button_Get_Site_Info_From_Scope.Size = New System.Drawing.Size(43, 26)
        Me.Button_Get_Site_Info_From_Scope.TabIndex = 90
        Me.Button_Get_Site_Info_From_Scope.Text = "Get"
        Me.ToolTip1.SetToolTip(Me.Button_Get_Site_Info_From_Scope, "Get Site Info from Telescope via ASCOM driver")
        Me.Button_Get_Site_Info_From_Scope.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Maroon
        Me.Label43.Location = New System.Drawing.Point(74, 94)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(54, 13)
        Me.Label43.TabIndex = 89
        Me.Label43.Text = "Elevation:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(171, 93)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(15, 13)
        Me.Label39.TabIndex = 89
        Me.Label39.Text = "m"
        '
        'Def_Site_Elevation
        '
        Me.Def_Site_Elevation.Location = New System.Drawing.Point(137, 91)
        Me.Def_Site_Elevation.Name = "Def_Site_Elevation"
        Me.Def_Site_Elevation.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Elevation.TabIndex = 88
        Me.Def_Site_Elevation.Text = "0"
        Me.Def_Site_Elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_Site_Elevation, "Elevation")
        '
        'Def_Site_Longitude_Direction
        '
        Me.Def_Site_Longitude_Direction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Site_Longitude_Direction.FormattingEnabled = True
        Me.Def_Site_Longitude_Direction.Items.AddRange(New Object() {"E", "W"})
        Me.Def_Site_Longitude_Direction.Location = New System.Drawing.Point(7, 67)
        Me.Def_Site_Longitude_Direction.Name = "Def_Site_Longitude_Direction"
        Me.Def_Site_Longitude_Direction.Size = New System.Drawing.Size(41, 21)
        Me.Def_Site_Longitude_Direction.TabIndex = 85
        Me.Def_Site_Longitude_Direction.Text = "E"
        '
        'Def_Site_Longitude_Degrees
        '
        Me.Def_Site_Longitude_Degrees.Location = New System.Drawing.Point(54, 67)
        Me.Def_Site_Longitude_Degrees.Name = "Def_Site_Longitude_Degrees"
        Me.Def_Site_Longitude_Degrees.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Degrees.TabIndex = 79
        Me.Def_Site_Longitude_Degrees.Text = "0"
        Me.Def_Site_Longitude_Degrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Def_Site_Longitude_Minutes
        '
        Me.Def_Site_Longitude_Minutes.Location = New System.Drawing.Point(96, 67)
        Me.Def_Site_Longitude_Minutes.Name = "Def_Site_Longitude_Minutes"
        Me.Def_Site_Longitude_Minutes.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Minutes.TabIndex = 80
        Me.Def_Site_Longitude_Minutes.Text = "0"
        Me.Def_Site_Longitude_Minutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(87, 68)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(11, 13)
        Me.Label67.TabIndex = 82
        Me.Label67.Text = "°"
        '
        'Def_Site_Longitude_Seconds
        '
        Me.Def_Site_Longitude_Seconds.Location = New System.Drawing.Point(137, 67)
        Me.Def_Site_Longitude_Seconds.Name = "Def_Site_Longitude_Seconds"
        Me.Def_Site_Longitude_Seconds.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Longitude_Seconds.TabIndex = 81
        Me.Def_Site_Longitude_Seconds.Text = "0"
        Me.Def_Site_Longitude_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(130, 68)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(9, 13)
        Me.Label68.TabIndex = 83
        Me.Label68.Text = "'"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(172, 67)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(11, 13)
        Me.Label69.TabIndex = 84
        Me.Label69.Text = "''"
        '
        'Def_Site_Latitude_Direction
        '
        Me.Def_Site_Latitude_Direction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Site_Latitude_Direction.FormattingEnabled = True
        Me.Def_Site_Latitude_Direction.Items.AddRange(New Object() {"N", "S"})
        Me.Def_Site_Latitude_Direction.Location = New System.Drawing.Point(8, 28)
        Me.Def_Site_Latitude_Direction.Name = "Def_Site_Latitude_Direction"
        Me.Def_Site_Latitude_Direction.Size = New System.Drawing.Size(41, 21)
        Me.Def_Site_Latitude_Direction.TabIndex = 78
        Me.Def_Site_Latitude_Direction.Text = "N"
        '
        'Def_Site_Latitude_Degrees
        '
        Me.Def_Site_Latitude_Degrees.Location = New System.Drawing.Point(55, 28)
        Me.Def_Site_Latitude_Degrees.Name = "Def_Site_Latitude_Degrees"
        Me.Def_Site_Latitude_Degrees.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Degrees.TabIndex = 72
        Me.Def_Site_Latitude_Degrees.Text = "0"
        Me.Def_Site_Latitude_Degrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Def_Site_Latitude_Minutes
        '
        Me.Def_Site_Latitude_Minutes.Location = New System.Drawing.Point(97, 28)
        Me.Def_Site_Latitude_Minutes.Name = "Def_Site_Latitude_Minutes"
        Me.Def_Site_Latitude_Minutes.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Minutes.TabIndex = 73
        Me.Def_Site_Latitude_Minutes.Text = "0"
        Me.Def_Site_Latitude_Minutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(88, 29)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(11, 13)
        Me.Label66.TabIndex = 75
        Me.Label66.Text = "°"
        '
        'Def_Site_Latitude_Seconds
        '
        Me.Def_Site_Latitude_Seconds.Location = New System.Drawing.Point(138, 28)
        Me.Def_Site_Latitude_Seconds.Name = "Def_Site_Latitude_Seconds"
        Me.Def_Site_Latitude_Seconds.Size = New System.Drawing.Size(33, 20)
        Me.Def_Site_Latitude_Seconds.TabIndex = 74
        Me.Def_Site_Latitude_Seconds.Text = "0"
        Me.Def_Site_Latitude_Seconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(131, 29)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(9, 13)
        Me.Label65.TabIndex = 76
        Me.Label65.Text = "'"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(173, 28)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(11, 13)
        Me.Label64.TabIndex = 77
        Me.Label64.Text = "''"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.ForeColor = System.Drawing.Color.Maroon
        Me.Label71.Location = New System.Drawing.Point(6, 51)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(54, 13)
        Me.Label71.TabIndex = 87
        Me.Label71.Text = "Longitude"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.ForeColor = System.Drawing.Color.Maroon
        Me.Label70.Location = New System.Drawing.Point(5, 14)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(45, 13)
        Me.Label70.TabIndex = 86
        Me.Label70.Text = "Latitude"
        '
        'GroupBox_ParkSensor
        '
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeParkMethod)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeParkSensorType)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeAtPark_Az)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label58)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label72)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Label73)
        Me.GroupBox_ParkSensor.Controls.Add(Me.Def_TelescopeAtPark_Alt)
        Me.GroupBox_ParkSensor.Controls.Add(Me.ButtonGetCurrentPosition)
        Me.GroupBox_ParkSensor.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox_ParkSensor.Name = "GroupBox_ParkSensor"
        Me.GroupBox_ParkSensor.Size = New System.Drawing.Size(213, 143)
        Me.GroupBox_ParkSensor.TabIndex = 91
        Me.GroupBox_ParkSensor.TabStop = False
        Me.GroupBox_ParkSensor.Text = "Park Sensor"
        '
        'Def_TelescopeParkMethod
        '
        Me.Def_TelescopeParkMethod.FormattingEnabled = True
        Me.Def_TelescopeParkMethod.Items.AddRange(New Object() {"Telescope Driver AtPark Solution", "Telescop Alt/Az Position"})
        Me.Def_TelescopeParkMethod.Location = New System.Drawing.Point(9, 45)
        Me.Def_TelescopeParkMethod.Name = "Def_TelescopeParkMethod"
        Me.Def_TelescopeParkMethod.Size = New System.Drawing.Size(191, 21)
        Me.Def_TelescopeParkMethod.TabIndex = 97
        Me.Def_TelescopeParkMethod.Text = "ASCOM AtPark"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeParkMethod, "Select method for telescop park function")
        '
        'Def_TelescopeParkSensorType
        '
        Me.Def_TelescopeParkSensorType.FormattingEnabled = True
        Me.Def_TelescopeParkSensorType.Items.AddRange(New Object() {"Telescope Driver AtPark Solution", "Telescop Alt/Az Position", "MiveVia Card Telescope AtPark Sensor"})
        Me.Def_TelescopeParkSensorType.Location = New System.Drawing.Point(9, 19)
        Me.Def_TelescopeParkSensorType.Name = "Def_TelescopeParkSensorType"
        Me.Def_TelescopeParkSensorType.Size = New System.Drawing.Size(191, 21)
        Me.Def_TelescopeParkSensorType.TabIndex = 72
        Me.Def_TelescopeParkSensorType.Text = "ASCOM AtPark"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeParkSensorType, "Select Park Sensor Type")
        '
        'Def_TelescopeAtPark_Az
        '
        Me.Def_TelescopeAtPark_Az.Location = New System.Drawing.Point(64, 114)
        Me.Def_TelescopeAtPark_Az.Name = "Def_TelescopeAtPark_Az"
        Me.Def_TelescopeAtPark_Az.Size = New System.Drawing.Size(53, 20)
        Me.Def_TelescopeAtPark_Az.TabIndex = 73
        Me.Def_TelescopeAtPark_Az.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeAtPark_Az, "Telescope at Park  Azimuth posution")
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(4, 75)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(153, 13)
        Me.Label58.TabIndex = 78
        Me.Label58.Text = "Telescope Park Alt/Az position"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 94)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(42, 13)
        Me.Label72.TabIndex = 75
        Me.Label72.Text = "Altitude"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 117)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(44, 13)
        Me.Label73.TabIndex = 76
        Me.Label73.Text = "Azimuth"
        '
        'Def_TelescopeAtPark_Alt
        '
        Me.Def_TelescopeAtPark_Alt.Location = New System.Drawing.Point(64, 91)
        Me.Def_TelescopeAtPark_Alt.Name = "Def_TelescopeAtPark_Alt"
        Me.Def_TelescopeAtPark_Alt.Size = New System.Drawing.Size(53, 20)
        Me.Def_TelescopeAtPark_Alt.TabIndex = 74
        Me.Def_TelescopeAtPark_Alt.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeAtPark_Alt, "Telescope at Park  Altitude position")
        '
        'ButtonGetCurrentPosition
        '
        Me.ButtonGetCurrentPosition.Location = New System.Drawing.Point(130, 91)
        Me.ButtonGetCurrentPosition.Name = "ButtonGetCurrentPosition"
        Me.ButtonGetCurrentPosition.Size = New System.Drawing.Size(75, 43)
        Me.ButtonGetCurrentPosition.TabIndex = 77
        Me.ButtonGetCurrentPosition.Text = "Get Current Position"
        Me.ToolTip1.SetToolTip(Me.ButtonGetCurrentPosition, "Get current telescope position " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and set Alt/Az position" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for telescope pa" & _
                "rk function")
        Me.ButtonGetCurrentPosition.UseVisualStyleBackColor = True
        '
        'GroupBox_TelescopeSetup
        '
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Button_Select_Telescope_FileSystem_FileName)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_TelescopeStatusFileName)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label85)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_IP_Port_For_CdC)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Calculate_Sleving)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Home_On_Powerit_On)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Park_On_Power_On_Off)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Init_After_Power_It_On)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Button_SetTime)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.ButtonSelectScope)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_TelescopePositionScanInterval)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label3)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label77)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label74)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_telescopeWakeUpPause)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label75)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Label76)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Type)
        Me.GroupBox_TelescopeSetup.Controls.Add(Me.Def_Telescope_Sync_Slave)
        Me.GroupBox_TelescopeSetup.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox_TelescopeSetup.Name = "GroupBox_TelescopeSetup"
        Me.GroupBox_TelescopeSetup.Size = New System.Drawing.Size(213, 295)
        Me.GroupBox_TelescopeSetup.TabIndex = 90
        Me.GroupBox_TelescopeSetup.TabStop = False
        Me.GroupBox_TelescopeSetup.Text = "Telescope Setup"
        '
        'Button_Select_Telescope_FileSystem_FileName
        '
        Me.Button_Select_Telescope_FileSystem_FileName.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.ArrowRight
        Me.Button_Select_Telescope_FileSystem_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_Telescope_FileSystem_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_Telescope_FileSystem_FileName.Location = New System.Drawing.Point(186, 138)
        Me.Button_Select_Telescope_FileSystem_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_Telescope_FileSystem_FileName.Name = "Button_Select_Telescope_FileSystem_FileName"
        Me.Button_Select_Telescope_FileSystem_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_Telescope_FileSystem_FileName.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.Button_Select_Telescope_FileSystem_FileName, "Select Telescope Ststus File Name")
        Me.Button_Select_Telescope_FileSystem_FileName.UseVisualStyleBackColor = True
        '
        'Def_TelescopeStatusFileName
        '
        Me.Def_TelescopeStatusFileName.Location = New System.Drawing.Point(9, 136)
        Me.Def_TelescopeStatusFileName.Name = "Def_TelescopeStatusFileName"
        Me.Def_TelescopeStatusFileName.Size = New System.Drawing.Size(177, 20)
        Me.Def_TelescopeStatusFileName.TabIndex = 97
        Me.Def_TelescopeStatusFileName.Text = "CurrentTelescopeStatus.txt"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopeStatusFileName, "Telescope status log file name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for FileSystem telescope dri" & _
                "ver")
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(6, 114)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(110, 13)
        Me.Label85.TabIndex = 96
        Me.Label85.Text = "Server Ip Port for CdC"
        '
        'Def_Telescope_IP_Port_For_CdC
        '
        Me.Def_Telescope_IP_Port_For_CdC.Location = New System.Drawing.Point(119, 111)
        Me.Def_Telescope_IP_Port_For_CdC.Name = "Def_Telescope_IP_Port_For_CdC"
        Me.Def_Telescope_IP_Port_For_CdC.Size = New System.Drawing.Size(81, 20)
        Me.Def_Telescope_IP_Port_For_CdC.TabIndex = 95
        Me.Def_Telescope_IP_Port_For_CdC.Text = "3292"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_IP_Port_For_CdC, "Port used to connect with CdC.")
        '
        'Def_Telescope_Calculate_Sleving
        '
        Me.Def_Telescope_Calculate_Sleving.AutoSize = True
        Me.Def_Telescope_Calculate_Sleving.Location = New System.Drawing.Point(8, 279)
        Me.Def_Telescope_Calculate_Sleving.Name = "Def_Telescope_Calculate_Sleving"
        Me.Def_Telescope_Calculate_Sleving.Size = New System.Drawing.Size(108, 17)
        Me.Def_Telescope_Calculate_Sleving.TabIndex = 93
        Me.Def_Telescope_Calculate_Sleving.Text = "Calculate Sleving"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Calculate_Sleving, "Driver can calculate (detect) when telescope slewing " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "if your telescope driver " & _
                "do not return this parameter.")
        Me.Def_Telescope_Calculate_Sleving.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Calculate_Alt_Az_On_Ra_Dec
        '
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.AutoSize = True
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Location = New System.Drawing.Point(8, 263)
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Name = "Def_Telescope_Calculate_Alt_Az_On_Ra_Dec"
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Size = New System.Drawing.Size(167, 17)
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.TabIndex = 93
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.Text = "Calculate Alt/Az form Ra/Dec"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec, "Driver can calculate telescope Alt/Az if thelescope driver do not do this.")
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Home_On_Powerit_On
        '
        Me.Def_Telescope_Home_On_Powerit_On.AutoSize = True
        Me.Def_Telescope_Home_On_Powerit_On.Location = New System.Drawing.Point(8, 241)
        Me.Def_Telescope_Home_On_Powerit_On.Name = "Def_Telescope_Home_On_Powerit_On"
        Me.Def_Telescope_Home_On_Powerit_On.Size = New System.Drawing.Size(182, 17)
        Me.Def_Telescope_Home_On_Powerit_On.TabIndex = 93
        Me.Def_Telescope_Home_On_Powerit_On.Text = "Telescope Home after power ON"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Home_On_Powerit_On, "Home Telescope after power ON")
        Me.Def_Telescope_Home_On_Powerit_On.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Park_On_Power_On_Off
        '
        Me.Def_Telescope_Park_On_Power_On_Off.AutoSize = True
        Me.Def_Telescope_Park_On_Power_On_Off.Location = New System.Drawing.Point(8, 226)
        Me.Def_Telescope_Park_On_Power_On_Off.Name = "Def_Telescope_Park_On_Power_On_Off"
        Me.Def_Telescope_Park_On_Power_On_Off.Size = New System.Drawing.Size(192, 17)
        Me.Def_Telescope_Park_On_Power_On_Off.TabIndex = 93
        Me.Def_Telescope_Park_On_Power_On_Off.Text = "Telescope Park on power ON/OFF"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Park_On_Power_On_Off, "Park / Unpark telescope when power On/OF")
        Me.Def_Telescope_Park_On_Power_On_Off.UseVisualStyleBackColor = True
        '
        'Def_Telescope_Init_After_Power_It_On
        '
        Me.Def_Telescope_Init_After_Power_It_On.AutoSize = True
        Me.Def_Telescope_Init_After_Power_It_On.Location = New System.Drawing.Point(8, 211)
        Me.Def_Telescope_Init_After_Power_It_On.Name = "Def_Telescope_Init_After_Power_It_On"
        Me.Def_Telescope_Init_After_Power_It_On.Size = New System.Drawing.Size(205, 17)
        Me.Def_Telescope_Init_After_Power_It_On.TabIndex = 93
        Me.Def_Telescope_Init_After_Power_It_On.Text = "Telescope Connect After Power It ON"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Init_After_Power_It_On, "Connect Telescope after turn ON telescope power relay.")
        Me.Def_Telescope_Init_After_Power_It_On.UseVisualStyleBackColor = True
        '
        'Button_SetTime
        '
        Me.Button_SetTime.Location = New System.Drawing.Point(119, 161)
        Me.Button_SetTime.Name = "Button_SetTime"
        Me.Button_SetTime.Size = New System.Drawing.Size(81, 44)
        Me.Button_SetTime.TabIndex = 92
        Me.Button_SetTime.Text = "Set Scope Time"
        Me.ToolTip1.SetToolTip(Me.Button_SetTime, "Set scope mount time to current date and time")
        Me.Button_SetTime.UseVisualStyleBackColor = True
        '
        'ButtonSelectScope
        '
        Me.ButtonSelectScope.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonSelectScope.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonSelectScope.Location = New System.Drawing.Point(8, 161)
        Me.ButtonSelectScope.Name = "ButtonSelectScope"
        Me.ButtonSelectScope.Size = New System.Drawing.Size(101, 43)
        Me.ButtonSelectScope.TabIndex = 65
        Me.ButtonSelectScope.Text = "Select Scope"
        Me.ToolTip1.SetToolTip(Me.ButtonSelectScope, "Select Scope in ASCOM Chooser")
        Me.ButtonSelectScope.UseVisualStyleBackColor = True
        '
        'Def_TelescopePositionScanInterval
        '
        Me.Def_TelescopePositionScanInterval.Location = New System.Drawing.Point(136, 17)
        Me.Def_TelescopePositionScanInterval.Name = "Def_TelescopePositionScanInterval"
        Me.Def_TelescopePositionScanInterval.Size = New System.Drawing.Size(50, 20)
        Me.Def_TelescopePositionScanInterval.TabIndex = 26
        Me.Def_TelescopePositionScanInterval.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Def_TelescopePositionScanInterval, "Telescope position update interval")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Scope Scan Interval"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label77.Location = New System.Drawing.Point(192, 25)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(13, 13)
        Me.Label77.TabIndex = 25
        Me.Label77.Text = "s"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label74.Location = New System.Drawing.Point(192, 48)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(13, 13)
        Me.Label74.TabIndex = 25
        Me.Label74.Text = "s"
        '
        'Def_telescopeWakeUpPause
        '
        Me.Def_telescopeWakeUpPause.Location = New System.Drawing.Point(136, 40)
        Me.Def_telescopeWakeUpPause.Name = "Def_TelescopeWakeUpPause"
        Me.Def_telescopeWakeUpPause.Size = New System.Drawing.Size(50, 20)
        Me.Def_telescopeWakeUpPause.TabIndex = 23
        Me.Def_telescopeWakeUpPause.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Def_telescopeWakeUpPause, "Telescope Wake Up time")
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(6, 43)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(120, 13)
        Me.Label75.TabIndex = 24
        Me.Label75.Text = "Scope Wake Up Pause"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(6, 89)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(65, 13)
        Me.Label76.TabIndex = 22
        Me.Label76.Text = "Scope Type"
        '
        'Def_Telescope_Type
        '
        Me.Def_Telescope_Type.FormattingEnabled = True
        Me.Def_Telescope_Type.Items.AddRange(New Object() {"no Scope", "ASCOM CHOSER", "ASCOM POTH", "ASCOM HUB", "TheSky6", "TheSkyX", "CdC", "FileSystem"})
        Me.Def_Telescope_Type.Location = New System.Drawing.Point(97, 85)
        Me.Def_Telescope_Type.Name = "Def_Telescope_Type"
        Me.Def_Telescope_Type.Size = New System.Drawing.Size(103, 21)
        Me.Def_Telescope_Type.TabIndex = 21
        Me.Def_Telescope_Type.Text = "ASCOM POTH"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Type, "Choose telescope type." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "We recomendate to use ASCOM Poth " & _
                "Hub.")
        '
        'Def_Telescope_Sync_Slave
        '
        Me.Def_Telescope_Sync_Slave.AutoSize = True
        Me.Def_Telescope_Sync_Slave.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Def_Telescope_Sync_Slave.Location = New System.Drawing.Point(5, 64)
        Me.Def_Telescope_Sync_Slave.Name = "Def_Telescope_Sync_Slave"
        Me.Def_Telescope_Sync_Slave.Size = New System.Drawing.Size(179, 17)
        Me.Def_Telescope_Sync_Slave.TabIndex = 20
        Me.Def_Telescope_Sync_Slave.Text = "Slew mode (Sync On/Async Off)"
        Me.ToolTip1.SetToolTip(Me.Def_Telescope_Sync_Slave, "Telescope Sync/Async slew mode. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Driver can do not waiting for slew" & _
                " finish.")
        Me.Def_Telescope_Sync_Slave.UseVisualStyleBackColor = True
        '
        'GroupBox_Side_Of_Pier
        '
        Me.GroupBox_Side_Of_Pier.Controls.Add(Me.Def_SideOfPier_From_Diagram)
        Me.GroupBox_Side_Of_Pier.Controls.Add(Me.Def_SideOfPier_Calculate)
        Me.GroupBox_Side_Of_Pier.Controls.Add(Me.Def_SideOfPier_Use)
        Me.GroupBox_Side_Of_Pier.Controls.Add(Me.Def_SideOfPier_Invers)
        Me.GroupBox_Side_Of_Pier.Location = New System.Drawing.Point(227, 181)
        Me.GroupBox_Side_Of_Pier.Name = "GroupBox_Side_Of_Pier"
        Me.GroupBox_Side_Of_Pier.Size = New System.Drawing.Size(189, 125)
        Me.GroupBox_Side_Of_Pier.TabIndex = 93
        Me.GroupBox_Side_Of_Pier.TabStop = False
        Me.GroupBox_Side_Of_Pier.Text = "SideOfPier"
        '
        'Def_SideOfPier_From_Diagram
        '
        Me.Def_SideOfPier_From_Diagram.AutoSize = True
        Me.Def_SideOfPier_From_Diagram.Location = New System.Drawing.Point(17, 64)
        Me.Def_SideOfPier_From_Diagram.Name = "Def_SideOfPier_From_Diagram"
        Me.Def_SideOfPier_From_Diagram.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Def_SideOfPier_From_Diagram.Size = New System.Drawing.Size(161, 17)
        Me.Def_SideOfPier_From_Diagram.TabIndex = 94
        Me.Def_SideOfPier_From_Diagram.Text = "Use SideOfPier from diagram"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_From_Diagram, "You can use SideOfPier from diagram below.")
        Me.Def_SideOfPier_From_Diagram.UseVisualStyleBackColor = True
        '
        'Def_SideOfPier_Calculate
        '
        Me.Def_SideOfPier_Calculate.AutoSize = True
        Me.Def_SideOfPier_Calculate.Location = New System.Drawing.Point(55, 39)
        Me.Def_SideOfPier_Calculate.Name = "Def_SideOfPier_Calculate"
        Me.Def_SideOfPier_Calculate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Def_SideOfPier_Calculate.Size = New System.Drawing.Size(123, 17)
        Me.Def_SideOfPier_Calculate.TabIndex = 94
        Me.Def_SideOfPier_Calculate.Text = "Calculate SideOfPier"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Calculate, "Calculate SideOfPier base on scope azimuth")
        Me.Def_SideOfPier_Calculate.UseVisualStyleBackColor = True
        '
        'Def_SideOfPier_Use
        '
        Me.Def_SideOfPier_Use.AutoSize = True
        Me.Def_SideOfPier_Use.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Def_SideOfPier_Use.Checked = True
        Me.Def_SideOfPier_Use.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Def_SideOfPier_Use.Location = New System.Drawing.Point(25, 17)
        Me.Def_SideOfPier_Use.Name = "Def_SideOfPier_Use"
        Me.Def_SideOfPier_Use.Size = New System.Drawing.Size(153, 17)
        Me.Def_SideOfPier_Use.TabIndex = 93
        Me.Def_SideOfPier_Use.Text = "Use SideOfPier from scope"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Use, "Get SideOfPier information from telescope driver")
        Me.Def_SideOfPier_Use.UseVisualStyleBackColor = True
        '
        'Def_SideOfPier_Invers
        '
        Me.Def_SideOfPier_Invers.AutoSize = True
        Me.Def_SideOfPier_Invers.Location = New System.Drawing.Point(102, 81)
        Me.Def_SideOfPier_Invers.Name = "Def_SideOfPier_Invers"
        Me.Def_SideOfPier_Invers.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Def_SideOfPier_Invers.Size = New System.Drawing.Size(76, 30)
        Me.Def_SideOfPier_Invers.TabIndex = 95
        Me.Def_SideOfPier_Invers.Text = "Invers " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SideOfPier"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Invers, "You can invers SideOfPier value.")
        Me.Def_SideOfPier_Invers.UseVisualStyleBackColor = True
        '
        'Program
        '
        Me.Program.Controls.Add(Me.GroupBox18)
        Me.Program.Controls.Add(Me.GroupBox12)
        Me.Program.Controls.Add(Me.GroupBox6)
        Me.Program.Controls.Add(Me.GroupBox2)
        Me.Program.Controls.Add(Me.GroupBox_Program)
        Me.Program.Controls.Add(Me.GroupBox_AscomBox)
        Me.Program.Controls.Add(Me.GroupBox_MapPoints)
        Me.Program.Controls.Add(Me.GroupBox_ASCOMLogFiles)
        Me.Program.Controls.Add(Me.GroupBox_LogFiles)
        Me.Program.Location = New System.Drawing.Point(4, 22)
        Me.Program.Name = "Program"
        Me.Program.Padding = New System.Windows.Forms.Padding(3)
        Me.Program.Size = New System.Drawing.Size(487, 460)
        Me.Program.TabIndex = 3
        Me.Program.Text = "Program"
        Me.Program.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Def_FormTopMostState)
        Me.GroupBox18.Controls.Add(Me.Def_FormSizeState)
        Me.GroupBox18.Location = New System.Drawing.Point(9, 362)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(242, 38)
        Me.GroupBox18.TabIndex = 88
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Main Window Size/State"
        '
        'Def_FormTopMostState
        '
        Me.Def_FormTopMostState.AutoSize = True
        Me.Def_FormTopMostState.Location = New System.Drawing.Point(118, 16)
        Me.Def_FormTopMostState.Name = "Def_FormTopMostState"
        Me.Def_FormTopMostState.Size = New System.Drawing.Size(93, 17)
        Me.Def_FormTopMostState.TabIndex = 88
        Me.Def_FormTopMostState.Text = "TopMostState"
        Me.Def_FormTopMostState.UseVisualStyleBackColor = True
        '
        'Def_FormSizeState
        '
        Me.Def_FormSizeState.Location = New System.Drawing.Point(6, 13)
        Me.Def_FormSizeState.Name = "Def_FormSizeState"
        Me.Def_FormSizeState.Size = New System.Drawing.Size(60, 20)
        Me.Def_FormSizeState.TabIndex = 88
        Me.Def_FormSizeState.Text = "1"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Button_Load_Config_From_File)
        Me.GroupBox12.Controls.Add(Me.Button_Select_FileName_For_Save_Load_Config)
        Me.GroupBox12.Controls.Add(Me.Button_Save_Config_To_File)
        Me.GroupBox12.Controls.Add(Me.Def_Load_Save_Config_ToFile)
        Me.GroupBox12.Location = New System.Drawing.Point(257, 232)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(149, 79)
        Me.GroupBox12.TabIndex = 95
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Save/Load Config to File"
        '
        'Button_Load_Config_From_File
        '
        Me.Button_Load_Config_From_File.Location = New System.Drawing.Point(60, 46)
        Me.Button_Load_Config_From_File.Name = "Button_Load_Config_From_File"
        Me.Button_Load_Config_From_File.Size = New System.Drawing.Size(51, 22)
        Me.Button_Load_Config_From_File.TabIndex = 92
        Me.Button_Load_Config_From_File.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.Button_Load_Config_From_File, "Load config parameters from file.")
        Me.Button_Load_Config_From_File.UseVisualStyleBackColor = True
        '
        'Button_Select_FileName_For_Save_Load_Config
        '
        Me.Button_Select_FileName_For_Save_Load_Config.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.ArrowRight
        Me.Button_Select_FileName_For_Save_Load_Config.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_FileName_For_Save_Load_Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_FileName_For_Save_Load_Config.Location = New System.Drawing.Point(119, 49)
        Me.Button_Select_FileName_For_Save_Load_Config.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_FileName_For_Save_Load_Config.Name = "Button_Select_FileName_For_Save_Load_Config"
        Me.Button_Select_FileName_For_Save_Load_Config.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_FileName_For_Save_Load_Config.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.Button_Select_FileName_For_Save_Load_Config, "Select file name")
        Me.Button_Select_FileName_For_Save_Load_Config.UseVisualStyleBackColor = True
        '
        'Button_Save_Config_To_File
        '
        Me.Button_Save_Config_To_File.Location = New System.Drawing.Point(4, 46)
        Me.Button_Save_Config_To_File.Name = "Button_Save_Config_To_File"
        Me.Button_Save_Config_To_File.Size = New System.Drawing.Size(50, 23)
        Me.Button_Save_Config_To_File.TabIndex = 91
        Me.Button_Save_Config_To_File.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.Button_Save_Config_To_File, "Save config to selected file")
        Me.Button_Save_Config_To_File.UseVisualStyleBackColor = True
        '
        'Def_Load_Save_Config_ToFile
        '
        Me.Def_Load_Save_Config_ToFile.Location = New System.Drawing.Point(4, 23)
        Me.Def_Load_Save_Config_ToFile.Name = "Def_Load_Save_Config_ToFile"
        Me.Def_Load_Save_Config_ToFile.Size = New System.Drawing.Size(136, 20)
        Me.Def_Load_Save_Config_ToFile.TabIndex = 90
        Me.Def_Load_Save_Config_ToFile.Text = "MiveVia_Config.ini"
        Me.ToolTip1.SetToolTip(Me.Def_Load_Save_Config_ToFile, "File name for save or load config parameters to separate files")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Def_Script_Directory)
        Me.GroupBox6.Location = New System.Drawing.Point(257, 178)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox6.TabIndex = 92
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Scripts Directory"
        '
        'Def_Script_Directory
        '
        Me.Def_Script_Directory.Location = New System.Drawing.Point(6, 19)
        Me.Def_Script_Directory.Name = "Def_Script_Directory"
        Me.Def_Script_Directory.Size = New System.Drawing.Size(136, 20)
        Me.Def_Script_Directory.TabIndex = 90
        Me.Def_Script_Directory.Text = "\Scripts"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Def_Max_Graph_List_Count)
        Me.GroupBox2.Controls.Add(Me.Label156)
        Me.GroupBox2.Location = New System.Drawing.Point(257, 317)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(152, 58)
        Me.GroupBox2.TabIndex = 88
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Graph Panel"
        '
        'Def_Max_Graph_List_Count
        '
        Me.Def_Max_Graph_List_Count.Location = New System.Drawing.Point(95, 20)
        Me.Def_Max_Graph_List_Count.Mask = "00000"
        Me.Def_Max_Graph_List_Count.Name = "Def_Max_Graph_List_Count"
        Me.Def_Max_Graph_List_Count.Size = New System.Drawing.Size(40, 20)
        Me.Def_Max_Graph_List_Count.TabIndex = 87
        Me.Def_Max_Graph_List_Count.Text = "1000"
        Me.Def_Max_Graph_List_Count.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Max_Graph_List_Count, "Max number of points on graph panel.")
        Me.Def_Max_Graph_List_Count.ValidatingType = GetType(Integer)
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Location = New System.Drawing.Point(6, 20)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(62, 26)
        Me.Label156.TabIndex = 76
        Me.Label156.Text = "Max Points " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on Graph"
        '
        'GroupBox_Program
        '
        Me.GroupBox_Program.Controls.Add(Me.Def_Quick_Help_On_Off)
        Me.GroupBox_Program.Controls.Add(Me.Def_Driver_First_Run)
        Me.GroupBox_Program.Location = New System.Drawing.Point(9, 252)
        Me.GroupBox_Program.Name = "GroupBox_Program"
        Me.GroupBox_Program.Size = New System.Drawing.Size(242, 104)
        Me.GroupBox_Program.TabIndex = 80
        Me.GroupBox_Program.TabStop = False
        Me.GroupBox_Program.Text = "Program"
        '
        'Def_Quick_Help_On_Off
        '
        Me.Def_Quick_Help_On_Off.AutoSize = True
        Me.Def_Quick_Help_On_Off.Checked = True
        Me.Def_Quick_Help_On_Off.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Def_Quick_Help_On_Off.Location = New System.Drawing.Point(11, 39)
        Me.Def_Quick_Help_On_Off.Name = "Def_Quick_Help_On_Off"
        Me.Def_Quick_Help_On_Off.Size = New System.Drawing.Size(79, 17)
        Me.Def_Quick_Help_On_Off.TabIndex = 82
        Me.Def_Quick_Help_On_Off.Text = "Quick Help"
        Me.ToolTip1.SetToolTip(Me.Def_Quick_Help_On_Off, "Disable or enable Quick Help window")
        Me.Def_Quick_Help_On_Off.UseVisualStyleBackColor = True
        '
        'Def_Driver_First_Run
        '
        Me.Def_Driver_First_Run.AutoSize = True
        Me.Def_Driver_First_Run.Location = New System.Drawing.Point(11, 16)
        Me.Def_Driver_First_Run.Name = "Def_Driver_First_Run"
        Me.Def_Driver_First_Run.Size = New System.Drawing.Size(99, 17)
        Me.Def_Driver_First_Run.TabIndex = 80
        Me.Def_Driver_First_Run.Text = "Driver First Run"
        Me.ToolTip1.SetToolTip(Me.Def_Driver_First_Run, "Select this option for force " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "driver first execute procedure " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- similar to setup.")
        Me.Def_Driver_First_Run.UseVisualStyleBackColor = True
        '
        'GroupBox_AscomBox
        '
        Me.GroupBox_AscomBox.Controls.Add(Me.Def_ASCOM_Use_Async_ScopeSync)
        Me.GroupBox_AscomBox.Controls.Add(Me.Def_ASCOM_Disable_SlewTo_Azimuth)
        Me.GroupBox_AscomBox.Controls.Add(Me.Def_ASCOM_Use_Async_SlewToAzimuth)
        Me.GroupBox_AscomBox.Controls.Add(Me.Def_ASCOM_Disable_SlewTo_ALt)
        Me.GroupBox_AscomBox.Controls.Add(Me.Button_UnReg_ASCOM)
        Me.GroupBox_AscomBox.Controls.Add(Me.Button_Reg_ASCOM)
        Me.GroupBox_AscomBox.Location = New System.Drawing.Point(257, 6)
        Me.GroupBox_AscomBox.Name = "GroupBox_AscomBox"
        Me.GroupBox_AscomBox.Size = New System.Drawing.Size(152, 167)
        Me.GroupBox_AscomBox.TabIndex = 76
        Me.GroupBox_AscomBox.TabStop = False
        Me.GroupBox_AscomBox.Text = "ASCOM "
        '
        'Def_ASCOM_Use_Async_ScopeSync
        '
        Me.Def_ASCOM_Use_Async_ScopeSync.AutoSize = True
        Me.Def_ASCOM_Use_Async_ScopeSync.Location = New System.Drawing.Point(10, 102)
        Me.Def_ASCOM_Use_Async_ScopeSync.Name = "Def_ASCOM_Use_Async_ScopeSync"
        Me.Def_ASCOM_Use_Async_ScopeSync.Size = New System.Drawing.Size(135, 30)
        Me.Def_ASCOM_Use_Async_ScopeSync.TabIndex = 77
        Me.Def_ASCOM_Use_Async_ScopeSync.Text = "Use Async ScopeSync" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Mode"
        Me.ToolTip1.SetToolTip(Me.Def_ASCOM_Use_Async_ScopeSync, "Set this option for faster dome start sleving." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When this feature is enabled, the " & _
                "dome  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is not waiting for the end of the telescope slewing." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_ASCOM_Use_Async_ScopeSync.UseVisualStyleBackColor = True
        '
        'Def_ASCOM_Disable_SlewTo_Azimuth
        '
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.AutoSize = True
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.Location = New System.Drawing.Point(10, 43)
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.Name = "Def_ASCOM_Disable_SlewTo_Azimuth"
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.Size = New System.Drawing.Size(143, 30)
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.TabIndex = 76
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.Text = "Disable SlewTo Azimuth " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in ASCOM"
        Me.ToolTip1.SetToolTip(Me.Def_ASCOM_Disable_SlewTo_Azimuth, "Set this option if you have " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "RollOffRoof observatory")
        Me.Def_ASCOM_Disable_SlewTo_Azimuth.UseVisualStyleBackColor = True
        '
        'Def_ASCOM_Use_Async_SlewToAzimuth
        '
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.AutoSize = True
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.Location = New System.Drawing.Point(10, 71)
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.Name = "Def_ASCOM_Use_Async_SlewToAzimuth"
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.Size = New System.Drawing.Size(133, 30)
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.TabIndex = 75
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.Text = "Use Async Mode on" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SlewTo Dome Azimuth"
        Me.ToolTip1.SetToolTip(Me.Def_ASCOM_Use_Async_SlewToAzimuth, "Set this option for ACP compatibility." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When this feature is enabled, the t" & _
                "elescope " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is not waiting for the end of the dome slewing." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_ASCOM_Use_Async_SlewToAzimuth.UseVisualStyleBackColor = True
        '
        'Def_ASCOM_Disable_SlewTo_ALt
        '
        Me.Def_ASCOM_Disable_SlewTo_ALt.AutoSize = True
        Me.Def_ASCOM_Disable_SlewTo_ALt.Location = New System.Drawing.Point(10, 14)
        Me.Def_ASCOM_Disable_SlewTo_ALt.Name = "Def_ASCOM_Disable_SlewTo_ALt"
        Me.Def_ASCOM_Disable_SlewTo_ALt.Size = New System.Drawing.Size(113, 30)
        Me.Def_ASCOM_Disable_SlewTo_ALt.TabIndex = 74
        Me.Def_ASCOM_Disable_SlewTo_ALt.Text = "Disable SlewTo " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Altitude in ASCOM"
        Me.ToolTip1.SetToolTip(Me.Def_ASCOM_Disable_SlewTo_ALt, "Set this option for better ACP compatibility.")
        Me.Def_ASCOM_Disable_SlewTo_ALt.UseVisualStyleBackColor = True
        '
        'Button_UnReg_ASCOM
        '
        Me.Button_UnReg_ASCOM.Location = New System.Drawing.Point(64, 137)
        Me.Button_UnReg_ASCOM.Name = "Button_UnReg_ASCOM"
        Me.Button_UnReg_ASCOM.Size = New System.Drawing.Size(78, 23)
        Me.Button_UnReg_ASCOM.TabIndex = 73
        Me.Button_UnReg_ASCOM.Text = "UnRegister"
        Me.ToolTip1.SetToolTip(Me.Button_UnReg_ASCOM, "Click this button for unregister driver from ASCOM platform")
        Me.Button_UnReg_ASCOM.UseVisualStyleBackColor = True
        '
        'Button_Reg_ASCOM
        '
        Me.Button_Reg_ASCOM.Location = New System.Drawing.Point(6, 137)
        Me.Button_Reg_ASCOM.Name = "Button_Reg_ASCOM"
        Me.Button_Reg_ASCOM.Size = New System.Drawing.Size(57, 23)
        Me.Button_Reg_ASCOM.TabIndex = 72
        Me.Button_Reg_ASCOM.Text = "Register"
        Me.ToolTip1.SetToolTip(Me.Button_Reg_ASCOM, "Click this button for register driver in ASCOM platform")
        Me.Button_Reg_ASCOM.UseVisualStyleBackColor = True
        '
        'GroupBox_MapPoints
        '
        Me.GroupBox_MapPoints.Controls.Add(Me.Button_View_MapPoint_File)
        Me.GroupBox_MapPoints.Controls.Add(Me.Button_Select_MapPoint_FileName)
        Me.GroupBox_MapPoints.Controls.Add(Me.Def_MapPoint_UseMapPoint)
        Me.GroupBox_MapPoints.Location = New System.Drawing.Point(9, 178)
        Me.GroupBox_MapPoints.Name = "GroupBox_MapPoints"
        Me.GroupBox_MapPoints.Size = New System.Drawing.Size(243, 68)
        Me.GroupBox_MapPoints.TabIndex = 74
        Me.GroupBox_MapPoints.TabStop = False
        Me.GroupBox_MapPoints.Text = "Dome MapPoints"
        '
        'Button_View_MapPoint_File
        '
        Me.Button_View_MapPoint_File.Location = New System.Drawing.Point(116, 14)
        Me.Button_View_MapPoint_File.Name = "Button_View_MapPoint_File"
        Me.Button_View_MapPoint_File.Size = New System.Drawing.Size(116, 23)
        Me.Button_View_MapPoint_File.TabIndex = 86
        Me.Button_View_MapPoint_File.Text = "View MapPoint file"
        Me.ToolTip1.SetToolTip(Me.Button_View_MapPoint_File, "View MapPoint file in Notepad")
        Me.Button_View_MapPoint_File.UseVisualStyleBackColor = True
        '
        'Button_Select_MapPoint_FileName
        '
        Me.Button_Select_MapPoint_FileName.BackgroundImage = Global.ASCOM.SolraVex.My.Resources.Resources.ArrowRight
        Me.Button_Select_MapPoint_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_MapPoint_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_MapPoint_FileName.Location = New System.Drawing.Point(216, 40)
        Me.Button_Select_MapPoint_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_MapPoint_FileName.Name = "Button_Select_MapPoint_FileName"
        Me.Button_Select_MapPoint_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_MapPoint_FileName.TabIndex = 85
        Me.ToolTip1.SetToolTip(Me.Button_Select_MapPoint_FileName, "Select MapPoints File Name")
        Me.Button_Select_MapPoint_FileName.UseVisualStyleBackColor = True
        '
        'Def_MapPoint_UseMapPoint
        '
        Me.Def_MapPoint_UseMapPoint.AutoSize = True
        Me.Def_MapPoint_UseMapPoint.Location = New System.Drawing.Point(9, 18)
        Me.Def_MapPoint_UseMapPoint.Name = "Def_MapPoint_UseMapPoint"
        Me.Def_MapPoint_UseMapPoint.Size = New System.Drawing.Size(93, 17)
        Me.Def_MapPoint_UseMapPoint.TabIndex = 82
        Me.Def_MapPoint_UseMapPoint.Text = "Use MapPoint"
        Me.ToolTip1.SetToolTip(Me.Def_MapPoint_UseMapPoint, "select this option if you want to use MapPoint dome procedures.")
        Me.Def_MapPoint_UseMapPoint.UseVisualStyleBackColor = True
        '
        'GroupBox_ASCOMLogFiles
        '
        Me.GroupBox_ASCOMLogFiles.Controls.Add(Me.Button_ViewLog_ASCOM)
        Me.GroupBox_ASCOMLogFiles.Location = New System.Drawing.Point(9, 106)
        Me.GroupBox_ASCOMLogFiles.Name = "GroupBox_ASCOMLogFiles"
        Me.GroupBox_ASCOMLogFiles.Size = New System.Drawing.Size(243, 66)
        Me.GroupBox_ASCOMLogFiles.TabIndex = 71
        Me.GroupBox_ASCOMLogFiles.TabStop = False
        Me.GroupBox_ASCOMLogFiles.Text = "ASCOM Command Log File"
        '
        'Button_ViewLog_ASCOM
        '
        Me.Button_ViewLog_ASCOM.Location = New System.Drawing.Point(116, 19)
        Me.Button_ViewLog_ASCOM.Name = "Button_ViewLog_ASCOM"
        Me.Button_ViewLog_ASCOM.Size = New System.Drawing.Size(116, 23)
        Me.Button_ViewLog_ASCOM.TabIndex = 2
        Me.Button_ViewLog_ASCOM.Text = "View Ascom Log"
        Me.Button_ViewLog_ASCOM.UseVisualStyleBackColor = True
        '
        'GroupBox_LogFiles
        '
        Me.GroupBox_LogFiles.Controls.Add(Me.Def_Log_Max_File_Size)
        Me.GroupBox_LogFiles.Controls.Add(Me.Label101)
        Me.GroupBox_LogFiles.Controls.Add(Me.Label99)
        Me.GroupBox_LogFiles.Controls.Add(Me.Button_ViewLog)
        Me.GroupBox_LogFiles.Controls.Add(Me.Def_Log_Enable)
        Me.GroupBox_LogFiles.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox_LogFiles.Name = "GroupBox_LogFiles"
        Me.GroupBox_LogFiles.Size = New System.Drawing.Size(243, 94)
        Me.GroupBox_LogFiles.TabIndex = 62
        Me.GroupBox_LogFiles.TabStop = False
        Me.GroupBox_LogFiles.Text = "MiveVia Log File"
        '
        'Def_Log_Max_File_Size
        '
        Me.Def_Log_Max_File_Size.Location = New System.Drawing.Point(116, 69)
        Me.Def_Log_Max_File_Size.Name = "Def_Log_Max_File_Size"
        Me.Def_Log_Max_File_Size.Size = New System.Drawing.Size(51, 20)
        Me.Def_Log_Max_File_Size.TabIndex = 70
        Me.Def_Log_Max_File_Size.Text = "1024"
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label101.Location = New System.Drawing.Point(174, 72)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(22, 13)
        Me.Label101.TabIndex = 69
        Me.Label101.Text = "kB"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(9, 72)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(87, 13)
        Me.Label99.TabIndex = 67
        Me.Label99.Text = "Max Log file Size"
        '
        'Button_ViewLog
        '
        Me.Button_ViewLog.Location = New System.Drawing.Point(116, 40)
        Me.Button_ViewLog.Name = "Button_ViewLog"
        Me.Button_ViewLog.Size = New System.Drawing.Size(114, 23)
        Me.Button_ViewLog.TabIndex = 2
        Me.Button_ViewLog.Text = "View Log File"
        Me.Button_ViewLog.UseVisualStyleBackColor = True
        '
        'Def_Log_Enable
        '
        Me.Def_Log_Enable.AutoSize = True
        Me.Def_Log_Enable.Location = New System.Drawing.Point(11, 44)
        Me.Def_Log_Enable.Name = "Def_Log_Enable"
        Me.Def_Log_Enable.Size = New System.Drawing.Size(80, 17)
        Me.Def_Log_Enable.TabIndex = 1
        Me.Def_Log_Enable.Text = "Log Enable"
        Me.ToolTip1.SetToolTip(Me.Def_Log_Enable, "Log Enable/Disable." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "All logs from card will be saved to file.")
        Me.Def_Log_Enable.UseVisualStyleBackColor = True
        '
        'Active_Heating_Sensors
        '
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Preset_Card)
        Me.Active_Heating_Sensors.Controls.Add(Me.Label62)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Disable_All)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Configured)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Graph_Enabled)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_Enabled)
        Me.Active_Heating_Sensors.Controls.Add(Me.Button_Active_Sensors_Display_All)
        Me.Active_Heating_Sensors.Controls.Add(Me.DataGridView_Thermostates)
        Me.Active_Heating_Sensors.Location = New System.Drawing.Point(4, 22)
        Me.Active_Heating_Sensors.Name = "Active_Heating_Sensors"
        Me.Active_Heating_Sensors.Padding = New System.Windows.Forms.Padding(3)
        Me.Active_Heating_Sensors.Size = New System.Drawing.Size(487, 460)
    
    End Sub

End Class
