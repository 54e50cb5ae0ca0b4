Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Encoder"
        '
        'label32
        '
        Me.label32.AutoSize = True
        Me.label32.Location = New System.Drawing.Point(13, 186)
        Me.label32.Name = "label32"
        Me.label32.Size = New System.Drawing.Size(26, 13)
        Me.label32.TabIndex = 51
        Me.label32.Text = "Vcc"
        '
        'label31
        '
        Me.label31.AutoSize = True
        Me.label31.Location = New System.Drawing.Point(13, 173)
        Me.label31.Name = "label31"
        Me.label31.Size = New System.Drawing.Size(35, 13)
        Me.label31.TabIndex = 50
        Me.label31.Text = "Pt100"
        '
        'label30
        '
        Me.label30.AutoSize = True
        Me.label30.Location = New System.Drawing.Point(13, 160)
        Me.label30.Name = "label30"
        Me.label30.Size = New System.Drawing.Size(65, 13)
        Me.label30.TabIndex = 49
        Me.label30.Text = "Voltage 64V"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(12, 146)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 13)
        Me.Label46.TabIndex = 48
        Me.Label46.Text = "Pirometer Sen."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Pirometer Amb."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Mirror 2 Therm."
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.Location = New System.Drawing.Point(12, 85)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(78, 13)
        Me.label27.TabIndex = 45
        Me.label27.Text = "Mirror 1 Therm."
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.Location = New System.Drawing.Point(12, 72)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(29, 13)
        Me.label26.TabIndex = 44
        Me.label26.Text = "Ow2"
        '
        'label25
        '
        Me.label25.AutoSize = True
        Me.label25.Location = New System.Drawing.Point(12, 59)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(70, 13)
        Me.label25.TabIndex = 43
        Me.label25.Text = "Motor Therm."
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(12, 122)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(46, 13)
        Me.Label45.TabIndex = 42
        Me.Label45.Text = "Higro. %"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 109)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Higro."
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(12, 46)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(50, 13)
        Me.Label43.TabIndex = 41
        Me.Label43.Text = "PCB Bar."
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(11, 33)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(69, 13)
        Me.label23.TabIndex = 41
        Me.label23.Text = "PCB Bar. Th."
        '
        'Input_Analog_Sensor_Master_T_B_Bar
        '
        Me.Input_Analog_Sensor_Master_T_B_Bar.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_B_Bar.Location = New System.Drawing.Point(105, 46)
        Me.Input_Analog_Sensor_Master_T_B_Bar.Name = "Input_Analog_Sensor_Master_T_B_Bar"
        Me.Input_Analog_Sensor_Master_T_B_Bar.Size = New System.Drawing.Size(49, 13)
        Me.Input_Analog_Sensor_Master_T_B_Bar.TabIndex = 40
        Me.Input_Analog_Sensor_Master_T_B_Bar.Text = "T_B_Bar"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_B_Bar, "Preasure from barometer sensor")
        '
        'Input_Analog_Sensor_Master_T_H_Hig
        '
        Me.Input_Analog_Sensor_Master_T_H_Hig.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_H_Hig.Location = New System.Drawing.Point(106, 122)
        Me.Input_Analog_Sensor_Master_T_H_Hig.Name = "Input_Analog_Sensor_Master_T_H_Hig"
        Me.Input_Analog_Sensor_Master_T_H_Hig.Size = New System.Drawing.Size(50, 13)
        Me.Input_Analog_Sensor_Master_T_H_Hig.TabIndex = 39
        Me.Input_Analog_Sensor_Master_T_H_Hig.Text = "T_H_Hig"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_H_Hig, "Higrometer humidity")
        '
        'Input_Analog_Sensor_Master_T_P_Sen
        '
        Me.Input_Analog_Sensor_Master_T_P_Sen.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_P_Sen.Location = New System.Drawing.Point(107, 146)
        Me.Input_Analog_Sensor_Master_T_P_Sen.Name = "Input_Analog_Sensor_Master_T_P_Sen"
        Me.Input_Analog_Sensor_Master_T_P_Sen.Size = New System.Drawing.Size(52, 13)
        Me.Input_Analog_Sensor_Master_T_P_Sen.TabIndex = 37
        Me.Input_Analog_Sensor_Master_T_P_Sen.Text = "T_P_Sen"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_P_Sen, "Pirometer Sensor temperature")
        '
        'Input_Analog_Sensor_Master_T_Enc
        '
        Me.Input_Analog_Sensor_Master_T_Enc.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Enc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Input_Analog_Sensor_Master_T_Enc.ForeColor = System.Drawing.Color.Maroon
        Me.Input_Analog_Sensor_Master_T_Enc.Location = New System.Drawing.Point(107, 199)
        Me.Input_Analog_Sensor_Master_T_Enc.Name = "Input_Analog_Sensor_Master_T_Enc"
        Me.Input_Analog_Sensor_Master_T_Enc.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Master_T_Enc.TabIndex = 36
        Me.Input_Analog_Sensor_Master_T_Enc.Text = "T_Enc"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Enc, "Dome Encoder value")
        '
        'Input_Analog_Sensor_Master_T_Vcc
        '
        Me.Input_Analog_Sensor_Master_T_Vcc.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Vcc.Location = New System.Drawing.Point(106, 185)
        Me.Input_Analog_Sensor_Master_T_Vcc.Name = "Input_Analog_Sensor_Master_T_Vcc"
        Me.Input_Analog_Sensor_Master_T_Vcc.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Master_T_Vcc.TabIndex = 34
        Me.Input_Analog_Sensor_Master_T_Vcc.Text = "T_Vcc"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Vcc, "Dome card PCB power voltage")
        '
        'Input_Analog_Sensor_Master_T_Pt100
        '
        Me.Input_Analog_Sensor_Master_T_Pt100.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Pt100.Location = New System.Drawing.Point(106, 172)
        Me.Input_Analog_Sensor_Master_T_Pt100.Name = "Input_Analog_Sensor_Master_T_Pt100"
        Me.Input_Analog_Sensor_Master_T_Pt100.Size = New System.Drawing.Size(48, 13)
        Me.Input_Analog_Sensor_Master_T_Pt100.TabIndex = 33
        Me.Input_Analog_Sensor_Master_T_Pt100.Text = "T_Pt100"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Pt100, "Voltage on PT100 input ")
        '
        'Input_Analog_Sensor_Master_T_Volt
        '
        Me.Input_Analog_Sensor_Master_T_Volt.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Volt.Location = New System.Drawing.Point(106, 159)
        Me.Input_Analog_Sensor_Master_T_Volt.Name = "Input_Analog_Sensor_Master_T_Volt"
        Me.Input_Analog_Sensor_Master_T_Volt.Size = New System.Drawing.Size(38, 13)
        Me.Input_Analog_Sensor_Master_T_Volt.TabIndex = 32
        Me.Input_Analog_Sensor_Master_T_Volt.Text = "T_Volt"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Volt, "Voltage on 64V input")
        '
        'Input_Analog_Sensor_Master_T_P_Amb
        '
        Me.Input_Analog_Sensor_Master_T_P_Amb.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_P_Amb.Location = New System.Drawing.Point(106, 133)
        Me.Input_Analog_Sensor_Master_T_P_Amb.Name = "Input_Analog_Sensor_Master_T_P_Amb"
        Me.Input_Analog_Sensor_Master_T_P_Amb.Size = New System.Drawing.Size(54, 13)
        Me.Input_Analog_Sensor_Master_T_P_Amb.TabIndex = 31
        Me.Input_Analog_Sensor_Master_T_P_Amb.Text = "T_P_Amb"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_P_Amb, "Pirometer ambient temperature")
        '
        'Input_Analog_Sensor_Master_T_H_Th
        '
        Me.Input_Analog_Sensor_Master_T_H_Th.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_H_Th.Location = New System.Drawing.Point(106, 108)
        Me.Input_Analog_Sensor_Master_T_H_Th.Name = "Input_Analog_Sensor_Master_T_H_Th"
        Me.Input_Analog_Sensor_Master_T_H_Th.Size = New System.Drawing.Size(47, 13)
        Me.Input_Analog_Sensor_Master_T_H_Th.TabIndex = 30
        Me.Input_Analog_Sensor_Master_T_H_Th.Text = "T_H_Th"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_H_Th, "Higrometer temperature")
        '
        'Input_Analog_Sensor_Master_T_Ow4
        '
        Me.Input_Analog_Sensor_Master_T_Ow4.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Ow4.Location = New System.Drawing.Point(106, 97)
        Me.Input_Analog_Sensor_Master_T_Ow4.Name = "Input_Analog_Sensor_Master_T_Ow4"
        Me.Input_Analog_Sensor_Master_T_Ow4.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Master_T_Ow4.TabIndex = 29
        Me.Input_Analog_Sensor_Master_T_Ow4.Text = "T_Ow4"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Ow4, "Ow4 temperature (Mirror2 heater)")
        '
        'Input_Analog_Sensor_Master_T_Ow3
        '
        Me.Input_Analog_Sensor_Master_T_Ow3.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Ow3.Location = New System.Drawing.Point(106, 84)
        Me.Input_Analog_Sensor_Master_T_Ow3.Name = "Input_Analog_Sensor_Master_T_Ow3"
        Me.Input_Analog_Sensor_Master_T_Ow3.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Master_T_Ow3.TabIndex = 28
        Me.Input_Analog_Sensor_Master_T_Ow3.Text = "T_Ow3"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Ow3, "Ow3 temperature (Mirror1 heater)")
        '
        'Input_Analog_Sensor_Master_T_Ow2
        '
        Me.Input_Analog_Sensor_Master_T_Ow2.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Ow2.Location = New System.Drawing.Point(106, 71)
        Me.Input_Analog_Sensor_Master_T_Ow2.Name = "Input_Analog_Sensor_Master_T_Ow2"
        Me.Input_Analog_Sensor_Master_T_Ow2.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Master_T_Ow2.TabIndex = 27
        Me.Input_Analog_Sensor_Master_T_Ow2.Text = "T_Ow2"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Ow2, "Ow2 temperature (typical Outside)")
        '
        'Input_Analog_Sensor_Master_T_Ow1
        '
        Me.Input_Analog_Sensor_Master_T_Ow1.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Ow1.Location = New System.Drawing.Point(106, 58)
        Me.Input_Analog_Sensor_Master_T_Ow1.Name = "Input_Analog_Sensor_Master_T_Ow1"
        Me.Input_Analog_Sensor_Master_T_Ow1.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Master_T_Ow1.TabIndex = 26
        Me.Input_Analog_Sensor_Master_T_Ow1.Text = "T_Ow1"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Ow1, "Ow1 temperature (typical Motor Heater)")
        '
        'Input_Analog_Sensor_Master_T_B_Th
        '
        Me.Input_Analog_Sensor_Master_T_B_Th.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_B_Th.Location = New System.Drawing.Point(105, 32)
        Me.Input_Analog_Sensor_Master_T_B_Th.Name = "Input_Analog_Sensor_Master_T_B_Th"
        Me.Input_Analog_Sensor_Master_T_B_Th.Size = New System.Drawing.Size(46, 13)
        Me.Input_Analog_Sensor_Master_T_B_Th.TabIndex = 25
        Me.Input_Analog_Sensor_Master_T_B_Th.Text = "T_B_Th"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_B_Th, "Temperature from barometer sensor")
        '
        'Input_Analog_Sensor_Master_T_Pcb
        '
        Me.Input_Analog_Sensor_Master_T_Pcb.AutoSize = True
        Me.Input_Analog_Sensor_Master_T_Pcb.Location = New System.Drawing.Point(105, 19)
        Me.Input_Analog_Sensor_Master_T_Pcb.Name = "Input_Analog_Sensor_Master_T_Pcb"
        Me.Input_Analog_Sensor_Master_T_Pcb.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Master_T_Pcb.TabIndex = 47
        Me.Input_Analog_Sensor_Master_T_Pcb.Text = "T_Pcb"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Master_T_Pcb, "Themperature on PCB (typical Box Heater)")
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(11, 20)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(91, 13)
        Me.Label40.TabIndex = 38
        Me.Label40.Text = "PCB (Box) Therm."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label_Emergency_Shutter_Flag)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Rain)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Encoder)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Cloudy)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Cloud)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Scope_At_Home)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Dome_At_Home)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_230V)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Open)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Fresh)
        Me.GroupBox3.Controls.Add(Me.Input_Digital_Sensor_Slave_Close)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(123, 227)
        Me.GroupBox3.TabIndex = 70
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sensors Shutter Dig."
        Me.ToolTip1.SetToolTip(Me.GroupBox3, "Digital shutter sensor state")
        '
        'Label_Emergency_Shutter_Flag
        '
        Me.Label_Emergency_Shutter_Flag.AutoSize = True
        Me.Label_Emergency_Shutter_Flag.Location = New System.Drawing.Point(60, 200)
        Me.Label_Emergency_Shutter_Flag.Name = "Label_Emergency_Shutter_Flag"
        Me.Label_Emergency_Shutter_Flag.Size = New System.Drawing.Size(57, 13)
        Me.Label_Emergency_Shutter_Flag.TabIndex = 75
        Me.Label_Emergency_Shutter_Flag.Text = "Emrg. Flag"
        Me.ToolTip1.SetToolTip(Me.Label_Emergency_Shutter_Flag, "Slave card emergency flag")
        '
        'Input_Digital_Sensor_Slave_Rain
        '
        Me.Input_Digital_Sensor_Slave_Rain.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Rain.Location = New System.Drawing.Point(9, 79)
        Me.Input_Digital_Sensor_Slave_Rain.Name = "Input_Digital_Sensor_Slave_Rain"
        Me.Input_Digital_Sensor_Slave_Rain.Size = New System.Drawing.Size(84, 17)
        Me.Input_Digital_Sensor_Slave_Rain.TabIndex = 74
        Me.Input_Digital_Sensor_Slave_Rain.Text = "Rain Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Rain, "Rain sensor state")
        Me.Input_Digital_Sensor_Slave_Rain.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Encoder
        '
        Me.Input_Digital_Sensor_Slave_Encoder.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Encoder.Location = New System.Drawing.Point(9, 19)
        Me.Input_Digital_Sensor_Slave_Encoder.Name = "Input_Digital_Sensor_Slave_Encoder"
        Me.Input_Digital_Sensor_Slave_Encoder.Size = New System.Drawing.Size(66, 17)
        Me.Input_Digital_Sensor_Slave_Encoder.TabIndex = 34
        Me.Input_Digital_Sensor_Slave_Encoder.Text = "Encoder"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Encoder, "Shutter Encoder sensor state")
        Me.Input_Digital_Sensor_Slave_Encoder.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Cloudy
        '
        Me.Input_Digital_Sensor_Slave_Cloudy.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Cloudy.Location = New System.Drawing.Point(9, 119)
        Me.Input_Digital_Sensor_Slave_Cloudy.Name = "Input_Digital_Sensor_Slave_Cloudy"
        Me.Input_Digital_Sensor_Slave_Cloudy.Size = New System.Drawing.Size(94, 17)
        Me.Input_Digital_Sensor_Slave_Cloudy.TabIndex = 74
        Me.Input_Digital_Sensor_Slave_Cloudy.Text = "Cloudy Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Cloudy, "Cloudy sensor state - base on pirometer cloud sensor")
        Me.Input_Digital_Sensor_Slave_Cloudy.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Cloud
        '
        Me.Input_Digital_Sensor_Slave_Cloud.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Cloud.Location = New System.Drawing.Point(9, 99)
        Me.Input_Digital_Sensor_Slave_Cloud.Name = "Input_Digital_Sensor_Slave_Cloud"
        Me.Input_Digital_Sensor_Slave_Cloud.Size = New System.Drawing.Size(89, 17)
        Me.Input_Digital_Sensor_Slave_Cloud.TabIndex = 74
        Me.Input_Digital_Sensor_Slave_Cloud.Text = "Cloud Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Cloud, "Cloud sensor state")
        Me.Input_Digital_Sensor_Slave_Cloud.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Scope_At_Home
        '
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.Location = New System.Drawing.Point(9, 59)
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.Name = "Input_Digital_Sensor_Slave_Scope_At_Home"
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.Size = New System.Drawing.Size(95, 17)
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.TabIndex = 74
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.Text = "Scope At Park"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Scope_At_Home, "ScopeAt Home state")
        Me.Input_Digital_Sensor_Slave_Scope_At_Home.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Dome_At_Home
        '
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.Location = New System.Drawing.Point(9, 39)
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.Name = "Input_Digital_Sensor_Slave_Dome_At_Home"
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.Size = New System.Drawing.Size(98, 17)
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.TabIndex = 36
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.Text = "Dome At Home"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Dome_At_Home, "Dome At Home state")
        Me.Input_Digital_Sensor_Slave_Dome_At_Home.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_230V
        '
        Me.Input_Digital_Sensor_Slave_230V.AutoSize = True
        Me.Input_Digital_Sensor_Slave_230V.Location = New System.Drawing.Point(9, 139)
        Me.Input_Digital_Sensor_Slave_230V.Name = "Input_Digital_Sensor_Slave_230V"
        Me.Input_Digital_Sensor_Slave_230V.Size = New System.Drawing.Size(87, 17)
        Me.Input_Digital_Sensor_Slave_230V.TabIndex = 73
        Me.Input_Digital_Sensor_Slave_230V.Text = "230V Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_230V, "Shutter Power failure sensor state")
        Me.Input_Digital_Sensor_Slave_230V.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Open
        '
        Me.Input_Digital_Sensor_Slave_Open.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Open.Location = New System.Drawing.Point(9, 159)
        Me.Input_Digital_Sensor_Slave_Open.Name = "Input_Digital_Sensor_Slave_Open"
        Me.Input_Digital_Sensor_Slave_Open.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Slave_Open.TabIndex = 37
        Me.Input_Digital_Sensor_Slave_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Open, "Shutter Open sensor state")
        Me.Input_Digital_Sensor_Slave_Open.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Fresh
        '
        Me.Input_Digital_Sensor_Slave_Fresh.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Fresh.Location = New System.Drawing.Point(9, 199)
        Me.Input_Digital_Sensor_Slave_Fresh.Name = "Input_Digital_Sensor_Slave_Fresh"
        Me.Input_Digital_Sensor_Slave_Fresh.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Slave_Fresh.TabIndex = 38
        Me.Input_Digital_Sensor_Slave_Fresh.Text = "Fresh"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Fresh, "Fresh sensor (detect that card was reseted)")
        Me.Input_Digital_Sensor_Slave_Fresh.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Slave_Close
        '
        Me.Input_Digital_Sensor_Slave_Close.AutoSize = True
        Me.Input_Digital_Sensor_Slave_Close.Location = New System.Drawing.Point(9, 179)
        Me.Input_Digital_Sensor_Slave_Close.Name = "Input_Digital_Sensor_Slave_Close"
        Me.Input_Digital_Sensor_Slave_Close.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Slave_Close.TabIndex = 38
        Me.Input_Digital_Sensor_Slave_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Slave_Close, "Shutter Close sensor state")
        Me.Input_Digital_Sensor_Slave_Close.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label47)
        Me.GroupBox6.Controls.Add(Me.Label48)
        Me.GroupBox6.Controls.Add(Me.Label49)
        Me.GroupBox6.Controls.Add(Me.Label50)
        Me.GroupBox6.Controls.Add(Me.Label51)
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.Label53)
        Me.GroupBox6.Controls.Add(Me.Label54)
        Me.GroupBox6.Controls.Add(Me.Label55)
        Me.GroupBox6.Controls.Add(Me.Label56)
        Me.GroupBox6.Controls.Add(Me.Label57)
        Me.GroupBox6.Controls.Add(Me.Label58)
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_B_Bar)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_H_Hig)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_P_Sen)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Enc)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Vcc)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Pt100)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Volt)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_P_Amb)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_H_Th)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Ow4)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Ow3)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Ow2)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Ow1)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_B_Th)
        Me.GroupBox6.Controls.Add(Me.Input_Analog_Sensor_Slave_T_Pcb)
        Me.GroupBox6.Controls.Add(Me.Label75)
        Me.GroupBox6.Location = New System.Drawing.Point(136, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(199, 227)
        Me.GroupBox6.TabIndex = 76
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Sensors Shutter Analog"
        Me.ToolTip1.SetToolTip(Me.GroupBox6, "Analog shutter sensors state")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Encoder"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(13, 186)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(26, 13)
        Me.Label47.TabIndex = 51
        Me.Label47.Text = "Vcc"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(13, 174)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 13)
        Me.Label48.TabIndex = 50
        Me.Label48.Text = "Pt100"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(13, 160)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(65, 13)
        Me.Label49.TabIndex = 49
        Me.Label49.Text = "Voltage 64V"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(12, 146)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(76, 13)
        Me.Label50.TabIndex = 48
        Me.Label50.Text = "Pirometer Sen."
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(12, 134)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(78, 13)
        Me.Label51.TabIndex = 48
        Me.Label51.Text = "Pirometer Amb."
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(12, 98)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(29, 13)
        Me.Label52.TabIndex = 46
        Me.Label52.Text = "Ow4"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(12, 85)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(29, 13)
        Me.Label53.TabIndex = 45
        Me.Label53.Text = "Ow3"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(12, 72)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(60, 13)
        Me.Label54.TabIndex = 44
        Me.Label54.Text = "Out Therm."
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(12, 59)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(70, 13)
        Me.Label55.TabIndex = 43
        Me.Label55.Text = "Motor Therm."
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(12, 122)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(46, 13)
        Me.Label56.TabIndex = 42
        Me.Label56.Text = "Higro. %"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(12, 109)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(35, 13)
        Me.Label57.TabIndex = 42
        Me.Label57.Text = "Higro."
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(12, 46)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(50, 13)
        Me.Label58.TabIndex = 41
        Me.Label58.Text = "PCB Bar."
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(11, 33)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(69, 13)
        Me.Label59.TabIndex = 41
        Me.Label59.Text = "PCB Bar. Th."
        '
        'Input_Analog_Sensor_Slave_T_B_Bar
        '
        Me.Input_Analog_Sensor_Slave_T_B_Bar.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_B_Bar.Location = New System.Drawing.Point(104, 46)
        Me.Input_Analog_Sensor_Slave_T_B_Bar.Name = "Input_Analog_Sensor_Slave_T_B_Bar"
        Me.Input_Analog_Sensor_Slave_T_B_Bar.Size = New System.Drawing.Size(49, 13)
        Me.Input_Analog_Sensor_Slave_T_B_Bar.TabIndex = 40
        Me.Input_Analog_Sensor_Slave_T_B_Bar.Text = "T_B_Bar"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_B_Bar, "Preasure from barometer sensor")
        '
        'Input_Analog_Sensor_Slave_T_H_Hig
        '
        Me.Input_Analog_Sensor_Slave_T_H_Hig.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_H_Hig.Location = New System.Drawing.Point(105, 122)
        Me.Input_Analog_Sensor_Slave_T_H_Hig.Name = "Input_Analog_Sensor_Slave_T_H_Hig"
        Me.Input_Analog_Sensor_Slave_T_H_Hig.Size = New System.Drawing.Size(50, 13)
        Me.Input_Analog_Sensor_Slave_T_H_Hig.TabIndex = 39
        Me.Input_Analog_Sensor_Slave_T_H_Hig.Text = "T_H_Hig"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_H_Hig, "Higrometer humidity")
        '
        'Input_Analog_Sensor_Slave_T_P_Sen
        '
        Me.Input_Analog_Sensor_Slave_T_P_Sen.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_P_Sen.Location = New System.Drawing.Point(106, 146)
        Me.Input_Analog_Sensor_Slave_T_P_Sen.Name = "Input_Analog_Sensor_Slave_T_P_Sen"
        Me.Input_Analog_Sensor_Slave_T_P_Sen.Size = New System.Drawing.Size(52, 13)
        Me.Input_Analog_Sensor_Slave_T_P_Sen.TabIndex = 37
        Me.Input_Analog_Sensor_Slave_T_P_Sen.Text = "T_P_Sen"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_P_Sen, "Pirometer Sensor temperature")
        '
        'Input_Analog_Sensor_Slave_T_Enc
        '
        Me.Input_Analog_Sensor_Slave_T_Enc.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Enc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Input_Analog_Sensor_Slave_T_Enc.ForeColor = System.Drawing.Color.Maroon
        Me.Input_Analog_Sensor_Slave_T_Enc.Location = New System.Drawing.Point(106, 199)
        Me.Input_Analog_Sensor_Slave_T_Enc.Name = "Input_Analog_Sensor_Slave_T_Enc"
        Me.Input_Analog_Sensor_Slave_T_Enc.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Slave_T_Enc.TabIndex = 36
        Me.Input_Analog_Sensor_Slave_T_Enc.Text = "T_Enc"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Enc, "Shutter Encoder value")
        '
        'Input_Analog_Sensor_Slave_T_Vcc
        '
        Me.Input_Analog_Sensor_Slave_T_Vcc.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Vcc.Location = New System.Drawing.Point(105, 185)
        Me.Input_Analog_Sensor_Slave_T_Vcc.Name = "Input_Analog_Sensor_Slave_T_Vcc"
        Me.Input_Analog_Sensor_Slave_T_Vcc.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Slave_T_Vcc.TabIndex = 34
        Me.Input_Analog_Sensor_Slave_T_Vcc.Text = "T_Vcc"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Vcc, "Shutter card PCB power voltage")
        '
        'Input_Analog_Sensor_Slave_T_Pt100
        '
        Me.Input_Analog_Sensor_Slave_T_Pt100.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Pt100.Location = New System.Drawing.Point(105, 172)
        Me.Input_Analog_Sensor_Slave_T_Pt100.Name = "Input_Analog_Sensor_Slave_T_Pt100"
        Me.Input_Analog_Sensor_Slave_T_Pt100.Size = New System.Drawing.Size(48, 13)
        Me.Input_Analog_Sensor_Slave_T_Pt100.TabIndex = 33
        Me.Input_Analog_Sensor_Slave_T_Pt100.Text = "T_Pt100"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Pt100, "Voltage on PT100 input ")
        '
        'Input_Analog_Sensor_Slave_T_Volt
        '
        Me.Input_Analog_Sensor_Slave_T_Volt.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Volt.Location = New System.Drawing.Point(105, 159)
        Me.Input_Analog_Sensor_Slave_T_Volt.Name = "Input_Analog_Sensor_Slave_T_Volt"
        Me.Input_Analog_Sensor_Slave_T_Volt.Size = New System.Drawing.Size(38, 13)
        Me.Input_Analog_Sensor_Slave_T_Volt.TabIndex = 32
        Me.Input_Analog_Sensor_Slave_T_Volt.Text = "T_Volt"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Volt, "Voltage on 64V input")
        '
        'Input_Analog_Sensor_Slave_T_P_Amb
        '
        Me.Input_Analog_Sensor_Slave_T_P_Amb.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_P_Amb.Location = New System.Drawing.Point(105, 133)
        Me.Input_Analog_Sensor_Slave_T_P_Amb.Name = "Input_Analog_Sensor_Slave_T_P_Amb"
        Me.Input_Analog_Sensor_Slave_T_P_Amb.Size = New System.Drawing.Size(54, 13)
        Me.Input_Analog_Sensor_Slave_T_P_Amb.TabIndex = 31
        Me.Input_Analog_Sensor_Slave_T_P_Amb.Text = "T_P_Amb"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_P_Amb, "Pirometer ambient temperature")
        '
        'Input_Analog_Sensor_Slave_T_H_Th
        '
        Me.Input_Analog_Sensor_Slave_T_H_Th.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_H_Th.Location = New System.Drawing.Point(105, 108)
        Me.Input_Analog_Sensor_Slave_T_H_Th.Name = "Input_Analog_Sensor_Slave_T_H_Th"
        Me.Input_Analog_Sensor_Slave_T_H_Th.Size = New System.Drawing.Size(47, 13)
        Me.Input_Analog_Sensor_Slave_T_H_Th.TabIndex = 30
        Me.Input_Analog_Sensor_Slave_T_H_Th.Text = "T_H_Th"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_H_Th, "Higrometer temperature")
        '
        'Input_Analog_Sensor_Slave_T_Ow4
        '
        Me.Input_Analog_Sensor_Slave_T_Ow4.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Ow4.Location = New System.Drawing.Point(105, 97)
        Me.Input_Analog_Sensor_Slave_T_Ow4.Name = "Input_Analog_Sensor_Slave_T_Ow4"
        Me.Input_Analog_Sensor_Slave_T_Ow4.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Slave_T_Ow4.TabIndex = 29
        Me.Input_Analog_Sensor_Slave_T_Ow4.Text = "T_Ow4"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Ow4, "Ow4 temperature (free)")
        '
        'Input_Analog_Sensor_Slave_T_Ow3
        '
        Me.Input_Analog_Sensor_Slave_T_Ow3.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Ow3.Location = New System.Drawing.Point(105, 84)
        Me.Input_Analog_Sensor_Slave_T_Ow3.Name = "Input_Analog_Sensor_Slave_T_Ow3"
        Me.Input_Analog_Sensor_Slave_T_Ow3.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Slave_T_Ow3.TabIndex = 28
        Me.Input_Analog_Sensor_Slave_T_Ow3.Text = "T_Ow3"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Ow3, "Ow3 temperature (free)")
        '
        'Input_Analog_Sensor_Slave_T_Ow2
        '
        Me.Input_Analog_Sensor_Slave_T_Ow2.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Ow2.Location = New System.Drawing.Point(105, 71)
        Me.Input_Analog_Sensor_Slave_T_Ow2.Name = "Input_Analog_Sensor_Slave_T_Ow2"
        Me.Input_Analog_Sensor_Slave_T_Ow2.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Slave_T_Ow2.TabIndex = 27
        Me.Input_Analog_Sensor_Slave_T_Ow2.Text = "T_Ow2"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Ow2, "Ow2 temperature (typical Outside)")
        '
        'Input_Analog_Sensor_Slave_T_Ow1
        '
        Me.Input_Analog_Sensor_Slave_T_Ow1.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Ow1.Location = New System.Drawing.Point(105, 58)
        Me.Input_Analog_Sensor_Slave_T_Ow1.Name = "Input_Analog_Sensor_Slave_T_Ow1"
        Me.Input_Analog_Sensor_Slave_T_Ow1.Size = New System.Drawing.Size(42, 13)
        Me.Input_Analog_Sensor_Slave_T_Ow1.TabIndex = 26
        Me.Input_Analog_Sensor_Slave_T_Ow1.Text = "T_Ow1"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Ow1, "Ow1 temperature (typical Motor Heater)")
        '
        'Input_Analog_Sensor_Slave_T_B_Th
        '
        Me.Input_Analog_Sensor_Slave_T_B_Th.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_B_Th.Location = New System.Drawing.Point(104, 32)
        Me.Input_Analog_Sensor_Slave_T_B_Th.Name = "Input_Analog_Sensor_Slave_T_B_Th"
        Me.Input_Analog_Sensor_Slave_T_B_Th.Size = New System.Drawing.Size(46, 13)
        Me.Input_Analog_Sensor_Slave_T_B_Th.TabIndex = 25
        Me.Input_Analog_Sensor_Slave_T_B_Th.Text = "T_B_Th"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_B_Th, "Temperature from barometer sensor")
        '
        'Input_Analog_Sensor_Slave_T_Pcb
        '
        Me.Input_Analog_Sensor_Slave_T_Pcb.AutoSize = True
        Me.Input_Analog_Sensor_Slave_T_Pcb.Location = New System.Drawing.Point(104, 19)
        Me.Input_Analog_Sensor_Slave_T_Pcb.Name = "Input_Analog_Sensor_Slave_T_Pcb"
        Me.Input_Analog_Sensor_Slave_T_Pcb.Size = New System.Drawing.Size(39, 13)
        Me.Input_Analog_Sensor_Slave_T_Pcb.TabIndex = 47
        Me.Input_Analog_Sensor_Slave_T_Pcb.Text = "T_Pcb"
        Me.ToolTip1.SetToolTip(Me.Input_Analog_Sensor_Slave_T_Pcb, "Themperature on PCB (typical Box Heater)")
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(11, 20)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(91, 13)
        Me.Label75.TabIndex = 38
        Me.Label75.Text = "PCB (Box) Therm."
        '
        'ListBox_Command_Monitor
        '
        Me.ListBox_Command_Monitor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox_Command_Monitor.FormattingEnabled = True
        Me.ListBox_Command_Monitor.HorizontalScrollbar = True
        Me.ListBox_Command_Monitor.Location = New System.Drawing.Point(6, 20)
        Me.ListBox_Command_Monitor.Name = "ListBox_Command_Monitor"
        Me.ListBox_Command_Monitor.Size = New System.Drawing.Size(228, 156)
        Me.ListBox_Command_Monitor.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListBox_Command_Monitor, "Observatory command list")
        '
        'Label_Shutter_3_Status
        '
        Me.Label_Shutter_3_Status.AutoSize = True
        Me.Label_Shutter_3_Status.Location = New System.Drawing.Point(46, 150)
        Me.Label_Shutter_3_Status.Name = "Label_Shutter_3_Status"
        Me.Label_Shutter_3_Status.Size = New System.Drawing.Size(64, 13)
        Me.Label_Shutter_3_Status.TabIndex = 9
        Me.Label_Shutter_3_Status.Text = "sh_3_status"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_3_Status, "Shutter 3 state")
        '
        'CheckBox_Shutter_3_Close_Sensor
        '
        Me.CheckBox_Shutter_3_Close_Sensor.AutoSize = True
        Me.CheckBox_Shutter_3_Close_Sensor.Enabled = False
        Me.CheckBox_Shutter_3_Close_Sensor.Location = New System.Drawing.Point(5, 131)
        Me.CheckBox_Shutter_3_Close_Sensor.Name = "CheckBox_Shutter_3_Close_Sensor"
        Me.CheckBox_Shutter_3_Close_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_3_Close_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_3_Close_Sensor.Text = "Close Sensor 3"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_3_Close_Sensor, "Shutter 3 Close Sensor state")
        Me.CheckBox_Shutter_3_Close_Sensor.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_3_Open_Sensor
        '
        Me.CheckBox_Shutter_3_Open_Sensor.AutoSize = True
        Me.CheckBox_Shutter_3_Open_Sensor.Enabled = False
        Me.CheckBox_Shutter_3_Open_Sensor.Location = New System.Drawing.Point(6, 110)
        Me.CheckBox_Shutter_3_Open_Sensor.Name = "CheckBox_Shutter_3_Open_Sensor"
        Me.CheckBox_Shutter_3_Open_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_3_Open_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_3_Open_Sensor.Text = "Open Sensor 3"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_3_Open_Sensor, "Shutter 3 Open Sensor state")
        Me.CheckBox_Shutter_3_Open_Sensor.UseVisualStyleBackColor = True
        '
        'Button_Shutter_3_Stop
        '
        Me.Button_Shutter_3_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_3_Stop.Location = New System.Drawing.Point(99, 35)
        Me.Button_Shutter_3_Stop.Name = "Button_Shutter_3_Stop"
        Me.Button_Shutter_3_Stop.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_3_Stop.TabIndex = 6
        Me.Button_Shutter_3_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_3_Stop, "Shutter 3 Stop")
        Me.Button_Shutter_3_Stop.UseVisualStyleBackColor = True
        '
        'Button_Shutter_3_Close
        '
        Me.Button_Shutter_3_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_3_Close.Location = New System.Drawing.Point(99, 59)
        Me.Button_Shutter_3_Close.Name = "Button_Shutter_3_Close"
        Me.Button_Shutter_3_Close.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_3_Close.TabIndex = 6
        Me.Button_Shutter_3_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_3_Close, "Shutter 3 Close")
        Me.Button_Shutter_3_Close.UseVisualStyleBackColor = True
        '
        'Button_Shutter_3_Open
        '
        Me.Button_Shutter_3_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_3_Open.Location = New System.Drawing.Point(99, 11)
        Me.Button_Shutter_3_Open.Name = "Button_Shutter_3_Open"
        Me.Button_Shutter_3_Open.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_3_Open.TabIndex = 5
        Me.Button_Shutter_3_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_3_Open, "Shutter 3 Open")
        Me.Button_Shutter_3_Open.UseVisualStyleBackColor = True
        '
        'Button_Shutter_3_Angle_GoTo
        '
        Me.Button_Shutter_3_Angle_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_3_Angle_GoTo.Location = New System.Drawing.Point(99, 83)
        Me.Button_Shutter_3_Angle_GoTo.Name = "Button_Shutter_3_Angle_GoTo"
        Me.Button_Shutter_3_Angle_GoTo.Size = New System.Drawing.Size(50, 22)
        Me.Button_Shutter_3_Angle_GoTo.TabIndex = 3
        Me.Button_Shutter_3_Angle_GoTo.Text = "GoTo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_3_Angle_GoTo, "Move shutter 3 to selected Angle")
        Me.Button_Shutter_3_Angle_GoTo.UseVisualStyleBackColor = True
        '
        'Shutter_3_Angle_GoTo
        '
        Me.Shutter_3_Angle_GoTo.Location = New System.Drawing.Point(66, 84)
        Me.Shutter_3_Angle_GoTo.Name = "Shutter_3_Angle_GoTo"
        Me.Shutter_3_Angle_GoTo.Size = New System.Drawing.Size(28, 20)
        Me.Shutter_3_Angle_GoTo.TabIndex = 4
        Me.Shutter_3_Angle_GoTo.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Shutter_3_Angle_GoTo, "Shutter 3 GoTo Angle")
        '
        'Button_Shutter_3_Counter_Reset
        '
        Me.Button_Shutter_3_Counter_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_3_Counter_Reset.Location = New System.Drawing.Point(9, 59)
        Me.Button_Shutter_3_Counter_Reset.Name = "Button_Shutter_3_Counter_Reset"
        Me.Button_Shutter_3_Counter_Reset.Size = New System.Drawing.Size(85, 22)
        Me.Button_Shutter_3_Counter_Reset.TabIndex = 2
        Me.Button_Shutter_3_Counter_Reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_3_Counter_Reset, "Reset Shutter 3 counters")
        Me.Button_Shutter_3_Counter_Reset.UseVisualStyleBackColor = True
        '
        'Label_Shutter_2_Status
        '
        Me.Label_Shutter_2_Status.AutoSize = True
        Me.Label_Shutter_2_Status.Location = New System.Drawing.Point(46, 150)
        Me.Label_Shutter_2_Status.Name = "Label_Shutter_2_Status"
        Me.Label_Shutter_2_Status.Size = New System.Drawing.Size(64, 13)
        Me.Label_Shutter_2_Status.TabIndex = 9
        Me.Label_Shutter_2_Status.Text = "sh_2_status"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Status, "Shutter 2 state")
        '
        'CheckBox_Shutter_2_Close_Sensor
        '
        Me.CheckBox_Shutter_2_Close_Sensor.AutoSize = True
        Me.CheckBox_Shutter_2_Close_Sensor.Enabled = False
        Me.CheckBox_Shutter_2_Close_Sensor.Location = New System.Drawing.Point(5, 131)
        Me.CheckBox_Shutter_2_Close_Sensor.Name = "CheckBox_Shutter_2_Close_Sensor"
        Me.CheckBox_Shutter_2_Close_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_2_Close_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_2_Close_Sensor.Text = "Close Sensor 2"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_2_Close_Sensor, "Shutter 2 Close Sensor state")
        Me.CheckBox_Shutter_2_Close_Sensor.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_2_Open_Sensor
        '
        Me.CheckBox_Shutter_2_Open_Sensor.AutoSize = True
        Me.CheckBox_Shutter_2_Open_Sensor.Enabled = False
        Me.CheckBox_Shutter_2_Open_Sensor.Location = New System.Drawing.Point(6, 110)
        Me.CheckBox_Shutter_2_Open_Sensor.Name = "CheckBox_Shutter_2_Open_Sensor"
        Me.CheckBox_Shutter_2_Open_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_2_Open_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_2_Open_Sensor.Text = "Open Sensor 2"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_2_Open_Sensor, "Shutter 2 Open Sensor state")
        Me.CheckBox_Shutter_2_Open_Sensor.UseVisualStyleBackColor = True
        '
        'Button_Shutter_2_Stop
        '
        Me.Button_Shutter_2_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Stop.Location = New System.Drawing.Point(99, 35)
        Me.Button_Shutter_2_Stop.Name = "Button_Shutter_2_Stop"
        Me.Button_Shutter_2_Stop.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_2_Stop.TabIndex = 6
        Me.Button_Shutter_2_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Stop, "Shutter 2 Stop")
        Me.Button_Shutter_2_Stop.UseVisualStyleBackColor = True
        '
        'Button_Shutter_2_Close
        '
        Me.Button_Shutter_2_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Close.Location = New System.Drawing.Point(99, 59)
        Me.Button_Shutter_2_Close.Name = "Button_Shutter_2_Close"
        Me.Button_Shutter_2_Close.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_2_Close.TabIndex = 6
        Me.Button_Shutter_2_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Close, "Shutter 2 Close")
        Me.Button_Shutter_2_Close.UseVisualStyleBackColor = True
        '
        'Button_Shutter_2_Open
        '
        Me.Button_Shutter_2_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Open.Location = New System.Drawing.Point(99, 11)
        Me.Button_Shutter_2_Open.Name = "Button_Shutter_2_Open"
        Me.Button_Shutter_2_Open.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_2_Open.TabIndex = 5
        Me.Button_Shutter_2_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Open, "Shutter 2 Open")
        Me.Button_Shutter_2_Open.UseVisualStyleBackColor = True
        '
        'Button_Shutter_2_Angle_GoTo
        '
        Me.Button_Shutter_2_Angle_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Angle_GoTo.Location = New System.Drawing.Point(99, 83)
        Me.Button_Shutter_2_Angle_GoTo.Name = "Button_Shutter_2_Angle_GoTo"
        Me.Button_Shutter_2_Angle_GoTo.Size = New System.Drawing.Size(50, 22)
        Me.Button_Shutter_2_Angle_GoTo.TabIndex = 3
        Me.Button_Shutter_2_Angle_GoTo.Text = "GoTo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Angle_GoTo, "Move shutter 2 to selected Angle")
        Me.Button_Shutter_2_Angle_GoTo.UseVisualStyleBackColor = True
        '
        'Shutter_2_Angle_GoTo
        '
        Me.Shutter_2_Angle_GoTo.Location = New System.Drawing.Point(66, 84)
        Me.Shutter_2_Angle_GoTo.Name = "Shutter_2_Angle_GoTo"
        Me.Shutter_2_Angle_GoTo.Size = New System.Drawing.Size(28, 20)
        Me.Shutter_2_Angle_GoTo.TabIndex = 4
        Me.Shutter_2_Angle_GoTo.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Shutter_2_Angle_GoTo, "Shutter 2 GoTo Angle")
        '
        'Button_Shutter_2_Counter_Reset
        '
        Me.Button_Shutter_2_Counter_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_2_Counter_Reset.Location = New System.Drawing.Point(9, 59)
        Me.Button_Shutter_2_Counter_Reset.Name = "Button_Shutter_2_Counter_Reset"
        Me.Button_Shutter_2_Counter_Reset.Size = New System.Drawing.Size(85, 22)
        Me.Button_Shutter_2_Counter_Reset.TabIndex = 2
        Me.Button_Shutter_2_Counter_Reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_2_Counter_Reset, "Reset Shutter 2 counters")
        Me.Button_Shutter_2_Counter_Reset.UseVisualStyleBackColor = True
        '
        'Label_Shutter_3_Position_In_Degree
        '
        Me.Label_Shutter_3_Position_In_Degree.AutoSize = True
        Me.Label_Shutter_3_Position_In_Degree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_3_Position_In_Degree.Location = New System.Drawing.Point(1, 72)
        Me.Label_Shutter_3_Position_In_Degree.Name = "Label_Shutter_3_Position_In_Degree"
        Me.Label_Shutter_3_Position_In_Degree.Size = New System.Drawing.Size(15, 9)
        Me.Label_Shutter_3_Position_In_Degree.TabIndex = 76
        Me.Label_Shutter_3_Position_In_Degree.Text = "90"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_3_Position_In_Degree, "Shutter 3 Position in Degree")
        '
        'ico_Slave_Reset
        '
        Me.ico_Slave_Reset.BackgroundImage = My.Resources.Resources.ico_Reset_Off
        Me.ico_Slave_Reset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Slave_Reset.Location = New System.Drawing.Point(6, 14)
        Me.ico_Slave_Reset.Name = "ico_Slave_Reset"
        Me.ico_Slave_Reset.Size = New System.Drawing.Size(30, 30)
        Me.ico_Slave_Reset.TabIndex = 82
        Me.ico_Slave_Reset.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Slave_Reset, "Slave card power reset or on/off relay")
        '
        'ico_Slave_Pwm2
        '
        Me.ico_Slave_Pwm2.BackgroundImage = My.Resources.Resources.ico_Pwm2_Off
        Me.ico_Slave_Pwm2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Slave_Pwm2.Location = New System.Drawing.Point(205, 14)
        Me.ico_Slave_Pwm2.Name = "ico_Slave_Pwm2"
        Me.ico_Slave_Pwm2.Size = New System.Drawing.Size(30, 30)
        Me.ico_Slave_Pwm2.TabIndex = 82
        Me.ico_Slave_Pwm2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Slave_Pwm2, "PWM2 on shutter part")
        '
        'Ico_Slave_Fan
        '
        Me.Ico_Slave_Fan.BackgroundImage = My.Resources.Resources.ico_Fan_Off
        Me.Ico_Slave_Fan.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Ico_Slave_Fan.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Slave_Fan.Location = New System.Drawing.Point(70, 14)
        Me.Ico_Slave_Fan.Name = "Ico_Slave_Fan"
        Me.Ico_Slave_Fan.Size = New System.Drawing.Size(30, 30)
        Me.Ico_Slave_Fan.TabIndex = 66
        Me.Ico_Slave_Fan.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Slave_Fan, "Fan power On/Off")
        '
        'ico_Slave_Pwm1
        '
        Me.ico_Slave_Pwm1.BackgroundImage = My.Resources.Resources.ico_Pwm1_Off
        Me.ico_Slave_Pwm1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Slave_Pwm1.Location = New System.Drawing.Point(173, 14)
        Me.ico_Slave_Pwm1.Name = "ico_Slave_Pwm1"
        Me.ico_Slave_Pwm1.Size = New System.Drawing.Size(30, 30)
        Me.ico_Slave_Pwm1.TabIndex = 82
        Me.ico_Slave_Pwm1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Slave_Pwm1, "PWM1 heater (pirometer cloud sensor) - on shutter part")
        '
        'ico_Slave_Box_Heater
        '
        Me.ico_Slave_Box_Heater.BackgroundImage = My.Resources.Resources.ico_Box_Off
        Me.ico_Slave_Box_Heater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Slave_Box_Heater.Location = New System.Drawing.Point(106, 14)
        Me.ico_Slave_Box_Heater.Name = "ico_Slave_Box_Heater"
        Me.ico_Slave_Box_Heater.Size = New System.Drawing.Size(30, 30)
        Me.ico_Slave_Box_Heater.TabIndex = 82
        Me.ico_Slave_Box_Heater.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Slave_Box_Heater, "Shutter card box heater relay on/off")
        '
        'ico_Slave_Motor_Heater
        '
        Me.ico_Slave_Motor_Heater.BackgroundImage = My.Resources.Resources.ico_Motor_Off
        Me.ico_Slave_Motor_Heater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Slave_Motor_Heater.Location = New System.Drawing.Point(138, 14)
        Me.ico_Slave_Motor_Heater.Name = "ico_Slave_Motor_Heater"
        Me.ico_Slave_Motor_Heater.Size = New System.Drawing.Size(30, 30)
        Me.ico_Slave_Motor_Heater.TabIndex = 82
        Me.ico_Slave_Motor_Heater.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Slave_Motor_Heater, "Shutter motor heater relay on/off")
        '
        'Ico_Slave_Light
        '
        Me.Ico_Slave_Light.BackgroundImage = My.Resources.Resources.ico_Light_Off
        Me.Ico_Slave_Light.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Ico_Slave_Light.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Slave_Light.Location = New System.Drawing.Point(38, 14)
        Me.Ico_Slave_Light.Name = "Ico_Slave_Light"
        Me.Ico_Slave_Light.Size = New System.Drawing.Size(30, 30)
        Me.Ico_Slave_Light.TabIndex = 67
        Me.Ico_Slave_Light.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Slave_Light, "Light power On/Off")
        '
        'ico_Main_Reset
        '
        Me.ico_Main_Reset.BackgroundImage = My.Resources.Resources.ico_Reset_Off
        Me.ico_Main_Reset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Main_Reset.Location = New System.Drawing.Point(6, 14)
        Me.ico_Main_Reset.Name = "ico_Main_Reset"
        Me.ico_Main_Reset.Size = New System.Drawing.Size(30, 30)
        Me.ico_Main_Reset.TabIndex = 82
        Me.ico_Main_Reset.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Main_Reset, "Main card power reset or on/off relay")
        '
        'ico_Main_Box_Heater
        '
        Me.ico_Main_Box_Heater.BackgroundImage = My.Resources.Resources.ico_Box_Off
        Me.ico_Main_Box_Heater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Main_Box_Heater.Location = New System.Drawing.Point(106, 14)
        Me.ico_Main_Box_Heater.Name = "ico_Main_Box_Heater"
        Me.ico_Main_Box_Heater.Size = New System.Drawing.Size(30, 30)
        Me.ico_Main_Box_Heater.TabIndex = 82
        Me.ico_Main_Box_Heater.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Main_Box_Heater, "Dome card box heater relay on/off")
        '
        'ico_Main_Motor_Heater
        '
        Me.ico_Main_Motor_Heater.BackgroundImage = My.Resources.Resources.ico_Motor_Off
        Me.ico_Main_Motor_Heater.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Main_Motor_Heater.Location = New System.Drawing.Point(138, 14)
        Me.ico_Main_Motor_Heater.Name = "ico_Main_Motor_Heater"
        Me.ico_Main_Motor_Heater.Size = New System.Drawing.Size(30, 30)
        Me.ico_Main_Motor_Heater.TabIndex = 82
        Me.ico_Main_Motor_Heater.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Main_Motor_Heater, "Dome motor heater relay on/off")
        '
        'ico_Main_Pwm1
        '
        Me.ico_Main_Pwm1.BackgroundImage = My.Resources.Resources.ico_Pwm1_Off
        Me.ico_Main_Pwm1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Main_Pwm1.Location = New System.Drawing.Point(173, 14)
        Me.ico_Main_Pwm1.Name = "ico_Main_Pwm1"
        Me.ico_Main_Pwm1.Size = New System.Drawing.Size(30, 30)
        Me.ico_Main_Pwm1.TabIndex = 82
        Me.ico_Main_Pwm1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ico_Main_Pwm1, "PWM1 heater (mirror 1)")
        '
        'Ico_Main_Telescope
        '
        Me.Ico_Main_Telescope.BackgroundImage = My.Resources.Resources.ico_scope_Off
        Me.Ico_Main_Telescope.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Ico_Main_Telescope.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Main_Telescope.Location = New System.Drawing.Point(38, 14)
        Me.Ico_Main_Telescope.Name = "Ico_Main_Telescope"
        Me.Ico_Main_Telescope.Size = New System.Drawing.Size(30, 30)
        Me.Ico_Main_Telescope.TabIndex = 69
        Me.Ico_Main_Telescope.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Main_Telescope, "Telescope power On/Off")
        '
        'ico_Main_Pwm2
        '
        Me.ico_Main_Pwm2.BackgroundImage = My.Resources.Resources.ico_Pwm2_Off
        Me.ico_Main_Pwm2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ico_Main_Pwm2.Location = New System.Drawing.Point(205, 14)
        Me.ico_Main_Pwm2.Name = "ico_Main_Pwm2"
        Me.ico_Main_Pwm2.Size = New System.Drawing.Size(30, 30)
        Me.ico_Main_Pwm2.TabIndex = 82
        Me.ico_Main_Pwm2.TabStop = False
        '
    End Sub

End Class
