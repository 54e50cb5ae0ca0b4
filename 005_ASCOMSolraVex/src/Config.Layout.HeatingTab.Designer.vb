Partial Class Config
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Active_Heating_Sensors.TabIndex = 13
        Me.Active_Heating_Sensors.Text = "Active Sensors"
        Me.Active_Heating_Sensors.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM
        '
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Location = New System.Drawing.Point(399, 256)
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Name = "Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM"
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Size = New System.Drawing.Size(85, 49)
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.TabIndex = 3
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Text = "Preset" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Weather" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Station" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM, "Preset typical sensors for" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Weather Station, Cloud Sensor " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and SQM sensor")
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_Preset_Card
        '
        Me.Button_Active_Sensors_Display_Preset_Card.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Active_Sensors_Display_Preset_Card.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Active_Sensors_Display_Preset_Card.Location = New System.Drawing.Point(399, 211)
        Me.Button_Active_Sensors_Display_Preset_Card.Name = "Button_Active_Sensors_Display_Preset_Card"
        Me.Button_Active_Sensors_Display_Preset_Card.Size = New System.Drawing.Size(85, 39)
        Me.Button_Active_Sensors_Display_Preset_Card.TabIndex = 3
        Me.Button_Active_Sensors_Display_Preset_Card.Text = "Preset" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Preset_Card, "Preset typical sensors for MiveVia card")
        Me.Button_Active_Sensors_Display_Preset_Card.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(402, 15)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(26, 13)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "List:"
        '
        'Button_Active_Sensors_Display_Disable_All
        '
        Me.Button_Active_Sensors_Display_Disable_All.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Active_Sensors_Display_Disable_All.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Active_Sensors_Display_Disable_All.Location = New System.Drawing.Point(398, 415)
        Me.Button_Active_Sensors_Display_Disable_All.Name = "Button_Active_Sensors_Display_Disable_All"
        Me.Button_Active_Sensors_Display_Disable_All.Size = New System.Drawing.Size(82, 39)
        Me.Button_Active_Sensors_Display_Disable_All.TabIndex = 1
        Me.Button_Active_Sensors_Display_Disable_All.Text = "Disable ALL"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Disable_All, "Disable all sensors.")
        Me.Button_Active_Sensors_Display_Disable_All.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_Configured
        '
        Me.Button_Active_Sensors_Display_Configured.Location = New System.Drawing.Point(402, 121)
        Me.Button_Active_Sensors_Display_Configured.Name = "Button_Active_Sensors_Display_Configured"
        Me.Button_Active_Sensors_Display_Configured.Size = New System.Drawing.Size(82, 23)
        Me.Button_Active_Sensors_Display_Configured.TabIndex = 1
        Me.Button_Active_Sensors_Display_Configured.Text = "Thermostates"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Configured, "Show sensor with thermostate cofigured.")
        Me.Button_Active_Sensors_Display_Configured.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_Graph_Enabled
        '
        Me.Button_Active_Sensors_Display_Graph_Enabled.Location = New System.Drawing.Point(401, 92)
        Me.Button_Active_Sensors_Display_Graph_Enabled.Name = "Button_Active_Sensors_Display_Graph_Enabled"
        Me.Button_Active_Sensors_Display_Graph_Enabled.Size = New System.Drawing.Size(83, 23)
        Me.Button_Active_Sensors_Display_Graph_Enabled.TabIndex = 1
        Me.Button_Active_Sensors_Display_Graph_Enabled.Text = "On Graph"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Graph_Enabled, "Show sensor displayed on the Graph " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in Main driver window.")
        Me.Button_Active_Sensors_Display_Graph_Enabled.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_Enabled
        '
        Me.Button_Active_Sensors_Display_Enabled.Location = New System.Drawing.Point(401, 63)
        Me.Button_Active_Sensors_Display_Enabled.Name = "Button_Active_Sensors_Display_Enabled"
        Me.Button_Active_Sensors_Display_Enabled.Size = New System.Drawing.Size(83, 23)
        Me.Button_Active_Sensors_Display_Enabled.TabIndex = 1
        Me.Button_Active_Sensors_Display_Enabled.Text = "Enabled"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_Enabled, "Show only Enabled sesnors." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This list of sensors will be displayed into " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the Internal Sensor l" &
        "ist on the Main driver window.")
        Me.Button_Active_Sensors_Display_Enabled.UseVisualStyleBackColor = True
        '
        'Button_Active_Sensors_Display_All
        '
        Me.Button_Active_Sensors_Display_All.Location = New System.Drawing.Point(402, 34)
        Me.Button_Active_Sensors_Display_All.Name = "Button_Active_Sensors_Display_All"
        Me.Button_Active_Sensors_Display_All.Size = New System.Drawing.Size(82, 23)
        Me.Button_Active_Sensors_Display_All.TabIndex = 1
        Me.Button_Active_Sensors_Display_All.Text = "All"
        Me.ToolTip1.SetToolTip(Me.Button_Active_Sensors_Display_All, "Show all possible driver sensors.")
        Me.Button_Active_Sensors_Display_All.UseVisualStyleBackColor = True
        '
        'DataGridView_Thermostates
        '
        Me.DataGridView_Thermostates.AllowUserToAddRows = False
        Me.DataGridView_Thermostates.AllowUserToDeleteRows = False
        Me.DataGridView_Thermostates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Thermostates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Heating_Sensor, Me.Heating_Mode, Me.Heating_Enabled, Me.Graph})
        Me.DataGridView_Thermostates.Location = New System.Drawing.Point(7, 4)
        Me.DataGridView_Thermostates.Name = "DataGridView_Thermostates"
        Me.DataGridView_Thermostates.RowHeadersWidth = 20
        Me.DataGridView_Thermostates.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView_Thermostates.Size = New System.Drawing.Size(388, 450)
        Me.DataGridView_Thermostates.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridView_Thermostates, resources.GetString("DataGridView_Thermostates.ToolTip"))
        '
        'Heating_Sensor
        '
        Me.Heating_Sensor.FillWeight = 200.0!
        Me.Heating_Sensor.HeaderText = "Sensor"
        Me.Heating_Sensor.Name = "Heating_Sensor"
        Me.Heating_Sensor.ReadOnly = True
        Me.Heating_Sensor.ToolTipText = "Sensor Name"
        Me.Heating_Sensor.Width = 200
        '
        'Heating_Mode
        '
        Me.Heating_Mode.HeaderText = "Mode"
        Me.Heating_Mode.MinimumWidth = 50
        Me.Heating_Mode.Name = "Heating_Mode"
        Me.Heating_Mode.ReadOnly = True
        Me.Heating_Mode.ToolTipText = "Heater Mode"
        Me.Heating_Mode.Width = 50
        '
        'Heating_Enabled
        '
        Me.Heating_Enabled.FalseValue = "0"
        Me.Heating_Enabled.HeaderText = "Enabled"
        Me.Heating_Enabled.MinimumWidth = 50
        Me.Heating_Enabled.Name = "Heating_Enabled"
        Me.Heating_Enabled.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Heating_Enabled.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Heating_Enabled.ToolTipText = "Enabled/Disabled"
        Me.Heating_Enabled.TrueValue = "1"
        Me.Heating_Enabled.Width = 50
        '
        'Graph
        '
        Me.Graph.FalseValue = "0"
        Me.Graph.FillWeight = 50.0!
        Me.Graph.HeaderText = "Graph"
        Me.Graph.MinimumWidth = 50
        Me.Graph.Name = "Graph"
        Me.Graph.TrueValue = "1"
        Me.Graph.Width = 50
        '
        'DomeHeat
        '
        Me.DomeHeat.Controls.Add(Me.GroupBox_Mirror_2_Heater)
        Me.DomeHeat.Controls.Add(Me.GroupBox_Mirror_1_Heater)
        Me.DomeHeat.Controls.Add(Me.GroupBox_Heater_Motor_Box)
        Me.DomeHeat.Controls.Add(Me.GroupBox_Heaters_Edit)
        Me.DomeHeat.Location = New System.Drawing.Point(4, 22)
        Me.DomeHeat.Name = "DomeHeat"
        Me.DomeHeat.Size = New System.Drawing.Size(487, 460)
        Me.DomeHeat.TabIndex = 7
        Me.DomeHeat.Text = "Heating"
        Me.DomeHeat.UseVisualStyleBackColor = True
        '
        'GroupBox_Mirror_2_Heater
        '
        Me.GroupBox_Mirror_2_Heater.Controls.Add(Me.Def_Heater_Mirror_2_Relative_To_Outside)
        Me.GroupBox_Mirror_2_Heater.Controls.Add(Me.Def_Heater_Mirror_2_Set_Temperature)
        Me.GroupBox_Mirror_2_Heater.Controls.Add(Me.Button_Mirror_2_Heat_Disable)
        Me.GroupBox_Mirror_2_Heater.Controls.Add(Me.Button_Mirror_2_Heat_Enable)
        Me.GroupBox_Mirror_2_Heater.Location = New System.Drawing.Point(283, 386)
        Me.GroupBox_Mirror_2_Heater.Name = "GroupBox_Mirror_2_Heater"
        Me.GroupBox_Mirror_2_Heater.Size = New System.Drawing.Size(197, 71)
        Me.GroupBox_Mirror_2_Heater.TabIndex = 96
        Me.GroupBox_Mirror_2_Heater.TabStop = False
        Me.GroupBox_Mirror_2_Heater.Text = "Mirror 2 heating"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Mirror_2_Heater, resources.GetString("GroupBox_Mirror_2_Heater.ToolTip"))
        '
        'Def_Heater_Mirror_2_Relative_To_Outside
        '
        Me.Def_Heater_Mirror_2_Relative_To_Outside.AutoSize = True
        Me.Def_Heater_Mirror_2_Relative_To_Outside.Location = New System.Drawing.Point(77, 50)
        Me.Def_Heater_Mirror_2_Relative_To_Outside.Name = "Def_Heater_Mirror_2_Relative_To_Outside"
        Me.Def_Heater_Mirror_2_Relative_To_Outside.Size = New System.Drawing.Size(116, 17)
        Me.Def_Heater_Mirror_2_Relative_To_Outside.TabIndex = 94
        Me.Def_Heater_Mirror_2_Relative_To_Outside.Text = "Relative to Outside"
        Me.ToolTip1.SetToolTip(Me.Def_Heater_Mirror_2_Relative_To_Outside, "Mirror heating will work relative to Outside temepratue" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in degrees entered above." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Heater_Mirror_2_Relative_To_Outside.UseVisualStyleBackColor = True
        '
        'Def_Heater_Mirror_2_Set_Temperature
        '
        Me.Def_Heater_Mirror_2_Set_Temperature.BackColor = System.Drawing.Color.Transparent
        Me.Def_Heater_Mirror_2_Set_Temperature.Location = New System.Drawing.Point(72, 19)
        Me.Def_Heater_Mirror_2_Set_Temperature.Name = "Def_Heater_Mirror_2_Set_Temperature"
        Me.Def_Heater_Mirror_2_Set_Temperature.PWM_Name = "Mirror 2"
        Me.Def_Heater_Mirror_2_Set_Temperature.PWM_Value = 100
        Me.Def_Heater_Mirror_2_Set_Temperature.Range_Max = 100
        Me.Def_Heater_Mirror_2_Set_Temperature.Range_Min = -100
        Me.Def_Heater_Mirror_2_Set_Temperature.Size = New System.Drawing.Size(112, 41)
        Me.Def_Heater_Mirror_2_Set_Temperature.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.Def_Heater_Mirror_2_Set_Temperature, resources.GetString("Def_Heater_Mirror_2_Set_Temperature.ToolTip"))
        '
        'Button_Mirror_2_Heat_Disable
        '
        Me.Button_Mirror_2_Heat_Disable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Mirror_2_Heat_Disable.Location = New System.Drawing.Point(9, 42)
        Me.Button_Mirror_2_Heat_Disable.Name = "Button_Mirror_2_Heat_Disable"
        Me.Button_Mirror_2_Heat_Disable.Size = New System.Drawing.Size(61, 23)
        Me.Button_Mirror_2_Heat_Disable.TabIndex = 0
        Me.Button_Mirror_2_Heat_Disable.Text = "Disable"
        Me.ToolTip1.SetToolTip(Me.Button_Mirror_2_Heat_Disable, "Disable Mirror 2 heating")
        Me.Button_Mirror_2_Heat_Disable.UseVisualStyleBackColor = True
        '
        'Button_Mirror_2_Heat_Enable
        '
        Me.Button_Mirror_2_Heat_Enable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Mirror_2_Heat_Enable.Location = New System.Drawing.Point(9, 19)
        Me.Button_Mirror_2_Heat_Enable.Name = "Button_Mirror_2_Heat_Enable"
        Me.Button_Mirror_2_Heat_Enable.Size = New System.Drawing.Size(61, 23)
        Me.Button_Mirror_2_Heat_Enable.TabIndex = 0
        Me.Button_Mirror_2_Heat_Enable.Text = "Enable"
        Me.ToolTip1.SetToolTip(Me.Button_Mirror_2_Heat_Enable, "Enable Mirror 2 heating")
        Me.Button_Mirror_2_Heat_Enable.UseVisualStyleBackColor = True
        '
        'GroupBox_Mirror_1_Heater
        '
        Me.GroupBox_Mirror_1_Heater.Controls.Add(Me.Def_Heater_Mirror_1_Relative_To_Outside)
        Me.GroupBox_Mirror_1_Heater.Controls.Add(Me.Def_Heater_Mirror_1_Set_Temperature)
        Me.GroupBox_Mirror_1_Heater.Controls.Add(Me.Button_Mirror_1_Heat_Disable)
        Me.GroupBox_Mirror_1_Heater.Controls.Add(Me.Button_Mirror_1_Heat_Enable)
        Me.GroupBox_Mirror_1_Heater.Location = New System.Drawing.Point(283, 315)
        Me.GroupBox_Mirror_1_Heater.Name = "GroupBox_Mirror_1_Heater"
        Me.GroupBox_Mirror_1_Heater.Size = New System.Drawing.Size(197, 71)
        Me.GroupBox_Mirror_1_Heater.TabIndex = 96
        Me.GroupBox_Mirror_1_Heater.TabStop = False
        Me.GroupBox_Mirror_1_Heater.Text = "Mirror 1 heating"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Mirror_1_Heater, resources.GetString("GroupBox_Mirror_1_Heater.ToolTip"))
        '
        'Def_Heater_Mirror_1_Relative_To_Outside
        '
        Me.Def_Heater_Mirror_1_Relative_To_Outside.AutoSize = True
        Me.Def_Heater_Mirror_1_Relative_To_Outside.Location = New System.Drawing.Point(77, 50)
        Me.Def_Heater_Mirror_1_Relative_To_Outside.Name = "Def_Heater_Mirror_1_Relative_To_Outside"
        Me.Def_Heater_Mirror_1_Relative_To_Outside.Size = New System.Drawing.Size(116, 17)
        Me.Def_Heater_Mirror_1_Relative_To_Outside.TabIndex = 94
        Me.Def_Heater_Mirror_1_Relative_To_Outside.Text = "Relative to Outside"
        Me.ToolTip1.SetToolTip(Me.Def_Heater_Mirror_1_Relative_To_Outside, "Mirror heating will work relative to Outside temepratue" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in degrees entered above.")
        Me.Def_Heater_Mirror_1_Relative_To_Outside.UseVisualStyleBackColor = True
        '
        'Def_Heater_Mirror_1_Set_Temperature
        '
        Me.Def_Heater_Mirror_1_Set_Temperature.BackColor = System.Drawing.Color.Transparent
        Me.Def_Heater_Mirror_1_Set_Temperature.Location = New System.Drawing.Point(72, 19)
        Me.Def_Heater_Mirror_1_Set_Temperature.Name = "Def_Heater_Mirror_1_Set_Temperature"
        Me.Def_Heater_Mirror_1_Set_Temperature.PWM_Name = "Mirror 1"
        Me.Def_Heater_Mirror_1_Set_Temperature.PWM_Value = 100
        Me.Def_Heater_Mirror_1_Set_Temperature.Range_Max = 100
        Me.Def_Heater_Mirror_1_Set_Temperature.Range_Min = -100
        Me.Def_Heater_Mirror_1_Set_Temperature.Size = New System.Drawing.Size(112, 41)
        Me.Def_Heater_Mirror_1_Set_Temperature.TabIndex = 93
        Me.ToolTip1.SetToolTip(Me.Def_Heater_Mirror_1_Set_Temperature, resources.GetString("Def_Heater_Mirror_1_Set_Temperature.ToolTip"))
        '
        'Button_Mirror_1_Heat_Disable
        '
        Me.Button_Mirror_1_Heat_Disable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Mirror_1_Heat_Disable.Location = New System.Drawing.Point(9, 42)
        Me.Button_Mirror_1_Heat_Disable.Name = "Button_Mirror_1_Heat_Disable"
        Me.Button_Mirror_1_Heat_Disable.Size = New System.Drawing.Size(61, 23)
        Me.Button_Mirror_1_Heat_Disable.TabIndex = 0
        Me.Button_Mirror_1_Heat_Disable.Text = "Disable"
        Me.ToolTip1.SetToolTip(Me.Button_Mirror_1_Heat_Disable, "Disable Mirror 1 heating")
        Me.Button_Mirror_1_Heat_Disable.UseVisualStyleBackColor = True
        '
        'Button_Mirror_1_Heat_Enable
        '
        Me.Button_Mirror_1_Heat_Enable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Mirror_1_Heat_Enable.Location = New System.Drawing.Point(9, 19)
        Me.Button_Mirror_1_Heat_Enable.Name = "Button_Mirror_1_Heat_Enable"
        Me.Button_Mirror_1_Heat_Enable.Size = New System.Drawing.Size(61, 23)
        Me.Button_Mirror_1_Heat_Enable.TabIndex = 0
        Me.Button_Mirror_1_Heat_Enable.Text = "Enable"
        Me.ToolTip1.SetToolTip(Me.Button_Mirror_1_Heat_Enable, "Enable Mirror 1 heating")
        Me.Button_Mirror_1_Heat_Enable.UseVisualStyleBackColor = True
        '
        'GroupBox_Heater_Motor_Box
        '
        Me.GroupBox_Heater_Motor_Box.Controls.Add(Me.Button_Heat_Enable)
        Me.GroupBox_Heater_Motor_Box.Controls.Add(Me.Button_Heat_Disable)
        Me.GroupBox_Heater_Motor_Box.Controls.Add(Me.Def_Heater_Preset_Temperature)
        Me.GroupBox_Heater_Motor_Box.Controls.Add(Me.Label178)
        Me.GroupBox_Heater_Motor_Box.Location = New System.Drawing.Point(8, 314)
        Me.GroupBox_Heater_Motor_Box.Name = "GroupBox_Heater_Motor_Box"
        Me.GroupBox_Heater_Motor_Box.Size = New System.Drawing.Size(267, 79)
        Me.GroupBox_Heater_Motor_Box.TabIndex = 95
        Me.GroupBox_Heater_Motor_Box.TabStop = False
        Me.GroupBox_Heater_Motor_Box.Text = "Card Motors/Box/CloudSensor default presets"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Heater_Motor_Box, "Enable typical heating parameters for selected card ")
        '
        'Button_Heat_Enable
        '
        Me.Button_Heat_Enable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Heat_Enable.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Heat_Enable.Location = New System.Drawing.Point(96, 19)
        Me.Button_Heat_Enable.Name = "Button_Heat_Enable"
        Me.Button_Heat_Enable.Size = New System.Drawing.Size(64, 23)
        Me.Button_Heat_Enable.TabIndex = 94
        Me.Button_Heat_Enable.Text = "Enable"
        Me.ToolTip1.SetToolTip(Me.Button_Heat_Enable, "Enable typical heating parameters for selected card " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and set it to Triger temperature." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For dome card it is motor and box " &
        "heaters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For shutter card it is motor, box, and rain sensor heaters.")
        Me.Button_Heat_Enable.UseVisualStyleBackColor = True
        '
        'Button_Heat_Disable
        '
        Me.Button_Heat_Disable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Heat_Disable.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Heat_Disable.Location = New System.Drawing.Point(96, 48)
        Me.Button_Heat_Disable.Name = "Button_Heat_Disable"
        Me.Button_Heat_Disable.Size = New System.Drawing.Size(64, 23)
        Me.Button_Heat_Disable.TabIndex = 91
        Me.Button_Heat_Disable.Text = "Disable"
        Me.ToolTip1.SetToolTip(Me.Button_Heat_Disable, "Disable all heaters on the card and into the driver.")
        Me.Button_Heat_Disable.UseVisualStyleBackColor = True
        '
        'Def_Heater_Preset_Temperature
        '
        Me.Def_Heater_Preset_Temperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Heater_Preset_Temperature.Location = New System.Drawing.Point(12, 39)
        Me.Def_Heater_Preset_Temperature.Mask = "#00.00"
        Me.Def_Heater_Preset_Temperature.Name = "Def_Heater_Preset_Temperature"
        Me.Def_Heater_Preset_Temperature.Size = New System.Drawing.Size(52, 20)
        Me.Def_Heater_Preset_Temperature.TabIndex = 92
        Me.Def_Heater_Preset_Temperature.Text = "20"
        Me.ToolTip1.SetToolTip(Me.Def_Heater_Preset_Temperature, "Thermostat temperature")
        '
        'Label178
        '
        Me.Label178.AutoSize = True
        Me.Label178.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label178.Location = New System.Drawing.Point(9, 19)
        Me.Label178.Name = "Label178"
        Me.Label178.Size = New System.Drawing.Size(67, 13)
        Me.Label178.TabIndex = 9
        Me.Label178.Text = "Temperature"
        '
        'GroupBox_Heaters_Edit
        '
        Me.GroupBox_Heaters_Edit.Controls.Add(Me.Button_Heating_Disable_ALL)
        Me.GroupBox_Heaters_Edit.Controls.Add(Me.Button_Heating_Enable_ALL)
        Me.GroupBox_Heaters_Edit.Controls.Add(Me.GroupBox_Save_Selected_Heater)
        Me.GroupBox_Heaters_Edit.Controls.Add(Me.GroupBox_Select_Heater)
        Me.GroupBox_Heaters_Edit.Controls.Add(Me.GroupBox_Heater_Parameters)
        Me.GroupBox_Heaters_Edit.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox_Heaters_Edit.Name = "GroupBox_Heaters_Edit"
        Me.GroupBox_Heaters_Edit.Size = New System.Drawing.Size(472, 303)
        Me.GroupBox_Heaters_Edit.TabIndex = 93
        Me.GroupBox_Heaters_Edit.TabStop = False
        Me.GroupBox_Heaters_Edit.Text = "Heating / Termostate / Special Control System"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Heaters_Edit, "This option allow you to set thermostates, dew controll " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or triger" &
        " relays for selected sensors")
        '
        'Button_Heating_Disable_ALL
        '
        Me.Button_Heating_Disable_ALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Heating_Disable_ALL.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Heating_Disable_ALL.Location = New System.Drawing.Point(401, 37)
        Me.Button_Heating_Disable_ALL.Name = "Button_Heating_Disable_ALL"
        Me.Button_Heating_Disable_ALL.Size = New System.Drawing.Size(64, 35)
        Me.Button_Heating_Disable_ALL.TabIndex = 92
        Me.Button_Heating_Disable_ALL.Text = "Disable ALL"
        Me.ToolTip1.SetToolTip(Me.Button_Heating_Disable_ALL, "Disable all thermostates")
        Me.Button_Heating_Disable_ALL.UseVisualStyleBackColor = True
        '
        'Button_Heating_Enable_ALL
        '
        Me.Button_Heating_Enable_ALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Heating_Enable_ALL.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Heating_Enable_ALL.Location = New System.Drawing.Point(335, 37)
        Me.Button_Heating_Enable_ALL.Name = "Button_Heating_Enable_ALL"
        Me.Button_Heating_Enable_ALL.Size = New System.Drawing.Size(64, 35)
        Me.Button_Heating_Enable_ALL.TabIndex = 92
        Me.Button_Heating_Enable_ALL.Text = "Enable ALL"
        Me.ToolTip1.SetToolTip(Me.Button_Heating_Enable_ALL, "Enable all configured thermostates")
        Me.Button_Heating_Enable_ALL.UseVisualStyleBackColor = True
        '
        'GroupBox_Save_Selected_Heater
        '
        Me.GroupBox_Save_Selected_Heater.Controls.Add(Me.th_Save_Settings)
        Me.GroupBox_Save_Selected_Heater.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Save_Selected_Heater.Location = New System.Drawing.Point(3, 252)
        Me.GroupBox_Save_Selected_Heater.Name = "GroupBox_Save_Selected_Heater"
        Me.GroupBox_Save_Selected_Heater.Size = New System.Drawing.Size(463, 46)
        Me.GroupBox_Save_Selected_Heater.TabIndex = 96
        Me.GroupBox_Save_Selected_Heater.TabStop = False
        Me.GroupBox_Save_Selected_Heater.Text = "3. Save settings for sensor"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Save_Selected_Heater, "After parameters set - click on button " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Save settings for selecte" &
        "d thermometer""")
        '
        'th_Save_Settings
        '
        Me.th_Save_Settings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Save_Settings.ForeColor = System.Drawing.Color.Maroon
        Me.th_Save_Settings.Location = New System.Drawing.Point(25, 16)
        Me.th_Save_Settings.Name = "th_Save_Settings"
        Me.th_Save_Settings.Size = New System.Drawing.Size(371, 23)
        Me.th_Save_Settings.TabIndex = 81
        Me.th_Save_Settings.Text = "Save Settings for selected thermometer/sensor"
        Me.ToolTip1.SetToolTip(Me.th_Save_Settings, "After setting thermometer parameters please " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "click this batton f" &
        "or save and activate it.")
        Me.th_Save_Settings.UseVisualStyleBackColor = True
        '
        'GroupBox_Select_Heater
        '
        Me.GroupBox_Select_Heater.Controls.Add(Me.Selected_Sensor_Idx)
        Me.GroupBox_Select_Heater.Controls.Add(Me.Label177)
        Me.GroupBox_Select_Heater.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox_Select_Heater.Location = New System.Drawing.Point(3, 19)
        Me.GroupBox_Select_Heater.Name = "GroupBox_Select_Heater"
        Me.GroupBox_Select_Heater.Size = New System.Drawing.Size(325, 53)
        Me.GroupBox_Select_Heater.TabIndex = 79
        Me.GroupBox_Select_Heater.TabStop = False
        Me.GroupBox_Select_Heater.Text = "1. Select Thermometer/Sensor"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Select_Heater, "At first please select sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "it can be any thermometer or di" &
        "gital input from the card or driver")
        '
        'Selected_Sensor_Idx
        '
        Me.Selected_Sensor_Idx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Selected_Sensor_Idx.FormattingEnabled = True
        Me.Selected_Sensor_Idx.Location = New System.Drawing.Point(90, 21)
        Me.Selected_Sensor_Idx.Name = "Selected_Sensor_Idx"
        Me.Selected_Sensor_Idx.Size = New System.Drawing.Size(224, 21)
        Me.Selected_Sensor_Idx.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.Selected_Sensor_Idx, "Select sensor name")
        '
        'Label177
        '
        Me.Label177.AutoSize = True
        Me.Label177.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label177.Location = New System.Drawing.Point(8, 26)
        Me.Label177.Name = "Label177"
        Me.Label177.Size = New System.Drawing.Size(73, 13)
        Me.Label177.TabIndex = 8
        Me.Label177.Text = "Select Sensor"
        '
        'GroupBox_Heater_Parameters
        '
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_unit)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Dev_Control_Compare_Thermometer)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_On_Graph)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Enabled)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_thermometer_name)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_script_name)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Controlled_by_Hardware)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label162)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Relay_1)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Histeresis)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label172)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label160)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label153)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label173)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_offset)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Triger_Temperature)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Read_Interval)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label161)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label174)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label163)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Relay_2)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Thermostate_Mode)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label193)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.th_Thermostate_Name)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label154)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label180)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label175)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label194)
        Me.GroupBox_Heater_Parameters.Controls.Add(Me.Label176)
        Me.GroupBox_Heater_Parameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_Heater_Parameters.Location = New System.Drawing.Point(3, 71)
        Me.GroupBox_Heater_Parameters.Name = "GroupBox_Heater_Parameters"
        Me.GroupBox_Heater_Parameters.Size = New System.Drawing.Size(463, 182)
        Me.GroupBox_Heater_Parameters.TabIndex = 80
        Me.GroupBox_Heater_Parameters.TabStop = False
        Me.GroupBox_Heater_Parameters.Text = "2. Set Parameters "
        Me.ToolTip1.SetToolTip(Me.GroupBox_Heater_Parameters, "Next - set termostate parameters")
        '
        'th_unit
        '
        Me.th_unit.FormattingEnabled = True
        Me.th_unit.Items.AddRange(New Object() {"%", "V", "Enc", "°C", "km/h", "Deg", "W/mkw"})
        Me.th_unit.Location = New System.Drawing.Point(270, 33)
        Me.th_unit.Name = "th_unit"
        Me.th_unit.Size = New System.Drawing.Size(44, 21)
        Me.th_unit.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.th_unit, "select the Unit (Degree, V, clk)")
        '
        'th_Dev_Control_Compare_Thermometer
        '
        Me.th_Dev_Control_Compare_Thermometer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Dev_Control_Compare_Thermometer.FormattingEnabled = True
        Me.th_Dev_Control_Compare_Thermometer.Location = New System.Drawing.Point(198, 114)
        Me.th_Dev_Control_Compare_Thermometer.Name = "th_Dev_Control_Compare_Thermometer"
        Me.th_Dev_Control_Compare_Thermometer.Size = New System.Drawing.Size(187, 21)
        Me.th_Dev_Control_Compare_Thermometer.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.th_Dev_Control_Compare_Thermometer, "if you want tou can set compare thermometer - for dew controll")
        '
        'th_On_Graph
        '
        Me.th_On_Graph.AutoSize = True
        Me.th_On_Graph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_On_Graph.Location = New System.Drawing.Point(371, 33)
        Me.th_On_Graph.Name = "th_On_Graph"
        Me.th_On_Graph.Size = New System.Drawing.Size(72, 17)
        Me.th_On_Graph.TabIndex = 94
        Me.th_On_Graph.Text = "On Graph"
        Me.th_On_Graph.UseVisualStyleBackColor = True
        '
        'th_Enabled
        '
        Me.th_Enabled.AutoSize = True
        Me.th_Enabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Enabled.Location = New System.Drawing.Point(371, 14)
        Me.th_Enabled.Name = "th_Enabled"
        Me.th_Enabled.Size = New System.Drawing.Size(65, 17)
        Me.th_Enabled.TabIndex = 94
        Me.th_Enabled.Text = "Enabled"
        Me.ToolTip1.SetToolTip(Me.th_Enabled, "Eneble selected theropstat")
        Me.th_Enabled.UseVisualStyleBackColor = True
        '
        'th_thermometer_name
        '
        Me.th_thermometer_name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_thermometer_name.Location = New System.Drawing.Point(14, 33)
        Me.th_thermometer_name.Name = "th_thermometer_name"
        Me.th_thermometer_name.Size = New System.Drawing.Size(121, 20)
        Me.th_thermometer_name.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.th_thermometer_name, "set the name of this input")
        '
        'th_script_name
        '
        Me.th_script_name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_script_name.Location = New System.Drawing.Point(252, 156)
        Me.th_script_name.Name = "th_script_name"
        Me.th_script_name.Size = New System.Drawing.Size(132, 20)
        Me.th_script_name.TabIndex = 95
        Me.th_script_name.Text = "none"
        Me.ToolTip1.SetToolTip(Me.th_script_name, "Script name for this thermostate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Script will be started before rel" &
        "ay set.")
        '
        'th_Controlled_by_Hardware
        '
        Me.th_Controlled_by_Hardware.AutoSize = True
        Me.th_Controlled_by_Hardware.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Controlled_by_Hardware.Location = New System.Drawing.Point(371, 67)
        Me.th_Controlled_by_Hardware.Name = "th_Controlled_by_Hardware"
        Me.th_Controlled_by_Hardware.Size = New System.Drawing.Size(86, 30)
        Me.th_Controlled_by_Hardware.TabIndex = 94
        Me.th_Controlled_by_Hardware.Text = "Controlled " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "by Hardware"
        Me.ToolTip1.SetToolTip(Me.th_Controlled_by_Hardware, "set this option if card can controll this sensor on hardware lewel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for eq" &
        " if you want to set motor or mirror heating")
        Me.th_Controlled_by_Hardware.UseVisualStyleBackColor = True
        '
        'Label162
        '
        Me.Label162.AutoSize = True
        Me.Label162.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label162.Location = New System.Drawing.Point(209, 17)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(35, 13)
        Me.Label162.TabIndex = 8
        Me.Label162.Text = "Offset"
        '
        'th_Relay_1
        '
        Me.th_Relay_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Relay_1.FormattingEnabled = True
        Me.th_Relay_1.Location = New System.Drawing.Point(14, 155)
        Me.th_Relay_1.Name = "th_Relay_1"
        Me.th_Relay_1.Size = New System.Drawing.Size(94, 21)
        Me.th_Relay_1.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.th_Relay_1, "Relay name wich will be turn On by thermostate")
        '
        'th_Histeresis
        '
        Me.th_Histeresis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Histeresis.Location = New System.Drawing.Point(114, 114)
        Me.th_Histeresis.Mask = "#00.00"
        Me.th_Histeresis.Name = "th_Histeresis"
        Me.th_Histeresis.Size = New System.Drawing.Size(52, 20)
        Me.th_Histeresis.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.th_Histeresis, "set histeresis for temperatur")
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label172.Location = New System.Drawing.Point(140, 17)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(71, 13)
        Me.Label172.TabIndex = 8
        Me.Label172.Text = "Read Interval"
        '
        'Label160
        '
        Me.Label160.AutoSize = True
        Me.Label160.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label160.Location = New System.Drawing.Point(249, 139)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(65, 13)
        Me.Label160.TabIndex = 8
        Me.Label160.Text = "Script Name"
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label153.Location = New System.Drawing.Point(11, 17)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(100, 13)
        Me.Label153.TabIndex = 8
        Me.Label153.Text = "Thermometer Name"
        '
        'Label173
        '
        Me.Label173.AutoSize = True
        Me.Label173.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label173.Location = New System.Drawing.Point(11, 139)
        Me.Label173.Name = "Label173"
        Me.Label173.Size = New System.Drawing.Size(40, 13)
        Me.Label173.TabIndex = 8
        Me.Label173.Text = "Relay1"
        '
        'th_offset
        '
        Me.th_offset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_offset.Location = New System.Drawing.Point(213, 33)
        Me.th_offset.Mask = "#00.00"
        Me.th_offset.Name = "th_offset"
        Me.th_offset.Size = New System.Drawing.Size(51, 20)
        Me.th_offset.TabIndex = 92
        Me.th_offset.Text = "0"
        Me.ToolTip1.SetToolTip(Me.th_offset, "you can add any ofset to value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(for eq for adjust thermometers value" &
        ")")
        '
        'th_Triger_Temperature
        '
        Me.th_Triger_Temperature.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Triger_Temperature.Location = New System.Drawing.Point(14, 114)
        Me.th_Triger_Temperature.Mask = "#000.00"
        Me.th_Triger_Temperature.Name = "th_Triger_Temperature"
        Me.th_Triger_Temperature.Size = New System.Drawing.Size(94, 20)
        Me.th_Triger_Temperature.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.th_Triger_Temperature, "set temperature or triger value")
        '
        'th_Read_Interval
        '
        Me.th_Read_Interval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Read_Interval.Location = New System.Drawing.Point(144, 33)
        Me.th_Read_Interval.Mask = "000"
        Me.th_Read_Interval.Name = "th_Read_Interval"
        Me.th_Read_Interval.Size = New System.Drawing.Size(44, 20)
        Me.th_Read_Interval.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.th_Read_Interval, "set the reading interval ( for eq 5s)")
        '
        'Label161
        '
        Me.Label161.AutoSize = True
        Me.Label161.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label161.Location = New System.Drawing.Point(190, 37)
        Me.Label161.Name = "Label161"
        Me.Label161.Size = New System.Drawing.Size(12, 13)
        Me.Label161.TabIndex = 90
        Me.Label161.Text = "s"
        '
        'Label174
        '
        Me.Label174.AutoSize = True
        Me.Label174.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label174.Location = New System.Drawing.Point(111, 139)
        Me.Label174.Name = "Label174"
        Me.Label174.Size = New System.Drawing.Size(40, 13)
        Me.Label174.TabIndex = 8
        Me.Label174.Text = "Relay2"
        '
        'th_Relay_2
        '
        Me.th_Relay_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Relay_2.FormattingEnabled = True
        Me.th_Relay_2.Location = New System.Drawing.Point(114, 155)
        Me.th_Relay_2.Name = "th_Relay_2"
        Me.th_Relay_2.Size = New System.Drawing.Size(120, 21)
        Me.th_Relay_2.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.th_Relay_2, "Second relay for thermostate" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for use it you must deselect " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Controlled by Hardware"" checkbox")
        '
        'th_Thermostate_Mode
        '
        Me.th_Thermostate_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Thermostate_Mode.FormattingEnabled = True
        Me.th_Thermostate_Mode.Location = New System.Drawing.Point(144, 72)
        Me.th_Thermostate_Mode.Name = "th_Thermostate_Mode"
        Me.th_Thermostate_Mode.Size = New System.Drawing.Size(170, 21)
        Me.th_Thermostate_Mode.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.th_Thermostate_Mode, "set thermostate mode (Heating, Cooling, Triger)")
        '
        'Label193
        '
        Me.Label193.AutoSize = True
        Me.Label193.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label193.Location = New System.Drawing.Point(141, 56)
        Me.Label193.Name = "Label193"
        Me.Label193.Size = New System.Drawing.Size(34, 13)
        Me.Label193.TabIndex = 8
        Me.Label193.Text = "Mode"
        '
        'th_Thermostate_Name
        '
        Me.th_Thermostate_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.th_Thermostate_Name.FormattingEnabled = True
        Me.th_Thermostate_Name.Location = New System.Drawing.Point(14, 72)
        Me.th_Thermostate_Name.Name = "th_Thermostate_Name"
        Me.th_Thermostate_Name.Size = New System.Drawing.Size(121, 21)
        Me.th_Thermostate_Name.TabIndex = 91
        Me.ToolTip1.SetToolTip(Me.th_Thermostate_Name, "Select thermostate name")
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label154.Location = New System.Drawing.Point(11, 56)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(97, 13)
        Me.Label154.TabIndex = 8
        Me.Label154.Text = "Thermostate Name"
        '
        'Label180
        '
        Me.Label180.AutoSize = True
        Me.Label180.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label180.Location = New System.Drawing.Point(170, 117)
        Me.Label180.Name = "Label180"
        Me.Label180.Size = New System.Drawing.Size(18, 13)
        Me.Label180.TabIndex = 90
        Me.Label180.Text = "°C"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label175.Location = New System.Drawing.Point(195, 98)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(173, 13)
        Me.Label175.TabIndex = 8
        Me.Label175.Text = "Dev Control Compare Thermometer"
        '
        'Label194
        '
        Me.Label194.AutoSize = True
        Me.Label194.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label194.Location = New System.Drawing.Point(114, 98)
        Me.Label194.Name = "Label194"
        Me.Label194.Size = New System.Drawing.Size(52, 13)
        Me.Label194.TabIndex = 8
        Me.Label194.Text = "Histeresis"
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label176.Location = New System.Drawing.Point(11, 98)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(97, 13)
        Me.Label176.TabIndex = 9
        Me.Label176.Text = "Triger Temperature"
        '
        'Weather
        '
        Me.Weather.Controls.Add(Me.Cloud_Sensor_Parameters)
        Me.Weather.Controls.Add(Me.Weather_Station_Parameters)
        Me.Weather.Controls.Add(Me.GroupBox1)
        Me.Weather.Controls.Add(Me.GroupBox_WeatherStation)
        Me.Weather.Controls.Add(Me.GroupBox_CloudSensor)
        Me.Weather.Location = New System.Drawing.Point(4, 22)
        Me.Weather.Name = "Weather"
        Me.Weather.Size = New System.Drawing.Size(487, 460)
        Me.Weather.TabIndex = 5
        Me.Weather.Text = "Weather"
        Me.Weather.UseVisualStyleBackColor = True
        '
        'Cloud_Sensor_Parameters
        '
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Label_Cidx_2)
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Label_Cidx_Info)
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Label_Cidx_1)
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Label63)
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Def_Cloud_Sensor_Index)
        Me.Cloud_Sensor_Parameters.Controls.Add(Me.Label179)
        Me.Cloud_Sensor_Parameters.Location = New System.Drawing.Point(249, 15)
        Me.Cloud_Sensor_Parameters.Name = "Cloud_Sensor_Parameters"
        Me.Cloud_Sensor_Parameters.Size = New System.Drawing.Size(229, 97)
        Me.Cloud_Sensor_Parameters.TabIndex = 88
        Me.Cloud_Sensor_Parameters.TabStop = False
        Me.Cloud_Sensor_Parameters.Text = "MiveVia Cloud Sensor parameters"
        Me.ToolTip1.SetToolTip(Me.Cloud_Sensor_Parameters, resources.GetString("Cloud_Sensor_Parameters.ToolTip"))
        '
        'Label_Cidx_2
        '
        Me.Label_Cidx_2.AutoSize = True
        Me.Label_Cidx_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cidx_2.Location = New System.Drawing.Point(6, 81)
        Me.Label_Cidx_2.Name = "Label_Cidx_2"
        Me.Label_Cidx_2.Size = New System.Drawing.Size(74, 13)
        Me.Label_Cidx_2.TabIndex = 78
        Me.Label_Cidx_2.Text = "Cloud Index"
        '
        'Label_Cidx_Info
        '
        Me.Label_Cidx_Info.AutoSize = True
        Me.Label_Cidx_Info.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cidx_Info.Location = New System.Drawing.Point(6, 55)
        Me.Label_Cidx_Info.Name = "Label_Cidx_Info"
        Me.Label_Cidx_Info.Size = New System.Drawing.Size(141, 13)
        Me.Label_Cidx_Info.TabIndex = 78
        Me.Label_Cidx_Info.Text = "(T_Pir) - (T_Out) = T_Idx"
        '
        'Label_Cidx_1
        '
        Me.Label_Cidx_1.AutoSize = True
        Me.Label_Cidx_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Cidx_1.Location = New System.Drawing.Point(6, 68)
        Me.Label_Cidx_1.Name = "Label_Cidx_1"
        Me.Label_Cidx_1.Size = New System.Drawing.Size(74, 13)
        Me.Label_Cidx_1.TabIndex = 78
        Me.Label_Cidx_1.Text = "Cloud Index"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(6, 42)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(132, 13)
        Me.Label63.TabIndex = 77
        Me.Label63.Text = "Current Cloud Index value:"
        '
        'Def_Cloud_Sensor_Index
        '
        Me.Def_Cloud_Sensor_Index.Location = New System.Drawing.Point(80, 20)
        Me.Def_Cloud_Sensor_Index.Mask = "####"
        Me.Def_Cloud_Sensor_Index.Name = "Def_Cloud_Sensor_Index"
        Me.Def_Cloud_Sensor_Index.Size = New System.Drawing.Size(45, 20)
        Me.Def_Cloud_Sensor_Index.TabIndex = 0
        Me.Def_Cloud_Sensor_Index.ValidatingType = GetType(Integer)
        '
        'Label179
        '
        Me.Label179.AutoSize = True
        Me.Label179.Location = New System.Drawing.Point(6, 23)
        Me.Label179.Name = "Label179"
        Me.Label179.Size = New System.Drawing.Size(66, 13)
        Me.Label179.TabIndex = 76
        Me.Label179.Text = "Cloud Index:"
        '
        'Weather_Station_Parameters
        '
        Me.Weather_Station_Parameters.Controls.Add(Me.Def_Weather_Use_Unsafe_From_Logs)
        Me.Weather_Station_Parameters.Controls.Add(Me.Label100)
        Me.Weather_Station_Parameters.Controls.Add(Me.Def_WeatherMidWindSpeed)
        Me.Weather_Station_Parameters.Controls.Add(Me.Def_WeatherHiWindSpeed)
        Me.Weather_Station_Parameters.Controls.Add(Me.Label98)
        Me.Weather_Station_Parameters.Controls.Add(Me.Label97)
        Me.Weather_Station_Parameters.Controls.Add(Me.Def_WeatherScanInterval)
        Me.Weather_Station_Parameters.Controls.Add(Me.Label96)
        Me.Weather_Station_Parameters.Location = New System.Drawing.Point(9, 14)
        Me.Weather_Station_Parameters.Name = "Weather_Station_Parameters"
        Me.Weather_Station_Parameters.Size = New System.Drawing.Size(234, 98)
        Me.Weather_Station_Parameters.TabIndex = 87
        Me.Weather_Station_Parameters.TabStop = False
        Me.Weather_Station_Parameters.Text = "Bad Weather Sensor parameters"
        Me.ToolTip1.SetToolTip(Me.Weather_Station_Parameters, resources.GetString("Weather_Station_Parameters.ToolTip"))
        '
        'Def_Weather_Use_Unsafe_From_Logs
        '
        Me.Def_Weather_Use_Unsafe_From_Logs.AutoSize = True
        Me.Def_Weather_Use_Unsafe_From_Logs.Location = New System.Drawing.Point(6, 71)
        Me.Def_Weather_Use_Unsafe_From_Logs.Name = "Def_Weather_Use_Unsafe_From_Logs"
        Me.Def_Weather_Use_Unsafe_From_Logs.Size = New System.Drawing.Size(225, 17)
        Me.Def_Weather_Use_Unsafe_From_Logs.TabIndex = 85
        Me.Def_Weather_Use_Unsafe_From_Logs.Text = "Use Unsafe State from weather station log"
        Me.Def_Weather_Use_Unsafe_From_Logs.UseVisualStyleBackColor = True
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(201, 48)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(32, 13)
        Me.Label100.TabIndex = 83
        Me.Label100.Text = "km/h"
        '
        'Def_WeatherMidWindSpeed
        '
        Me.Def_WeatherMidWindSpeed.Location = New System.Drawing.Point(108, 45)
        Me.Def_WeatherMidWindSpeed.Mask = "###"
        Me.Def_WeatherMidWindSpeed.Name = "Def_WeatherMidWindSpeed"
        Me.Def_WeatherMidWindSpeed.Size = New System.Drawing.Size(37, 20)
        Me.Def_WeatherMidWindSpeed.TabIndex = 82
        Me.Def_WeatherMidWindSpeed.Text = "5"
        '
        'Def_WeatherHiWindSpeed
        '
        Me.Def_WeatherHiWindSpeed.Location = New System.Drawing.Point(149, 45)
        Me.Def_WeatherHiWindSpeed.Mask = "###"
        Me.Def_WeatherHiWindSpeed.Name = "Def_WeatherHiWindSpeed"
        Me.Def_WeatherHiWindSpeed.Size = New System.Drawing.Size(43, 20)
        Me.Def_WeatherHiWindSpeed.TabIndex = 81
        Me.Def_WeatherHiWindSpeed.Text = "40"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(6, 48)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(96, 13)
        Me.Label98.TabIndex = 79
        Me.Label98.Text = "Lo/Hi Wind Speed"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(201, 24)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(12, 13)
        Me.Label97.TabIndex = 78
        Me.Label97.Text = "s"
        '
        'Def_WeatherScanInterval
        '
        Me.Def_WeatherScanInterval.Location = New System.Drawing.Point(149, 21)
        Me.Def_WeatherScanInterval.Mask = "###"
        Me.Def_WeatherScanInterval.Name = "Def_WeatherScanInterval"
        Me.Def_WeatherScanInterval.Size = New System.Drawing.Size(43, 20)
        Me.Def_WeatherScanInterval.TabIndex = 77
        Me.Def_WeatherScanInterval.Text = "10"
        Me.ToolTip1.SetToolTip(Me.Def_WeatherScanInterval, "Frequency of check wether station")
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(6, 21)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(114, 13)
        Me.Label96.TabIndex = 76
        Me.Label96.Text = "Weather Scan Interval"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Def_Use_Separators_For_SQM)
        Me.GroupBox1.Controls.Add(Me.Def_SQM_Log_Sep_List)
        Me.GroupBox1.Controls.Add(Me.Def_Weather_SQM_Type)
        Me.GroupBox1.Controls.Add(Me.Label147)
        Me.GroupBox1.Controls.Add(Me.Def_SQM_Log_Sep_Group)
        Me.GroupBox1.Controls.Add(Me.Def_Weather_SQM_Status_FileName)
        Me.GroupBox1.Controls.Add(Me.Button_Select_SQM_Status_FileName)
        Me.GroupBox1.Controls.Add(Me.Def_SQM_Log_Sep_Decimal)
        Me.GroupBox1.Controls.Add(Me.Label121)
        Me.GroupBox1.Controls.Add(Me.Label152)
        Me.GroupBox1.Controls.Add(Me.Label119)
        Me.GroupBox1.Controls.Add(Me.Label120)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 354)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(469, 91)
        Me.GroupBox1.TabIndex = 86
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sky Quality Meter"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "Select SQM Meter type and log file name")
        '
        'Def_Use_Separators_For_SQM
        '
        Me.Def_Use_Separators_For_SQM.AutoSize = True
        Me.Def_Use_Separators_For_SQM.Location = New System.Drawing.Point(358, 66)
        Me.Def_Use_Separators_For_SQM.Name = "Def_Use_Separators_For_SQM"
        Me.Def_Use_Separators_For_SQM.Size = New System.Drawing.Size(54, 17)
        Me.Def_Use_Separators_For_SQM.TabIndex = 69
        Me.Def_Use_Separators_For_SQM.Text = "Use It"
        Me.ToolTip1.SetToolTip(Me.Def_Use_Separators_For_SQM, "Use custom separators for this log")
        Me.Def_Use_Separators_For_SQM.UseVisualStyleBackColor = True
        '
        'Def_SQM_Log_Sep_List
        '
        Me.Def_SQM_Log_Sep_List.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_SQM_Log_Sep_List.Location = New System.Drawing.Point(323, 61)
        Me.Def_SQM_Log_Sep_List.Name = "Def_SQM_Log_Sep_List"
        Me.Def_SQM_Log_Sep_List.Size = New System.Drawing.Size(20, 23)
        Me.Def_SQM_Log_Sep_List.TabIndex = 68
        Me.Def_SQM_Log_Sep_List.Text = ";"
        Me.Def_SQM_Log_Sep_List.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_SQM_Log_Sep_List, "List separator in log")
        '
        'Def_Weather_SQM_Type
        '
        Me.Def_Weather_SQM_Type.FormattingEnabled = True
        Me.Def_Weather_SQM_Type.Items.AddRange(New Object() {"none", "SQM", "SQM Reader 2", "EMA", "ASCOM Observing Condition Hub", "ASCOM Open Weather Map"})
        Me.Def_Weather_SQM_Type.Location = New System.Drawing.Point(140, 11)
        Me.Def_Weather_SQM_Type.Name = "Def_Weather_SQM_Type"
        Me.Def_Weather_SQM_Type.Size = New System.Drawing.Size(323, 21)
        Me.Def_Weather_SQM_Type.TabIndex = 75
        Me.ToolTip1.SetToolTip(Me.Def_Weather_SQM_Type, "Select SkyQuality meter station type")
        '
        'Label147
        '
        Me.Label147.AutoSize = True
        Me.Label147.Location = New System.Drawing.Point(9, 16)
        Me.Label147.Name = "Label147"
        Me.Label147.Size = New System.Drawing.Size(58, 13)
        Me.Label147.TabIndex = 74
        Me.Label147.Text = "SQM Type"
        '
        'Def_SQM_Log_Sep_Group
        '
        Me.Def_SQM_Log_Sep_Group.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_SQM_Log_Sep_Group.Location = New System.Drawing.Point(264, 61)
        Me.Def_SQM_Log_Sep_Group.Name = "Def_SQM_Log_Sep_Group"
        Me.Def_SQM_Log_Sep_Group.Size = New System.Drawing.Size(20, 23)
        Me.Def_SQM_Log_Sep_Group.TabIndex = 68
        Me.Def_SQM_Log_Sep_Group.Text = " "
        Me.Def_SQM_Log_Sep_Group.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.Def_SQM_Log_Sep_Group, "Digit grouping symbol in log")
        '
        'Def_Weather_SQM_Status_FileName
        '
        Me.Def_Weather_SQM_Status_FileName.Location = New System.Drawing.Point(139, 39)
        Me.Def_Weather_SQM_Status_FileName.Name = "Def_Weather_SQM_Status_FileName"
        Me.Def_Weather_SQM_Status_FileName.Size = New System.Drawing.Size(300, 20)
        Me.Def_Weather_SQM_Status_FileName.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.Def_Weather_SQM_Status_FileName, "If empty then dont use SQM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "select log file name")
        '
        'Button_Select_SQM_Status_FileName
        '
        Me.Button_Select_SQM_Status_FileName.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Select_SQM_Status_FileName.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Select_SQM_Status_FileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Select_SQM_Status_FileName.Location = New System.Drawing.Point(447, 40)
        Me.Button_Select_SQM_Status_FileName.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Select_SQM_Status_FileName.Name = "Button_Select_SQM_Status_FileName"
        Me.Button_Select_SQM_Status_FileName.Size = New System.Drawing.Size(16, 16)
        Me.Button_Select_SQM_Status_FileName.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.Button_Select_SQM_Status_FileName, "select file name")
        Me.Button_Select_SQM_Status_FileName.UseVisualStyleBackColor = True
        '
        'Def_SQM_Log_Sep_Decimal
        '
        Me.Def_SQM_Log_Sep_Decimal.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Def_SQM_Log_Sep_Decimal.Location = New System.Drawing.Point(193, 61)
        Me.Def_SQM_Log_Sep_Decimal.Name = "Def_SQM_Log_Sep_Decimal"
        Me.Def_SQM_Log_Sep_Decimal.Size = New System.Drawing.Size(20, 23)
        Me.Def_SQM_Log_Sep_Decimal.TabIndex = 68
    End Sub
End Class
