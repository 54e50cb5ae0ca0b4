Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'Stat_W_A
        '
        Me.Stat_W_A.Location = New System.Drawing.Point(212, 64)
        Me.Stat_W_A.Name = "Stat_W_A"
        Me.Stat_W_A.Size = New System.Drawing.Size(31, 13)
        Me.Stat_W_A.TabIndex = 0
        Me.Stat_W_A.Text = "W_A"
        '
        'Stat_M_A
        '
        Me.Stat_M_A.AutoSize = True
        Me.Stat_M_A.Location = New System.Drawing.Point(157, 64)
        Me.Stat_M_A.Name = "Stat_M_A"
        Me.Stat_M_A.Size = New System.Drawing.Size(29, 13)
        Me.Stat_M_A.TabIndex = 0
        Me.Stat_M_A.Text = "M_A"
        '
        'Stat_W_N
        '
        Me.Stat_W_N.AutoSize = True
        Me.Stat_W_N.Location = New System.Drawing.Point(212, 48)
        Me.Stat_W_N.Name = "Stat_W_N"
        Me.Stat_W_N.Size = New System.Drawing.Size(32, 13)
        Me.Stat_W_N.TabIndex = 0
        Me.Stat_W_N.Text = "W_N"
        '
        'Stat_M_N
        '
        Me.Stat_M_N.AutoSize = True
        Me.Stat_M_N.Location = New System.Drawing.Point(157, 48)
        Me.Stat_M_N.Name = "Stat_M_N"
        Me.Stat_M_N.Size = New System.Drawing.Size(30, 13)
        Me.Stat_M_N.TabIndex = 0
        Me.Stat_M_N.Text = "M_N"
        '
        'Stat_Y_A
        '
        Me.Stat_Y_A.AutoSize = True
        Me.Stat_Y_A.Location = New System.Drawing.Point(107, 64)
        Me.Stat_Y_A.Name = "Stat_Y_A"
        Me.Stat_Y_A.Size = New System.Drawing.Size(27, 13)
        Me.Stat_Y_A.TabIndex = 0
        Me.Stat_Y_A.Text = "Y_A"
        '
        'Stat_W_D
        '
        Me.Stat_W_D.AutoSize = True
        Me.Stat_W_D.Location = New System.Drawing.Point(212, 33)
        Me.Stat_W_D.Name = "Stat_W_D"
        Me.Stat_W_D.Size = New System.Drawing.Size(32, 13)
        Me.Stat_W_D.TabIndex = 0
        Me.Stat_W_D.Text = "W_D"
        '
        'Stat_Y_N
        '
        Me.Stat_Y_N.AutoSize = True
        Me.Stat_Y_N.Location = New System.Drawing.Point(107, 48)
        Me.Stat_Y_N.Name = "Stat_Y_N"
        Me.Stat_Y_N.Size = New System.Drawing.Size(28, 13)
        Me.Stat_Y_N.TabIndex = 0
        Me.Stat_Y_N.Text = "Y_N"
        '
        'Stat_G_A
        '
        Me.Stat_G_A.AutoSize = True
        Me.Stat_G_A.Location = New System.Drawing.Point(59, 64)
        Me.Stat_G_A.Name = "Stat_G_A"
        Me.Stat_G_A.Size = New System.Drawing.Size(28, 13)
        Me.Stat_G_A.TabIndex = 0
        Me.Stat_G_A.Text = "G_A"
        '
        'Stat_M_D
        '
        Me.Stat_M_D.AutoSize = True
        Me.Stat_M_D.Location = New System.Drawing.Point(157, 33)
        Me.Stat_M_D.Name = "Stat_M_D"
        Me.Stat_M_D.Size = New System.Drawing.Size(30, 13)
        Me.Stat_M_D.TabIndex = 0
        Me.Stat_M_D.Text = "M_D"
        '
        'Stat_G_N
        '
        Me.Stat_G_N.AutoSize = True
        Me.Stat_G_N.Location = New System.Drawing.Point(59, 48)
        Me.Stat_G_N.Name = "Stat_G_N"
        Me.Stat_G_N.Size = New System.Drawing.Size(29, 13)
        Me.Stat_G_N.TabIndex = 0
        Me.Stat_G_N.Text = "G_N"
        '
        'Stat_Y_D
        '
        Me.Stat_Y_D.AutoSize = True
        Me.Stat_Y_D.Location = New System.Drawing.Point(107, 33)
        Me.Stat_Y_D.Name = "Stat_Y_D"
        Me.Stat_Y_D.Size = New System.Drawing.Size(28, 13)
        Me.Stat_Y_D.TabIndex = 0
        Me.Stat_Y_D.Text = "Y_D"
        '
        'Stat_G_D
        '
        Me.Stat_G_D.AutoSize = True
        Me.Stat_G_D.Location = New System.Drawing.Point(59, 33)
        Me.Stat_G_D.Name = "Stat_G_D"
        Me.Stat_G_D.Size = New System.Drawing.Size(29, 13)
        Me.Stat_G_D.TabIndex = 0
        Me.Stat_G_D.Text = "G_D"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(12, 33)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(26, 13)
        Me.Label78.TabIndex = 0
        Me.Label78.Text = "Day"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(324, 16)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(30, 13)
        Me.Label77.TabIndex = 0
        Me.Label77.Text = "Hour"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(271, 16)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(26, 13)
        Me.Label71.TabIndex = 0
        Me.Label71.Text = "Day"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(213, 16)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(36, 13)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "Week"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(157, 16)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(37, 13)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Month"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(107, 16)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(29, 13)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "Year"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(58, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Global"
        '
        'Button_Clear_Graph
        '
        Me.Button_Clear_Graph.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Clear_Graph.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Clear_Graph.Location = New System.Drawing.Point(411, 7)
        Me.Button_Clear_Graph.Name = "Button_Clear_Graph"
        Me.Button_Clear_Graph.Size = New System.Drawing.Size(86, 22)
        Me.Button_Clear_Graph.TabIndex = 2
        Me.Button_Clear_Graph.Text = "Clear Graph"
        Me.ToolTip1.SetToolTip(Me.Button_Clear_Graph, "Clear all points on the graph")
        Me.Button_Clear_Graph.UseVisualStyleBackColor = True
        '
        'Main_Tab
        '
        Me.Main_Tab.Controls.Add(Me.TabPage_Main)
        Me.Main_Tab.Controls.Add(Me.TabPage_Shutters)
        Me.Main_Tab.Controls.Add(Me.TabPage_Sensors)
        Me.Main_Tab.Controls.Add(Me.TabPage_Relays)
        Me.Main_Tab.Controls.Add(Me.TabPage_Buttons)
        Me.Main_Tab.Controls.Add(Me.TabPage_Script)
        Me.Main_Tab.Controls.Add(Me.TabPage_Weather)
        Me.Main_Tab.Controls.Add(Me.TabPage_Internal_Sensors)
        Me.Main_Tab.Controls.Add(Me.TabPage_Graph)
        Me.Main_Tab.Location = New System.Drawing.Point(0, 24)
        Me.Main_Tab.Margin = New System.Windows.Forms.Padding(0)
        Me.Main_Tab.Name = "Main_Tab"
        Me.Main_Tab.SelectedIndex = 0
        Me.Main_Tab.Size = New System.Drawing.Size(509, 496)
        Me.Main_Tab.TabIndex = 76
        '
        'TabPage_Main
        '
        Me.TabPage_Main.BackColor = System.Drawing.Color.White
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Relays_Shutter)
        Me.TabPage_Main.Controls.Add(Me.CheckBox_Map_Standard)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Command_Monitor)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Driver)
        Me.TabPage_Main.Controls.Add(Me.Button_Weather_Protect)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Relays_Dome)
        Me.TabPage_Main.Controls.Add(Me.Label_MapPointStatus)
        Me.TabPage_Main.Controls.Add(Me.Oposite_Position)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Sync)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Dome_State)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Dome_Command)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Telescope_Position)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Dome_Position)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Dome_Action)
        Me.TabPage_Main.ForeColor = System.Drawing.Color.DarkGray
        Me.TabPage_Main.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Main.Name = "TabPage_Main"
        Me.TabPage_Main.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Main.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Main.TabIndex = 0
        Me.TabPage_Main.Text = "Main"
        '
        'GroupBox_Relays_Shutter
        '
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.ico_Slave_Reset)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.ico_Slave_Pwm2)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.Ico_Slave_Fan)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.ico_Slave_Pwm1)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.ico_Slave_Box_Heater)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.ico_Slave_Motor_Heater)
        Me.GroupBox_Relays_Shutter.Controls.Add(Me.Ico_Slave_Light)
        Me.GroupBox_Relays_Shutter.Location = New System.Drawing.Point(6, 103)
        Me.GroupBox_Relays_Shutter.Name = "GroupBox_Relays_Shutter"
        Me.GroupBox_Relays_Shutter.Size = New System.Drawing.Size(240, 51)
        Me.GroupBox_Relays_Shutter.TabIndex = 83
        Me.GroupBox_Relays_Shutter.TabStop = False
        Me.GroupBox_Relays_Shutter.Text = "Relays Shutter"
        '
        'GroupBox_Command_Monitor
        '
        Me.GroupBox_Command_Monitor.Controls.Add(Me.Button_Clean_Command_List)
        Me.GroupBox_Command_Monitor.Controls.Add(Me.ListBox_Command_Monitor)
        Me.GroupBox_Command_Monitor.Location = New System.Drawing.Point(252, 278)
        Me.GroupBox_Command_Monitor.Name = "GroupBox_Command_Monitor"
        Me.GroupBox_Command_Monitor.Size = New System.Drawing.Size(243, 186)
        Me.GroupBox_Command_Monitor.TabIndex = 83
        Me.GroupBox_Command_Monitor.TabStop = False
        Me.GroupBox_Command_Monitor.Text = "Command Monitor"
        '
        'GroupBox_Driver
        '
        Me.GroupBox_Driver.Controls.Add(Me.button_Config)
        Me.GroupBox_Driver.Controls.Add(Me.ButtonExit)
        Me.GroupBox_Driver.Location = New System.Drawing.Point(7, 407)
        Me.GroupBox_Driver.Name = "GroupBox_Driver"
        Me.GroupBox_Driver.Size = New System.Drawing.Size(239, 57)
        Me.GroupBox_Driver.TabIndex = 82
        Me.GroupBox_Driver.TabStop = False
        Me.GroupBox_Driver.Text = "Driver"
        '
        'GroupBox_Relays_Dome
        '
        Me.GroupBox_Relays_Dome.Controls.Add(Me.ico_Main_Reset)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.ico_Main_Box_Heater)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.ico_Main_Motor_Heater)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.ico_Main_Pwm1)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.Ico_Main_Telescope)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.ico_Main_Pwm2)
        Me.GroupBox_Relays_Dome.Controls.Add(Me.Ico_Main_CCD)
        Me.GroupBox_Relays_Dome.Location = New System.Drawing.Point(6, 154)
        Me.GroupBox_Relays_Dome.Name = "GroupBox_Relays_Dome"
        Me.GroupBox_Relays_Dome.Size = New System.Drawing.Size(240, 55)
        Me.GroupBox_Relays_Dome.TabIndex = 81
        Me.GroupBox_Relays_Dome.TabStop = False
        Me.GroupBox_Relays_Dome.Text = "Relays Dome"
        '
        'GroupBox_Sync
        '
        Me.GroupBox_Sync.Controls.Add(Me.ButtonSkyTrack)
        Me.GroupBox_Sync.Controls.Add(Me.ButtonWindSync)
        Me.GroupBox_Sync.Controls.Add(Me.ButtonSyncScope)
        Me.GroupBox_Sync.Location = New System.Drawing.Point(413, 63)
        Me.GroupBox_Sync.Name = "GroupBox_Sync"
        Me.GroupBox_Sync.Size = New System.Drawing.Size(82, 91)
        Me.GroupBox_Sync.TabIndex = 79
        Me.GroupBox_Sync.TabStop = False
        Me.GroupBox_Sync.Text = "Sync with"
        '
        'GroupBox_Dome_State
        '
        Me.GroupBox_Dome_State.Controls.Add(Me.Label_DomeRadar)
        Me.GroupBox_Dome_State.Controls.Add(Me.Label_Shutter_2_Position_In_Degree)
        Me.GroupBox_Dome_State.Controls.Add(Me.Label_Shutter_3_Position_In_Degree)
        Me.GroupBox_Dome_State.Controls.Add(Me.Label_Shutter_1_Position_In_Degree)
        Me.GroupBox_Dome_State.Controls.Add(Me.PictureBox_Radar)
        Me.GroupBox_Dome_State.Controls.Add(Me.PictureBox_DomeImage)
        Me.GroupBox_Dome_State.Location = New System.Drawing.Point(252, 172)
        Me.GroupBox_Dome_State.Name = "GroupBox_Dome_State"
        Me.GroupBox_Dome_State.Size = New System.Drawing.Size(243, 100)
        Me.GroupBox_Dome_State.TabIndex = 77
        Me.GroupBox_Dome_State.TabStop = False
        Me.GroupBox_Dome_State.Text = "Dome State"
        '
        'Label_DomeRadar
        '
        Me.Label_DomeRadar.AutoSize = True
        Me.Label_DomeRadar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_DomeRadar.ForeColor = System.Drawing.Color.Gray
        Me.Label_DomeRadar.Location = New System.Drawing.Point(175, 10)
        Me.Label_DomeRadar.Name = "Label_DomeRadar"
        Me.Label_DomeRadar.Size = New System.Drawing.Size(59, 9)
        Me.Label_DomeRadar.TabIndex = 77
        Me.Label_DomeRadar.Text = "Dome Radar"
        '
        'GroupBox_Dome_Command
        '
        Me.GroupBox_Dome_Command.Controls.Add(Me.GoTo_Encoder_Value)
        Me.GroupBox_Dome_Command.Controls.Add(Me.Button_ENC_GoTo)
        Me.GroupBox_Dome_Command.Controls.Add(Me.ButtonGoTo)
        Me.GroupBox_Dome_Command.Controls.Add(Me.CurrentDomeGoToPosition)
        Me.GroupBox_Dome_Command.Controls.Add(Me.Button_ASCOM_Shutter_Open)
        Me.GroupBox_Dome_Command.Controls.Add(Me.ButtonCCW)
        Me.GroupBox_Dome_Command.Controls.Add(Me.Button_ASCOM_Shutter_Stop)
        Me.GroupBox_Dome_Command.Controls.Add(Me.Button_ASCOM_Shutter_Close)
        Me.GroupBox_Dome_Command.Controls.Add(Me.ButtonCW)
        Me.GroupBox_Dome_Command.Location = New System.Drawing.Point(252, 6)
        Me.GroupBox_Dome_Command.Name = "GroupBox_Dome_Command"
        Me.GroupBox_Dome_Command.Size = New System.Drawing.Size(155, 148)
        Me.GroupBox_Dome_Command.TabIndex = 77
        Me.GroupBox_Dome_Command.TabStop = False
        Me.GroupBox_Dome_Command.Text = "Dome commands"
        '
        'TabPage_Shutters
        '
        Me.TabPage_Shutters.Controls.Add(Me.GroupBox_Shutter_3)
        Me.TabPage_Shutters.Controls.Add(Me.Label_Close_Sequence)
        Me.TabPage_Shutters.Controls.Add(Me.Label_Open_Sequence)
        Me.TabPage_Shutters.Controls.Add(Me.GroupBox_Shutter_2)
        Me.TabPage_Shutters.Controls.Add(Me.GroupBox_Shutter_1)
        Me.TabPage_Shutters.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Shutters.Name = "TabPage_Shutters"
        Me.TabPage_Shutters.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Shutters.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Shutters.TabIndex = 9
        Me.TabPage_Shutters.Text = "Shutters"
        Me.TabPage_Shutters.UseVisualStyleBackColor = True
        '
        'GroupBox_Shutter_3
        '
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label_Shutter_3_Status)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label70)
        Me.GroupBox_Shutter_3.Controls.Add(Me.CheckBox_Shutter_3_Close_Sensor)
        Me.GroupBox_Shutter_3.Controls.Add(Me.CheckBox_Shutter_3_Open_Sensor)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Button_Shutter_3_Stop)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Button_Shutter_3_Close)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Button_Shutter_3_Open)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label_Shutter_3_Counter_MaxValue)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label72)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label73)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Button_Shutter_3_Angle_GoTo)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label74)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Shutter_3_Angle_GoTo)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label76)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label_Shutter_3_Counter_Value)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Label_Shutter_3_Counter_Value_In_Degree)
        Me.GroupBox_Shutter_3.Controls.Add(Me.Button_Shutter_3_Counter_Reset)
        Me.GroupBox_Shutter_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox_Shutter_3.Location = New System.Drawing.Point(332, 6)
        Me.GroupBox_Shutter_3.Name = "GroupBox_Shutter_3"
        Me.GroupBox_Shutter_3.Size = New System.Drawing.Size(156, 172)
        Me.GroupBox_Shutter_3.TabIndex = 75
        Me.GroupBox_Shutter_3.TabStop = False
        Me.GroupBox_Shutter_3.Text = "Shutter 3"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(2, 150)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(40, 13)
        Me.Label70.TabIndex = 8
        Me.Label70.Text = "Status:"
        '
        'Label_Shutter_3_Counter_MaxValue
        '
        Me.Label_Shutter_3_Counter_MaxValue.AutoSize = True
        Me.Label_Shutter_3_Counter_MaxValue.Location = New System.Drawing.Point(62, 45)
        Me.Label_Shutter_3_Counter_MaxValue.Name = "Label_Shutter_3_Counter_MaxValue"
        Me.Label_Shutter_3_Counter_MaxValue.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_3_Counter_MaxValue.TabIndex = 1
        Me.Label_Shutter_3_Counter_MaxValue.Text = "0000"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(6, 86)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(34, 13)
        Me.Label72.TabIndex = 0
        Me.Label72.Text = "GoTo"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 46)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(30, 13)
        Me.Label73.TabIndex = 0
        Me.Label73.Text = "Max."
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(5, 30)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(42, 13)
        Me.Label74.TabIndex = 0
        Me.Label74.Text = "Degree"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(6, 16)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(50, 13)
        Me.Label76.TabIndex = 0
        Me.Label76.Text = "Curr. Clk."
        '
        'Label_Shutter_3_Counter_Value
        '
        Me.Label_Shutter_3_Counter_Value.AutoSize = True
        Me.Label_Shutter_3_Counter_Value.Location = New System.Drawing.Point(62, 16)
        Me.Label_Shutter_3_Counter_Value.Name = "Label_Shutter_3_Counter_Value"
        Me.Label_Shutter_3_Counter_Value.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_3_Counter_Value.TabIndex = 1
        Me.Label_Shutter_3_Counter_Value.Text = "0000"
        '
        'Label_Shutter_3_Counter_Value_In_Degree
        '
        Me.Label_Shutter_3_Counter_Value_In_Degree.AutoSize = True
        Me.Label_Shutter_3_Counter_Value_In_Degree.Location = New System.Drawing.Point(62, 30)
        Me.Label_Shutter_3_Counter_Value_In_Degree.Name = "Label_Shutter_3_Counter_Value_In_Degree"
        Me.Label_Shutter_3_Counter_Value_In_Degree.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_3_Counter_Value_In_Degree.TabIndex = 1
        Me.Label_Shutter_3_Counter_Value_In_Degree.Text = "0000"
        '
        'GroupBox_Shutter_2
        '
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label_Shutter_2_Status)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label61)
        Me.GroupBox_Shutter_2.Controls.Add(Me.CheckBox_Shutter_2_Close_Sensor)
        Me.GroupBox_Shutter_2.Controls.Add(Me.CheckBox_Shutter_2_Open_Sensor)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Stop)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Close)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Open)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label_Shutter_2_Counter_MaxValue)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label63)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label64)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Angle_GoTo)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label65)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Shutter_2_Angle_GoTo)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label66)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label_Shutter_2_Counter_Value)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Label_Shutter_2_Counter_Value_In_Degree)
        Me.GroupBox_Shutter_2.Controls.Add(Me.Button_Shutter_2_Counter_Reset)
        Me.GroupBox_Shutter_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox_Shutter_2.Location = New System.Drawing.Point(170, 6)
        Me.GroupBox_Shutter_2.Name = "GroupBox_Shutter_2"
        Me.GroupBox_Shutter_2.Size = New System.Drawing.Size(156, 172)
        Me.GroupBox_Shutter_2.TabIndex = 75
        Me.GroupBox_Shutter_2.TabStop = False
        Me.GroupBox_Shutter_2.Text = "Shutter 2"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(2, 150)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(40, 13)
        Me.Label61.TabIndex = 8
        Me.Label61.Text = "Status:"
        '
        'Label_Shutter_2_Counter_MaxValue
        '
        Me.Label_Shutter_2_Counter_MaxValue.AutoSize = True
        Me.Label_Shutter_2_Counter_MaxValue.Location = New System.Drawing.Point(62, 45)
        Me.Label_Shutter_2_Counter_MaxValue.Name = "Label_Shutter_2_Counter_MaxValue"
        Me.Label_Shutter_2_Counter_MaxValue.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_MaxValue.TabIndex = 1
        Me.Label_Shutter_2_Counter_MaxValue.Text = "0000"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(6, 86)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(34, 13)
        Me.Label63.TabIndex = 0
        Me.Label63.Text = "GoTo"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(6, 46)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(30, 13)
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "Max."
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(5, 30)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(42, 13)
        Me.Label65.TabIndex = 0
        Me.Label65.Text = "Degree"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(6, 16)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(50, 13)
        Me.Label66.TabIndex = 0
        Me.Label66.Text = "Curr. Clk."
        '
        'Label_Shutter_2_Counter_Value
        '
        Me.Label_Shutter_2_Counter_Value.AutoSize = True
        Me.Label_Shutter_2_Counter_Value.Location = New System.Drawing.Point(62, 16)
        Me.Label_Shutter_2_Counter_Value.Name = "Label_Shutter_2_Counter_Value"
        Me.Label_Shutter_2_Counter_Value.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_Value.TabIndex = 1
        Me.Label_Shutter_2_Counter_Value.Text = "0000"
        '
        'Label_Shutter_2_Counter_Value_In_Degree
        '
        Me.Label_Shutter_2_Counter_Value_In_Degree.AutoSize = True
        Me.Label_Shutter_2_Counter_Value_In_Degree.Location = New System.Drawing.Point(62, 30)
        Me.Label_Shutter_2_Counter_Value_In_Degree.Name = "Label_Shutter_2_Counter_Value_In_Degree"
        Me.Label_Shutter_2_Counter_Value_In_Degree.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_2_Counter_Value_In_Degree.TabIndex = 1
        Me.Label_Shutter_2_Counter_Value_In_Degree.Text = "0000"
        '
        'TabPage_Sensors
        '
        Me.TabPage_Sensors.BackColor = System.Drawing.Color.White
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_IsSafe)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox4)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox6)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_Shutter_1_Sensors)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_Shutter_3_Sensors)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_Sensors_Dome_Analog)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_Shutter_2_Sensors)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox14)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox3)
        Me.TabPage_Sensors.Controls.Add(Me.Label28)
        Me.TabPage_Sensors.Controls.Add(Me.GroupBox_Sensors_Dome_Digital)
        Me.TabPage_Sensors.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Sensors.Name = "TabPage_Sensors"
        Me.TabPage_Sensors.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Sensors.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Sensors.TabIndex = 1
        Me.TabPage_Sensors.Text = "Sensors"
        '
        'GroupBox_IsSafe
        '
        Me.GroupBox_IsSafe.Controls.Add(Me.CheckBox_isSafe)
        Me.GroupBox_IsSafe.Location = New System.Drawing.Point(341, 146)
        Me.GroupBox_IsSafe.Name = "GroupBox_IsSafe"
        Me.GroupBox_IsSafe.Size = New System.Drawing.Size(145, 42)
        Me.GroupBox_IsSafe.TabIndex = 78
        Me.GroupBox_IsSafe.TabStop = False
        Me.GroupBox_IsSafe.Text = "Ascom SafetyMonitor"
        '
        'CheckBox_isSafe
        '
        Me.CheckBox_isSafe.AutoSize = True
        Me.CheckBox_isSafe.Location = New System.Drawing.Point(7, 17)
        Me.CheckBox_isSafe.Name = "CheckBox_isSafe"
        Me.CheckBox_isSafe.Size = New System.Drawing.Size(115, 17)
        Me.CheckBox_isSafe.TabIndex = 0
        Me.CheckBox_isSafe.Text = "Observatory isSafe"
        Me.CheckBox_isSafe.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Input_Sensor_Clamshell_Connected)
        Me.GroupBox4.Controls.Add(Me.Input_Sensor_Slave_Connected)
        Me.GroupBox4.Controls.Add(Me.Input_Sensor_Master_Connected)
        Me.GroupBox4.Location = New System.Drawing.Point(341, 386)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(145, 78)
        Me.GroupBox4.TabIndex = 77
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Cards Connect Status"
        '
        'Input_Sensor_Clamshell_Connected
        '
        Me.Input_Sensor_Clamshell_Connected.AutoSize = True
        Me.Input_Sensor_Clamshell_Connected.Location = New System.Drawing.Point(7, 55)
        Me.Input_Sensor_Clamshell_Connected.Name = "Input_Sensor_Clamshell_Connected"
        Me.Input_Sensor_Clamshell_Connected.Size = New System.Drawing.Size(70, 17)
        Me.Input_Sensor_Clamshell_Connected.TabIndex = 0
        Me.Input_Sensor_Clamshell_Connected.Text = "Clamshell"
        Me.Input_Sensor_Clamshell_Connected.UseVisualStyleBackColor = True
        '
        'Input_Sensor_Slave_Connected
        '
        Me.Input_Sensor_Slave_Connected.AutoSize = True
        Me.Input_Sensor_Slave_Connected.Location = New System.Drawing.Point(7, 38)
        Me.Input_Sensor_Slave_Connected.Name = "Input_Sensor_Slave_Connected"
        Me.Input_Sensor_Slave_Connected.Size = New System.Drawing.Size(129, 17)
        Me.Input_Sensor_Slave_Connected.TabIndex = 0
        Me.Input_Sensor_Slave_Connected.Text = "Slave/Shutter/RollOff"
        Me.Input_Sensor_Slave_Connected.UseVisualStyleBackColor = True
        '
        'Input_Sensor_Master_Connected
        '
        Me.Input_Sensor_Master_Connected.AutoSize = True
        Me.Input_Sensor_Master_Connected.Location = New System.Drawing.Point(7, 21)
        Me.Input_Sensor_Master_Connected.Name = "Input_Sensor_Master_Connected"
        Me.Input_Sensor_Master_Connected.Size = New System.Drawing.Size(91, 17)
        Me.Input_Sensor_Master_Connected.TabIndex = 0
        Me.Input_Sensor_Master_Connected.Text = "Master/Dome"
        Me.Input_Sensor_Master_Connected.UseVisualStyleBackColor = True
        '
        'GroupBox_Shutter_1_Sensors
        '
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.CheckBox_Shutter_1_Open_Sensors)
        Me.GroupBox_Shutter_1_Sensors.Controls.Add(Me.CheckBox_Shutter_1_Close_Sensors)
        Me.GroupBox_Shutter_1_Sensors.Location = New System.Drawing.Point(341, 189)
        Me.GroupBox_Shutter_1_Sensors.Name = "GroupBox_Shutter_1_Sensors"
        Me.GroupBox_Shutter_1_Sensors.Size = New System.Drawing.Size(145, 60)
        Me.GroupBox_Shutter_1_Sensors.TabIndex = 71
        Me.GroupBox_Shutter_1_Sensors.TabStop = False
        Me.GroupBox_Shutter_1_Sensors.Text = "Shutter 1 -  Sensors"
        '
        'CheckBox_Shutter_1_Open_Sensors
        '
        Me.CheckBox_Shutter_1_Open_Sensors.AutoSize = True
        Me.CheckBox_Shutter_1_Open_Sensors.Location = New System.Drawing.Point(7, 19)
        Me.CheckBox_Shutter_1_Open_Sensors.Name = "CheckBox_Shutter_1_Open_Sensors"
        Me.CheckBox_Shutter_1_Open_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_1_Open_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_1_Open_Sensors.Text = "Open 1"
        Me.CheckBox_Shutter_1_Open_Sensors.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_1_Close_Sensors
        '
        Me.CheckBox_Shutter_1_Close_Sensors.AutoSize = True
        Me.CheckBox_Shutter_1_Close_Sensors.Location = New System.Drawing.Point(7, 35)
        Me.CheckBox_Shutter_1_Close_Sensors.Name = "CheckBox_Shutter_1_Close_Sensors"
        Me.CheckBox_Shutter_1_Close_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_1_Close_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_1_Close_Sensors.Text = "Close 1"
        Me.CheckBox_Shutter_1_Close_Sensors.UseVisualStyleBackColor = True
        '
        'GroupBox_Shutter_3_Sensors
        '
        Me.GroupBox_Shutter_3_Sensors.Controls.Add(Me.CheckBox_Shutter_3_Open_Sensors)
        Me.GroupBox_Shutter_3_Sensors.Controls.Add(Me.CheckBox_Shutter_3_Close_Sensors)
        Me.GroupBox_Shutter_3_Sensors.Location = New System.Drawing.Point(341, 309)
        Me.GroupBox_Shutter_3_Sensors.Name = "GroupBox_Shutter_3_Sensors"
        Me.GroupBox_Shutter_3_Sensors.Size = New System.Drawing.Size(145, 60)
        Me.GroupBox_Shutter_3_Sensors.TabIndex = 71
        Me.GroupBox_Shutter_3_Sensors.TabStop = False
        Me.GroupBox_Shutter_3_Sensors.Text = "Shutter 3 - Sensors"
        '
        'CheckBox_Shutter_3_Open_Sensors
        '
        Me.CheckBox_Shutter_3_Open_Sensors.AutoSize = True
        Me.CheckBox_Shutter_3_Open_Sensors.Location = New System.Drawing.Point(7, 19)
        Me.CheckBox_Shutter_3_Open_Sensors.Name = "CheckBox_Shutter_3_Open_Sensors"
        Me.CheckBox_Shutter_3_Open_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_3_Open_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_3_Open_Sensors.Text = "Open 3"
        Me.CheckBox_Shutter_3_Open_Sensors.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_3_Close_Sensors
        '
        Me.CheckBox_Shutter_3_Close_Sensors.AutoSize = True
        Me.CheckBox_Shutter_3_Close_Sensors.Location = New System.Drawing.Point(7, 35)
        Me.CheckBox_Shutter_3_Close_Sensors.Name = "CheckBox_Shutter_3_Close_Sensors"
        Me.CheckBox_Shutter_3_Close_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_3_Close_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_3_Close_Sensors.Text = "Close 3"
        Me.CheckBox_Shutter_3_Close_Sensors.UseVisualStyleBackColor = True
        '
        'GroupBox_Shutter_2_Sensors
        '
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.CheckBox_Shutter_2_Open_Sensors)
        Me.GroupBox_Shutter_2_Sensors.Controls.Add(Me.CheckBox_Shutter_2_Close_Sensors)
        Me.GroupBox_Shutter_2_Sensors.Location = New System.Drawing.Point(341, 249)
        Me.GroupBox_Shutter_2_Sensors.Name = "GroupBox_Shutter_2_Sensors"
        Me.GroupBox_Shutter_2_Sensors.Size = New System.Drawing.Size(145, 60)
        Me.GroupBox_Shutter_2_Sensors.TabIndex = 71
        Me.GroupBox_Shutter_2_Sensors.TabStop = False
        Me.GroupBox_Shutter_2_Sensors.Text = "Shutter 2 - Sensors"
        '
        'CheckBox_Shutter_2_Open_Sensors
        '
        Me.CheckBox_Shutter_2_Open_Sensors.AutoSize = True
        Me.CheckBox_Shutter_2_Open_Sensors.Location = New System.Drawing.Point(7, 19)
        Me.CheckBox_Shutter_2_Open_Sensors.Name = "CheckBox_Shutter_2_Open_Sensors"
        Me.CheckBox_Shutter_2_Open_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_2_Open_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_2_Open_Sensors.Text = "Open 2"
        Me.CheckBox_Shutter_2_Open_Sensors.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_2_Close_Sensors
        '
        Me.CheckBox_Shutter_2_Close_Sensors.AutoSize = True
        Me.CheckBox_Shutter_2_Close_Sensors.Location = New System.Drawing.Point(7, 35)
        Me.CheckBox_Shutter_2_Close_Sensors.Name = "CheckBox_Shutter_2_Close_Sensors"
        Me.CheckBox_Shutter_2_Close_Sensors.Size = New System.Drawing.Size(61, 17)
        Me.CheckBox_Shutter_2_Close_Sensors.TabIndex = 37
        Me.CheckBox_Shutter_2_Close_Sensors.Text = "Close 2"
        Me.CheckBox_Shutter_2_Close_Sensors.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(299, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(0, 13)
        Me.Label28.TabIndex = 1
        '
        'TabPage_Relays
        '
        Me.TabPage_Relays.BackColor = System.Drawing.Color.White
        Me.TabPage_Relays.Controls.Add(Me.GroupBox_Shutter_1_Relays)
        Me.TabPage_Relays.Controls.Add(Me.GroupBox_Dome_Rotate_Relays)
        Me.TabPage_Relays.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Relays.Name = "TabPage_Relays"
        Me.TabPage_Relays.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Relays.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Relays.TabIndex = 5
        Me.TabPage_Relays.Text = "Relays"
        '
        'TabPage_Buttons
        '
        Me.TabPage_Buttons.Controls.Add(Me.GroupBox_Driver_Buttons)
        Me.TabPage_Buttons.Controls.Add(Me.GroupBoxShutter_Card_Buttons)
        Me.TabPage_Buttons.Controls.Add(Me.GroupBox_Dome_Card_Buttons)
        Me.TabPage_Buttons.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Buttons.Name = "TabPage_Buttons"
        Me.TabPage_Buttons.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Buttons.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Buttons.TabIndex = 7
        Me.TabPage_Buttons.Text = "Buttons"
        Me.TabPage_Buttons.UseVisualStyleBackColor = True
        '
        'TabPage_Script
        '
        Me.TabPage_Script.BackColor = System.Drawing.Color.White
        Me.TabPage_Script.Controls.Add(Me.ButtonScript_Load)
        Me.TabPage_Script.Controls.Add(Me.Label35)
        Me.TabPage_Script.Controls.Add(Me.Button_Add_Line)
        Me.TabPage_Script.Controls.Add(Me.ComboBoxScript_Parameter2)
        Me.TabPage_Script.Controls.Add(Me.ComboBoxScript_Parameter1)
        Me.TabPage_Script.Controls.Add(Me.ComboBox_Script_Command)
        Me.TabPage_Script.Controls.Add(Me.Label34)
        Me.TabPage_Script.Controls.Add(Me.Label33)
        Me.TabPage_Script.Controls.Add(Me.Label29)
        Me.TabPage_Script.Controls.Add(Me.ButtonScript_Save)
        Me.TabPage_Script.Controls.Add(Me.ScriptRichTextBox)
        Me.TabPage_Script.Controls.Add(Me.ScriptName)
        Me.TabPage_Script.Controls.Add(Me.Button_ScriptClear)
        Me.TabPage_Script.Controls.Add(Me.Button_Script_Run)
        Me.TabPage_Script.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Script.Name = "TabPage_Script"
        Me.TabPage_Script.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Script.TabIndex = 6
        Me.TabPage_Script.Text = "Scripts"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 13)
        Me.Label35.TabIndex = 79
        Me.Label35.Text = "Script Name"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(369, 413)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "Parameter2"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(269, 413)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(61, 13)
        Me.Label33.TabIndex = 9
        Me.Label33.Text = "Parameter1"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(85, 412)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(54, 13)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Command"
        '
        'TabPage_Weather
        '
        Me.TabPage_Weather.BackColor = System.Drawing.Color.White
        Me.TabPage_Weather.Controls.Add(Me.GroupBox2)
        Me.TabPage_Weather.Controls.Add(Me.Button_CloudSensor_Statistic)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox1)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox13)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox12)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox11)
        Me.TabPage_Weather.Controls.Add(Me.GroupBox10)
        Me.TabPage_Weather.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Weather.Name = "TabPage_Weather"
        Me.TabPage_Weather.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Weather.TabIndex = 2
        Me.TabPage_Weather.Text = "Weather"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label_Allow_Open_Shutter)
        Me.GroupBox1.Location = New System.Drawing.Point(252, 301)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(242, 75)
        Me.GroupBox1.TabIndex = 89
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Weather Condition Info"
        '
        'GroupBox11
        '
        Me.GroupBox11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox11.Controls.Add(Me.PictureBox_CurrentSkyImage)
        Me.GroupBox11.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(243, 175)
        Me.GroupBox11.TabIndex = 77
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "All Sky Cam View"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label_sqmVal)
        Me.GroupBox10.Controls.Add(Me.ProgressBar_GoToBadWeatherCounter)
        Me.GroupBox10.Controls.Add(Me.PictureBox_SkyCondition)
        Me.GroupBox10.Location = New System.Drawing.Point(252, 3)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(242, 175)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Cloud Sensor"
        '
        'Label_sqmVal
        '
        Me.Label_sqmVal.AutoSize = True
        Me.Label_sqmVal.Location = New System.Drawing.Point(6, 136)
        Me.Label_sqmVal.Name = "Label_sqmVal"
        Me.Label_sqmVal.Size = New System.Drawing.Size(31, 13)
        Me.Label_sqmVal.TabIndex = 81
        Me.Label_sqmVal.Text = "SQM"
        '
        'TabPage_Internal_Sensors
        '
        Me.TabPage_Internal_Sensors.Controls.Add(Me.DataGridView_Sensors)
        Me.TabPage_Internal_Sensors.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Internal_Sensors.Name = "TabPage_Internal_Sensors"
        Me.TabPage_Internal_Sensors.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Internal_Sensors.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Internal_Sensors.TabIndex = 8
        Me.TabPage_Internal_Sensors.Text = "Internal Sensors"
        Me.TabPage_Internal_Sensors.UseVisualStyleBackColor = True
        '
        'TabPage_Graph
        '
        Me.TabPage_Graph.BackColor = System.Drawing.Color.White
        Me.TabPage_Graph.Controls.Add(Me.Button_Clear_Graph)
        Me.TabPage_Graph.Controls.Add(Me.Zgc)
        Me.TabPage_Graph.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Graph.Name = "TabPage_Graph"
        Me.TabPage_Graph.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Graph.Size = New System.Drawing.Size(501, 470)
        Me.TabPage_Graph.TabIndex = 3
        Me.TabPage_Graph.Text = "Graph"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(669, 24)
        Me.MenuStrip1.TabIndex = 77
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DomeToolStripMenuItem, Me.ShutterToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuOnOffAll, Me.ToolStripSeparator6, Me.ConfigToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.FileToolStripMenuItem.Text = "Action"
        '
        'DomeToolStripMenuItem
        '
        Me.DomeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SyncWithScopeToolStripMenuItem, Me.ToolStripSeparator7, Me.CCWToolStripMenuItem, Me.CWToolStripMenuItem, Me.GoToToolStripMenuItem, Me.HomeToolStripMenuItem, Me.ParkToolStripMenuItem, Me.ToolStripSeparator4, Me.DomeStopToolStripMenuItem})
        Me.DomeToolStripMenuItem.Name = "DomeToolStripMenuItem"
        Me.DomeToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.DomeToolStripMenuItem.Text = "Dome"
        '
        'SyncWithScopeToolStripMenuItem
        '
        Me.SyncWithScopeToolStripMenuItem.Name = "SyncWithScopeToolStripMenuItem"
        Me.SyncWithScopeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.SyncWithScopeToolStripMenuItem.Text = "Sync with Scope"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(166, 6)
        '
        'CCWToolStripMenuItem
        '
        Me.CCWToolStripMenuItem.Name = "CCWToolStripMenuItem"
        Me.CCWToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
    End Sub
End Class
