Partial Class Config
	Inherits System.Windows.Forms.Form

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.ToolTip1.SetToolTip(Me.ButtonCalibrate, "Calibrate Dome Encoder." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Count dome encoder clicks for full (360" & _
                " degree) rotate." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dome will rotate 360 degrees.")
        Me.ButtonCalibrate.UseVisualStyleBackColor = True
        Me.Button_ResetDerotateCounter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_ResetDerotateCounter.ForeColor = System.Drawing.Color.Maroon
        Me.Button_ResetDerotateCounter.Location = New System.Drawing.Point(7, 20)
        Me.Button_ResetDerotateCounter.Name = "Button_ResetDerotateCounter"
        Me.Button_ResetDerotateCounter.Size = New System.Drawing.Size(86, 74)
        Me.Button_ResetDerotateCounter.TabIndex = 71
        Me.Button_ResetDerotateCounter.Text = "Reset Encoder" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ENC = 0"
        Me.ToolTip1.SetToolTip(Me.Button_ResetDerotateCounter, "Reset encoder counter. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please remember - card must stay on Home Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when you set encoder to z" & _
                "ero.")
        Me.Button_ResetDerotateCounter.UseVisualStyleBackColor = True
        Me.Def_Dome_Inertia_Disable_Derotate.AutoSize = True
        Me.Def_Dome_Inertia_Disable_Derotate.Checked = True
        Me.Def_Dome_Inertia_Disable_Derotate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Def_Dome_Inertia_Disable_Derotate.Location = New System.Drawing.Point(9, 209)
        Me.Def_Dome_Inertia_Disable_Derotate.Name = "Def_Dome_Inertia_Disable_Derotate"
        Me.Def_Dome_Inertia_Disable_Derotate.Size = New System.Drawing.Size(122, 30)
        Me.Def_Dome_Inertia_Disable_Derotate.TabIndex = 88
        Me.Def_Dome_Inertia_Disable_Derotate.Text = "Disable Derotate " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on Inertia Calibration"
        Me.ToolTip1.SetToolTip(Me.Def_Dome_Inertia_Disable_Derotate, "Please deselect this option " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for wires conntroled dome shutter")
        Me.Def_Dome_Inertia_Disable_Derotate.UseVisualStyleBackColor = True
        Me.Def_Dome_Inertia_Calibration_Steps.Location = New System.Drawing.Point(160, 148)
        Me.Def_Dome_Inertia_Calibration_Steps.Mask = "000"
        Me.Def_Dome_Inertia_Calibration_Steps.Name = "Def_Dome_Inertia_Calibration_Steps"
        Me.Def_Dome_Inertia_Calibration_Steps.Size = New System.Drawing.Size(50, 20)
        Me.Def_Dome_Inertia_Calibration_Steps.TabIndex = 75
        Me.Def_Dome_Inertia_Calibration_Steps.Text = "120"
        Me.Def_Dome_Inertia_Calibration_Steps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Dome_Inertia_Calibration_Steps, "Dome inertia calibration steps number." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default value is 120 steps.")
        Me.Label219.AutoSize = True
        Me.Label219.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label219.Location = New System.Drawing.Point(214, 151)
        Me.Label219.Name = "Label219"
        Me.Label219.Size = New System.Drawing.Size(31, 13)
        Me.Label219.TabIndex = 16
        Me.Label219.Text = "step"
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label38.Location = New System.Drawing.Point(215, 128)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(24, 13)
        Me.Label38.TabIndex = 16
        Me.Label38.Text = "clk"
        Me.Def_DomeAzCounterFor360.Location = New System.Drawing.Point(160, 125)
        Me.Def_DomeAzCounterFor360.Name = "Def_DomeAzCounterFor360"
        Me.Def_DomeAzCounterFor360.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeAzCounterFor360.TabIndex = 1
        Me.Def_DomeAzCounterFor360.Text = "360"
        Me.Def_DomeAzCounterFor360.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_DomeAzCounterFor360, resources.GetString("Def_DomeAzCounterFor360.ToolTip"))
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(8, 129)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(116, 13)
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "Encoder value for 360°"
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(7, 115)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(92, 26)
        Me.Label108.TabIndex = 80
        Me.Label108.Text = "Total Dome's" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Revolutions num.:"
        Me.DomeWay_Counter.AutoSize = True
        Me.DomeWay_Counter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeWay_Counter.ForeColor = System.Drawing.Color.Black
        Me.DomeWay_Counter.Location = New System.Drawing.Point(100, 128)
        Me.DomeWay_Counter.Name = "DomeWay_Counter"
        Me.DomeWay_Counter.Size = New System.Drawing.Size(25, 13)
        Me.DomeWay_Counter.TabIndex = 79
        Me.DomeWay_Counter.Text = "000"
        Me.ToolTip1.SetToolTip(Me.DomeWay_Counter, "Total dome way couter")
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label109.Location = New System.Drawing.Point(139, 61)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(12, 13)
        Me.Label109.TabIndex = 81
        Me.Label109.Text = "°"
        Me.Def_Rotate_Range_Max_Angle.Location = New System.Drawing.Point(103, 61)
        Me.Def_Rotate_Range_Max_Angle.Name = "Def_Rotate_Range_Max_Angle"
        Me.Def_Rotate_Range_Max_Angle.Size = New System.Drawing.Size(34, 20)
        Me.Def_Rotate_Range_Max_Angle.TabIndex = 73
        Me.Def_Rotate_Range_Max_Angle.Text = "720"
        Me.ToolTip1.SetToolTip(Me.Def_Rotate_Range_Max_Angle, "Enter value to prevent  shutter cable wrap." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "More information you can find in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dome_Rotate_" & _
                "Limits_EN.pdf in /DOC subdirectory.")
        Me.Label107.AutoSize = True
        Me.Label107.Location = New System.Drawing.Point(7, 61)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(65, 26)
        Me.Label107.TabIndex = 72
        Me.Label107.Text = "Max Rotate:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Angle)"
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label40.Location = New System.Drawing.Point(135, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(22, 13)
        Me.Label40.TabIndex = 16
        Me.Label40.Text = "ms"
        Me.Def_DomeStopPause.Location = New System.Drawing.Point(102, 17)
        Me.Def_DomeStopPause.Name = "Def_DomeStopPause"
        Me.Def_DomeStopPause.Size = New System.Drawing.Size(34, 20)
        Me.Def_DomeStopPause.TabIndex = 0
        Me.Def_DomeStopPause.Text = "2000"
        Me.ToolTip1.SetToolTip(Me.Def_DomeStopPause, "Dome Pause after stop command")
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(6, 21)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(96, 17)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Dome Stop Pause"
        Me.Label41.UseCompatibleTextRendering = True
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Home_Sensor_Negative)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Dome_Inertia_Disable_Derotate)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_Disable_Calibration_Request)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Dome_Inertia_Calibration_Steps)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Precision)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label219)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label47)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label38)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label84)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label126)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_DomeAzCounterFor360)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label110)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label17)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label42)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_DomeAzCounter_Min)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_DomeAzCounter_Max)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label127)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label16)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_Card_Read_Loop_Time_in_Miliseconds)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label46)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label125)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label222)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label44)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_DebounceTime_Sensors)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label124)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Def_DebounceTime_Counter)
        Me.GroupBox_ProgramFlow.Controls.Add(Me.Label45)
        Me.GroupBox_ProgramFlow.Location = New System.Drawing.Point(6, 114)
        Me.GroupBox_ProgramFlow.Name = "GroupBox_ProgramFlow"
        Me.GroupBox_ProgramFlow.Size = New System.Drawing.Size(245, 277)
        Me.GroupBox_ProgramFlow.TabIndex = 61
        Me.GroupBox_ProgramFlow.TabStop = False
        Me.GroupBox_ProgramFlow.Text = "Card Configuration"
        Me.Def_Home_Sensor_Negative.AutoSize = True
        Me.Def_Home_Sensor_Negative.Location = New System.Drawing.Point(9, 245)
        Me.Def_Home_Sensor_Negative.Name = "Def_Home_Sensor_Negative"
        Me.Def_Home_Sensor_Negative.Size = New System.Drawing.Size(136, 17)
        Me.Def_Home_Sensor_Negative.TabIndex = 89
        Me.Def_Home_Sensor_Negative.Text = "Negative Home Sensor"
        Me.ToolTip1.SetToolTip(Me.Def_Home_Sensor_Negative, "Use this option to negate the Home Sensor status")
        Me.Def_Home_Sensor_Negative.UseVisualStyleBackColor = True
        Me.Def_Card_Disable_Calibration_Request.AutoSize = True
        Me.Def_Card_Disable_Calibration_Request.Location = New System.Drawing.Point(155, 209)
        Me.Def_Card_Disable_Calibration_Request.Name = "Def_Card_Disable_Calibration_Request"
        Me.Def_Card_Disable_Calibration_Request.Size = New System.Drawing.Size(90, 30)
        Me.Def_Card_Disable_Calibration_Request.TabIndex = 88
        Me.Def_Card_Disable_Calibration_Request.Text = "Disable Calib." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Request"
        Me.ToolTip1.SetToolTip(Me.Def_Card_Disable_Calibration_Request, "Set this option for RollOffRoof observatory")
        Me.Def_Card_Disable_Calibration_Request.UseVisualStyleBackColor = True
        Me.Def_Precision.FormattingEnabled = True
        Me.Def_Precision.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "25", "30", "40", "50", "60", "70", "80", "90", "100", "150", "200"})
        Me.Def_Precision.Location = New System.Drawing.Point(160, 171)
        Me.Def_Precision.Name = "Def_Precision"
        Me.Def_Precision.Size = New System.Drawing.Size(50, 21)
        Me.Def_Precision.TabIndex = 87
        Me.Def_Precision.Text = "10"
        Me.ToolTip1.SetToolTip(Me.Def_Precision, resources.GetString("Def_Precision.ToolTip"))
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(7, 171)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(118, 26)
        Me.Label47.TabIndex = 86
        Me.Label47.Text = "Dome position compare" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "precision"
        Me.Label84.AutoSize = True
        Me.Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label84.Location = New System.Drawing.Point(216, 174)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(24, 13)
        Me.Label84.TabIndex = 84
        Me.Label84.Text = "clk"
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label126.Location = New System.Drawing.Point(216, 106)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(24, 13)
        Me.Label126.TabIndex = 31
        Me.Label126.Text = "clk"
        Me.Label110.AutoSize = True
        Me.Label110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label110.Location = New System.Drawing.Point(216, 84)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(24, 13)
        Me.Label110.TabIndex = 31
        Me.Label110.Text = "clk"
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(8, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(145, 13)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Dome inertia calibration steps"
        Me.Def_DomeAzCounter_Min.Location = New System.Drawing.Point(160, 103)
        Me.Def_DomeAzCounter_Min.Name = "Def_DomeAzCounter_Min"
        Me.Def_DomeAzCounter_Min.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeAzCounter_Min.TabIndex = 27
        Me.Def_DomeAzCounter_Min.Text = "-16000"
        Me.Def_DomeAzCounter_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_DomeAzCounter_Min, resources.GetString("Def_DomeAzCounter_Min.ToolTip"))
        Me.Def_DomeAzCounter_Max.Location = New System.Drawing.Point(160, 81)
        Me.Def_DomeAzCounter_Max.Name = "Def_DomeAzCounter_Max"
        Me.Def_DomeAzCounter_Max.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeAzCounter_Max.TabIndex = 27
        Me.Def_DomeAzCounter_Max.Text = "16000"
        Me.Def_DomeAzCounter_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_DomeAzCounter_Max, resources.GetString("Def_DomeAzCounter_Max.ToolTip"))
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(6, 106)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(97, 13)
        Me.Label127.TabIndex = 28
        Me.Label127.Text = "Encoder Min Value"
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 84)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 13)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Encoder Max Value"
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.Location = New System.Drawing.Point(160, 13)
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.Name = "Def_Card_Read_Loop_Time_in_Miliseconds"
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.Size = New System.Drawing.Size(50, 20)
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.TabIndex = 20
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.Text = "100"
        Me.Def_Card_Read_Loop_Time_in_Miliseconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_Card_Read_Loop_Time_in_Miliseconds, "Card state read loop time." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The best value is 250 mm.")
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(6, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(107, 13)
        Me.Label46.TabIndex = 21
        Me.Label46.Text = "USB Card Loop Time"
        Me.Label125.AutoSize = True
        Me.Label125.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label125.Location = New System.Drawing.Point(216, 61)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(22, 13)
        Me.Label125.TabIndex = 19
        Me.Label125.Text = "ms"
        Me.Label222.AutoSize = True
        Me.Label222.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label222.Location = New System.Drawing.Point(218, 16)
        Me.Label222.Name = "Label222"
        Me.Label222.Size = New System.Drawing.Size(22, 13)
        Me.Label222.TabIndex = 19
        Me.Label222.Text = "ms"
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label44.Location = New System.Drawing.Point(216, 39)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(22, 13)
        Me.Label44.TabIndex = 19
        Me.Label44.Text = "ms"
        Me.Def_DebounceTime_Sensors.Location = New System.Drawing.Point(160, 58)
        Me.Def_DebounceTime_Sensors.Name = "Def_DebounceTime_Sensors"
        Me.Def_DebounceTime_Sensors.Size = New System.Drawing.Size(50, 20)
        Me.Def_DebounceTime_Sensors.TabIndex = 17
        Me.Def_DebounceTime_Sensors.Text = "30"
        Me.Def_DebounceTime_Sensors.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_DebounceTime_Sensors, "Sensors debounce time." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Plese set it to 2 ms")
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(6, 61)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(124, 13)
        Me.Label124.TabIndex = 18
        Me.Label124.Text = "Sensors Debounce Time"
        Me.Def_DebounceTime_Counter.Location = New System.Drawing.Point(160, 36)
        Me.Def_DebounceTime_Counter.Name = "Def_DebounceTime_Counter"
        Me.Def_DebounceTime_Counter.Size = New System.Drawing.Size(50, 20)
        Me.Def_DebounceTime_Counter.TabIndex = 17
        Me.Def_DebounceTime_Counter.Text = "10"
        Me.Def_DebounceTime_Counter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_DebounceTime_Counter, "Encoder debounce time." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please set it to 2ms.")
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(6, 39)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(123, 13)
        Me.Label45.TabIndex = 18
        Me.Label45.Text = "Encoder DebounceTime"
        Me.Def_Card_Type.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Def_Card_Type.FormattingEnabled = True
        Me.Def_Card_Type.Location = New System.Drawing.Point(81, 49)
        Me.Def_Card_Type.Name = "Def_Card_Type"
        Me.Def_Card_Type.Size = New System.Drawing.Size(228, 21)
        Me.Def_Card_Type.TabIndex = 26
        Me.Def_Card_Type.Text = "MiveViaUSB v2.1 f3.6"
        Me.ToolTip1.SetToolTip(Me.Def_Card_Type, resources.GetString("Def_Card_Type.ToolTip"))
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(7, 52)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(65, 13)
        Me.Label56.TabIndex = 25
        Me.Label56.Text = "Card Type"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Location = New System.Drawing.Point(276, 135)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Name = "Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Size = New System.Drawing.Size(35, 20)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.TabIndex = 80
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.Text = "0"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc, "Low Dome battery treshold" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Value = 0 disable shutter auto close on l" &
        "ow battery " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Label145.AutoSize = True
        Me.Label145.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label145.Location = New System.Drawing.Point(315, 139)
        Me.Label145.Name = "Label145"
        Me.Label145.Size = New System.Drawing.Size(15, 13)
        Me.Label145.TabIndex = 31
        Me.Label145.Text = "V"
        Me.Label163.AutoSize = True
        Me.Label163.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label163.Location = New System.Drawing.Point(269, 16)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(26, 13)
        Me.Label163.TabIndex = 90
        Me.Label163.Text = "Unit"
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label145)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label36)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_Watchdog_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label59)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label144)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label61)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label37)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label151)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label155)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label226)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Time_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Time_In_Hours_HH)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Time_HH_MM)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label243)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label242)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label237)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label235)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label233)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label231)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label229)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label236)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label234)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label232)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label230)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label228)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label170)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label205)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label213)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Label171)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Bad_Weather_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Bad_Weather_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Bad_Weather_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable)
        Me.GroupBox_Shutter_Auto_Close.Controls.Add(Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable)
        Me.GroupBox_Shutter_Auto_Close.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox_Shutter_Auto_Close.Name = "GroupBox_Shutter_Auto_Close"
        Me.GroupBox_Shutter_Auto_Close.Size = New System.Drawing.Size(478, 449)
        Me.GroupBox_Shutter_Auto_Close.TabIndex = 79
        Me.GroupBox_Shutter_Auto_Close.TabStop = False
        Me.GroupBox_Shutter_Auto_Close.Text = "Close shutter on input:"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Shutter_Auto_Close, "All events are rised after detect selected clk counts of positive input in select" &
        "ed period. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For eq 15s x 10clk means that shutter will close after 150s from" &
        " first measurment of the clouds.")
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label36.Location = New System.Drawing.Point(395, 139)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(15, 13)
        Me.Label36.TabIndex = 31
        Me.Label36.Text = "V"
        Me.Def_Watchdog_Enable.AutoSize = True
        Me.Def_Watchdog_Enable.Location = New System.Drawing.Point(263, 228)
        Me.Def_Watchdog_Enable.Name = "Def_Watchdog_Enable"
        Me.Def_Watchdog_Enable.Size = New System.Drawing.Size(124, 17)
        Me.Def_Watchdog_Enable.TabIndex = 82
        Me.Def_Watchdog_Enable.Text = "Enable Ip Watchdog"
        Me.ToolTip1.SetToolTip(Me.Def_Watchdog_Enable, "Card can reset power on selected relay if you lost internet connection. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pl" &
        "ease refer card manual for details." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_Watchdog_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Location = New System.Drawing.Point(356, 135)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Name = "Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Size = New System.Drawing.Size(35, 20)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.TabIndex = 80
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.Text = "0"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter, "Low Shutter battery treshold" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Value = 0 disable shutter auto clo" &
        "se on low battery")
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Location = New System.Drawing.Point(6, 425)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Name = "Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Size = New System.Drawing.Size(229, 20)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.TabIndex = 77
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck.Text = "192.168.1.1"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck, "Enter IP addreses to check " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for eq." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1" &
        "92.168.1.1 (your gateway router)")
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label59.Location = New System.Drawing.Point(356, 115)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(41, 13)
        Me.Label59.TabIndex = 81
        Me.Label59.Text = "Shutter"
        Me.Label144.AutoSize = True
        Me.Label144.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label144.Location = New System.Drawing.Point(6, 403)
        Me.Label144.Name = "Label144"
        Me.Label144.Size = New System.Drawing.Size(229, 13)
        Me.Label144.TabIndex = 81
        Me.Label144.Text = "IP address for internet connection test:"
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label61.Location = New System.Drawing.Point(295, 99)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(80, 13)
        Me.Label61.TabIndex = 81
        Me.Label61.Text = "Battery treshold"
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label37.Location = New System.Drawing.Point(276, 115)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 13)
        Me.Label37.TabIndex = 81
        Me.Label37.Text = "Dome"
        Me.Label151.AutoSize = True
        Me.Label151.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label151.Location = New System.Drawing.Point(260, 99)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(0, 13)
        Me.Label151.TabIndex = 81
        Me.Label155.AutoSize = True
        Me.Label155.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label155.Location = New System.Drawing.Point(7, 16)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(137, 13)
        Me.Label155.TabIndex = 81
        Me.Label155.Text = "----- Card inputs events"
        Me.Label226.AutoSize = True
        Me.Label226.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label226.Location = New System.Drawing.Point(6, 210)
        Me.Label226.Name = "Label226"
        Me.Label226.Size = New System.Drawing.Size(123, 13)
        Me.Label226.TabIndex = 81
        Me.Label226.Text = "----- Software events"
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.Location = New System.Drawing.Point(6, 294)
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.Name = "Def_CloseShutter_Automatically_Time_In_Hours_Enable"
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.Size = New System.Drawing.Size(134, 30)
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.TabIndex = 81
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.Text = "Shutter opened longer " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "then "
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable, "Close shutter when it is opened too long." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The PC must be connected to the c" &
        "ard, card driver must be started." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_On_Time_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_On_Time_Enable.Location = New System.Drawing.Point(6, 275)
        Me.Def_CloseShutter_Automatically_On_Time_Enable.Name = "Def_CloseShutter_Automatically_On_Time_Enable"
        Me.Def_CloseShutter_Automatically_On_Time_Enable.Size = New System.Drawing.Size(65, 17)
        Me.Def_CloseShutter_Automatically_On_Time_Enable.TabIndex = 81
        Me.Def_CloseShutter_Automatically_On_Time_Enable.Text = "On time:"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_On_Time_Enable, "Set this option if you need close shutter on selected time." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The PC must be connect" &
        "ed to the card, card driver must be started.")
        Me.Def_CloseShutter_Automatically_On_Time_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.Location = New System.Drawing.Point(150, 302)
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.Name = "Def_CloseShutter_Automatically_Time_In_Hours_HH"
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.Size = New System.Drawing.Size(49, 20)
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.TabIndex = 80
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.Text = "00:00:00"
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.Location = New System.Drawing.Point(150, 275)
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.Name = "Def_CloseShutter_Automatically_On_Time_HH_MM"
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.Size = New System.Drawing.Size(50, 20)
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.TabIndex = 80
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.Text = "00:00:00"
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_On_Time_HH_MM, "Enter hours and minutes (hh:mm) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for automatically shutter close " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "at selected time")
        Me.Label243.AutoSize = True
        Me.Label243.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label243.Location = New System.Drawing.Point(228, 228)
        Me.Label243.Name = "Label243"
        Me.Label243.Size = New System.Drawing.Size(24, 13)
        Me.Label243.TabIndex = 79
        Me.Label243.Text = "clk"
        Me.Label242.AutoSize = True
        Me.Label242.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label242.Location = New System.Drawing.Point(228, 252)
        Me.Label242.Name = "Label242"
        Me.Label242.Size = New System.Drawing.Size(24, 13)
        Me.Label242.TabIndex = 79
        Me.Label242.Text = "clk"
        Me.Label237.AutoSize = True
        Me.Label237.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label237.Location = New System.Drawing.Point(228, 138)
        Me.Label237.Name = "Label237"
        Me.Label237.Size = New System.Drawing.Size(24, 13)
        Me.Label237.TabIndex = 79
        Me.Label237.Text = "clk"
        Me.Label235.AutoSize = True
        Me.Label235.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label235.Location = New System.Drawing.Point(228, 112)
        Me.Label235.Name = "Label235"
        Me.Label235.Size = New System.Drawing.Size(24, 13)
        Me.Label235.TabIndex = 79
        Me.Label235.Text = "clk"
        Me.Label233.AutoSize = True
        Me.Label233.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label233.Location = New System.Drawing.Point(228, 86)
        Me.Label233.Name = "Label233"
        Me.Label233.Size = New System.Drawing.Size(24, 13)
        Me.Label233.TabIndex = 79
        Me.Label233.Text = "clk"
        Me.Label231.AutoSize = True
        Me.Label231.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label231.Location = New System.Drawing.Point(228, 60)
        Me.Label231.Name = "Label231"
        Me.Label231.Size = New System.Drawing.Size(24, 13)
        Me.Label231.TabIndex = 79
        Me.Label231.Text = "clk"
        Me.Label229.AutoSize = True
        Me.Label229.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label229.Location = New System.Drawing.Point(228, 34)
        Me.Label229.Name = "Label229"
        Me.Label229.Size = New System.Drawing.Size(24, 13)
        Me.Label229.TabIndex = 79
        Me.Label229.Text = "clk"
        Me.Label236.AutoSize = True
        Me.Label236.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label236.Location = New System.Drawing.Point(176, 138)
        Me.Label236.Name = "Label236"
        Me.Label236.Size = New System.Drawing.Size(13, 13)
        Me.Label236.TabIndex = 79
        Me.Label236.Text = "s"
        Me.Label234.AutoSize = True
        Me.Label234.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label234.Location = New System.Drawing.Point(176, 112)
        Me.Label234.Name = "Label234"
        Me.Label234.Size = New System.Drawing.Size(13, 13)
        Me.Label234.TabIndex = 79
        Me.Label234.Text = "s"
        Me.Label232.AutoSize = True
        Me.Label232.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label232.Location = New System.Drawing.Point(176, 86)
        Me.Label232.Name = "Label232"
        Me.Label232.Size = New System.Drawing.Size(13, 13)
        Me.Label232.TabIndex = 79
        Me.Label232.Text = "s"
        Me.Label230.AutoSize = True
        Me.Label230.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label230.Location = New System.Drawing.Point(176, 60)
        Me.Label230.Name = "Label230"
        Me.Label230.Size = New System.Drawing.Size(13, 13)
        Me.Label230.TabIndex = 79
        Me.Label230.Text = "s"
        Me.Label228.AutoSize = True
        Me.Label228.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label228.Location = New System.Drawing.Point(176, 34)
        Me.Label228.Name = "Label228"
        Me.Label228.Size = New System.Drawing.Size(13, 13)
        Me.Label228.TabIndex = 79
        Me.Label228.Text = "s"
        Me.Label170.AutoSize = True
        Me.Label170.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label170.Location = New System.Drawing.Point(180, 252)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(13, 13)
        Me.Label170.TabIndex = 79
        Me.Label170.Text = "s"
        Me.Label205.AutoSize = True
        Me.Label205.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label205.Location = New System.Drawing.Point(180, 226)
        Me.Label205.Name = "Label205"
        Me.Label205.Size = New System.Drawing.Size(13, 13)
        Me.Label205.TabIndex = 79
        Me.Label205.Text = "s"
        Me.Label213.AutoSize = True
        Me.Label213.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label213.Location = New System.Drawing.Point(205, 304)
        Me.Label213.Name = "Label213"
        Me.Label213.Size = New System.Drawing.Size(59, 13)
        Me.Label213.TabIndex = 79
        Me.Label213.Text = "hh:mm:ss"
        Me.Label171.AutoSize = True
        Me.Label171.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label171.Location = New System.Drawing.Point(205, 278)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(59, 13)
        Me.Label171.TabIndex = 79
        Me.Label171.Text = "hh:mm:ss"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Location = New System.Drawing.Point(6, 32)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Name = "Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Size = New System.Drawing.Size(89, 17)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.TabIndex = 79
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.Text = "Cloud Sensor"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable, "Select option to close shutter on Cloud Sensor." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card will close shutter w" &
        "ithout PC controll.")
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Location = New System.Drawing.Point(6, 57)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Name = "Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable"
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Size = New System.Drawing.Size(84, 17)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.TabIndex = 78
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.Text = "Rain Sensor"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable, "Select option to close shutter on Rain Sensor." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card will close shutter w" &
        "ithout PC controll.")
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.Location = New System.Drawing.Point(6, 249)
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.Name = "Def_CloseShutter_Automatically_Bad_Weather_Enable"
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.Size = New System.Drawing.Size(89, 17)
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.TabIndex = 78
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.Text = "Bad Weather"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Bad_Weather_Enable, "Select this option to close shutter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on bad weather signal " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from weather " &
        "station" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(rain, clouds, too hi wind speed)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The PC must be connecte" &
        "d to the card, card driver must be started.")
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.Location = New System.Drawing.Point(6, 226)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.Name = "Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.Size = New System.Drawing.Size(140, 17)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.TabIndex = 0
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.Text = "Lost internet connection"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable, "Check this option for close shutter on lost internet connection from sites listed " &
        "below." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The PC must be connected to the card, card driver must be started.")
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.Location = New System.Drawing.Point(194, 224)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.Name = "Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.Location = New System.Drawing.Point(194, 248)
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.Name = "Def_CloseShutter_Automatically_Bad_Weather_CMax"
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.Text = "5"
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Bad_Weather_CMax, "GoTo Bad Weather Counter")
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.Location = New System.Drawing.Point(194, 134)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.Name = "Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.Location = New System.Drawing.Point(150, 134)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.Name = "Def_CloseShutter_Automatically_Low_Battery_Treshold_Period"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.Location = New System.Drawing.Point(194, 108)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.Name = "Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax"
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.Location = New System.Drawing.Point(150, 108)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.Name = "Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period"
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.Location = New System.Drawing.Point(194, 82)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.Name = "Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax"
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.Location = New System.Drawing.Point(150, 82)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.Name = "Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period"
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.Location = New System.Drawing.Point(194, 56)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.Name = "Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax"
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.Location = New System.Drawing.Point(150, 56)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.Name = "Def_CloseShutter_Automatically_Card_Rain_Sensor_Period"
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.Location = New System.Drawing.Point(194, 30)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.Name = "Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.Size = New System.Drawing.Size(28, 20)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.Text = "1"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax, "Max counter for sensor activate")
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.Location = New System.Drawing.Point(150, 30)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.Name = "Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period, "Period in seconds")
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.Location = New System.Drawing.Point(150, 248)
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.Name = "Def_CloseShutter_Automatically_Bad_Weather_Period"
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.Text = "10"
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Bad_Weather_Period, "Bad Weather scan interval")
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.Location = New System.Drawing.Point(150, 223)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.Name = "Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.Size = New System.Drawing.Size(24, 20)
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.TabIndex = 77
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.Text = "60"
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period, "Time period for checking internet connections lost")
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Location = New System.Drawing.Point(6, 137)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Name = "Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable"
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Size = New System.Drawing.Size(107, 17)
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.TabIndex = 78
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.Text = "Low UPS Battery"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable, "Select this option to close shutter on Low Dome Battery Treshold." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card will cl" &
        "ose shutter without PC controll.")
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable.UseVisualStyleBackColor = True
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Location = New System.Drawing.Point(6, 110)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Name = "Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable"
    End Sub

End Class
