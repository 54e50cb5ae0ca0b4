Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        Me.ToolTip1.SetToolTip(Me.ico_Main_Pwm2, "PWM2 heater (mirror 2)")
        Me.Ico_Main_CCD.BackgroundImage = My.Resources.Resources.ico_CCD_Off
        Me.Ico_Main_CCD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Ico_Main_CCD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Ico_Main_CCD.Location = New System.Drawing.Point(70, 14)
        Me.Ico_Main_CCD.Name = "Ico_Main_CCD"
        Me.Ico_Main_CCD.Size = New System.Drawing.Size(30, 30)
        Me.Ico_Main_CCD.TabIndex = 68
        Me.Ico_Main_CCD.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Ico_Main_CCD, "CCD power On/Off")
        Me.PictureBox_Radar.BackColor = System.Drawing.Color.White
        Me.PictureBox_Radar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox_Radar.Location = New System.Drawing.Point(166, 20)
        Me.PictureBox_Radar.Name = "PictureBox_Radar"
        Me.PictureBox_Radar.Size = New System.Drawing.Size(71, 71)
        Me.PictureBox_Radar.TabIndex = 70
        Me.PictureBox_Radar.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_Radar, "Dome Shutter azimuth and Rotate Counter value." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Also display telescope and wind direct" &
        "ion azimuth.")
        Me.PictureBox_DomeImage.BackColor = System.Drawing.Color.White
        Me.PictureBox_DomeImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_DomeImage.Image = My.Resources.Resources.c_Close_m
        Me.PictureBox_DomeImage.Location = New System.Drawing.Point(26, 13)
        Me.PictureBox_DomeImage.Name = "PictureBox_DomeImage"
        Me.PictureBox_DomeImage.Size = New System.Drawing.Size(80, 80)
        Me.PictureBox_DomeImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_DomeImage.TabIndex = 57
        Me.PictureBox_DomeImage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_DomeImage, "Dome state graphics")
        Me.GroupBox_Driver_Buttons.Controls.Add(Me.Input_Program_Button_Track_Sky)
        Me.GroupBox_Driver_Buttons.Controls.Add(Me.Input_Program_Button_Weather_Protect)
        Me.GroupBox_Driver_Buttons.Controls.Add(Me.Input_Program_Button_Wind_Sync)
        Me.GroupBox_Driver_Buttons.Controls.Add(Me.Input_Program_Button_Telescope_Sync)
        Me.GroupBox_Driver_Buttons.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox_Driver_Buttons.Name = "GroupBox_Driver_Buttons"
        Me.GroupBox_Driver_Buttons.Size = New System.Drawing.Size(130, 138)
        Me.GroupBox_Driver_Buttons.TabIndex = 81
        Me.GroupBox_Driver_Buttons.TabStop = False
        Me.GroupBox_Driver_Buttons.Text = "Driver Buttons"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Driver_Buttons, "Driwer buttons state")
        Me.Input_Program_Button_Track_Sky.AutoSize = True
        Me.Input_Program_Button_Track_Sky.Enabled = False
        Me.Input_Program_Button_Track_Sky.Location = New System.Drawing.Point(6, 37)
        Me.Input_Program_Button_Track_Sky.Name = "Input_Program_Button_Track_Sky"
        Me.Input_Program_Button_Track_Sky.Size = New System.Drawing.Size(75, 17)
        Me.Input_Program_Button_Track_Sky.TabIndex = 51
        Me.Input_Program_Button_Track_Sky.Text = "Track Sky"
        Me.Input_Program_Button_Track_Sky.UseVisualStyleBackColor = True
        Me.Input_Program_Button_Weather_Protect.AutoSize = True
        Me.Input_Program_Button_Weather_Protect.Enabled = False
        Me.Input_Program_Button_Weather_Protect.Location = New System.Drawing.Point(6, 83)
        Me.Input_Program_Button_Weather_Protect.Name = "Input_Program_Button_Weather_Protect"
        Me.Input_Program_Button_Weather_Protect.Size = New System.Drawing.Size(104, 17)
        Me.Input_Program_Button_Weather_Protect.TabIndex = 50
        Me.Input_Program_Button_Weather_Protect.Text = "Weather Protect"
        Me.Input_Program_Button_Weather_Protect.UseVisualStyleBackColor = True
        Me.Input_Program_Button_Wind_Sync.AutoSize = True
        Me.Input_Program_Button_Wind_Sync.Enabled = False
        Me.Input_Program_Button_Wind_Sync.Location = New System.Drawing.Point(6, 65)
        Me.Input_Program_Button_Wind_Sync.Name = "Input_Program_Button_Wind_Sync"
        Me.Input_Program_Button_Wind_Sync.Size = New System.Drawing.Size(78, 17)
        Me.Input_Program_Button_Wind_Sync.TabIndex = 51
        Me.Input_Program_Button_Wind_Sync.Text = "Wind Sync"
        Me.Input_Program_Button_Wind_Sync.UseVisualStyleBackColor = True
        Me.Input_Program_Button_Telescope_Sync.AutoSize = True
        Me.Input_Program_Button_Telescope_Sync.Enabled = False
        Me.Input_Program_Button_Telescope_Sync.Location = New System.Drawing.Point(6, 19)
        Me.Input_Program_Button_Telescope_Sync.Name = "Input_Program_Button_Telescope_Sync"
        Me.Input_Program_Button_Telescope_Sync.Size = New System.Drawing.Size(103, 17)
        Me.Input_Program_Button_Telescope_Sync.TabIndex = 51
        Me.Input_Program_Button_Telescope_Sync.Text = "Telescope Sync"
        Me.Input_Program_Button_Telescope_Sync.UseVisualStyleBackColor = True
        Me.GroupBoxShutter_Card_Buttons.Controls.Add(Me.Input_Slave_Button_Power_Reset)
        Me.GroupBoxShutter_Card_Buttons.Controls.Add(Me.Input_Slave_Button_Light)
        Me.GroupBoxShutter_Card_Buttons.Controls.Add(Me.Input_Slave_Button_Shutter_Close)
        Me.GroupBoxShutter_Card_Buttons.Controls.Add(Me.Input_Slave_Button_Shutter_Open)
        Me.GroupBoxShutter_Card_Buttons.Controls.Add(Me.Input_Slave_Button_Fan)
        Me.GroupBoxShutter_Card_Buttons.Location = New System.Drawing.Point(147, 6)
        Me.GroupBoxShutter_Card_Buttons.Name = "GroupBoxShutter_Card_Buttons"
        Me.GroupBoxShutter_Card_Buttons.Size = New System.Drawing.Size(132, 139)
        Me.GroupBoxShutter_Card_Buttons.TabIndex = 80
        Me.GroupBoxShutter_Card_Buttons.TabStop = False
        Me.GroupBoxShutter_Card_Buttons.Text = "Shutter Card Buttons"
        Me.ToolTip1.SetToolTip(Me.GroupBoxShutter_Card_Buttons, "Shutter card buttons state")
        Me.Input_Slave_Button_Power_Reset.AutoSize = True
        Me.Input_Slave_Button_Power_Reset.Enabled = False
        Me.Input_Slave_Button_Power_Reset.Location = New System.Drawing.Point(8, 65)
        Me.Input_Slave_Button_Power_Reset.Name = "Input_Slave_Button_Power_Reset"
        Me.Input_Slave_Button_Power_Reset.Size = New System.Drawing.Size(124, 17)
        Me.Input_Slave_Button_Power_Reset.TabIndex = 47
        Me.Input_Slave_Button_Power_Reset.Text = "Power Reset Shutter"
        Me.Input_Slave_Button_Power_Reset.UseVisualStyleBackColor = True
        Me.Input_Slave_Button_Light.AutoSize = True
        Me.Input_Slave_Button_Light.Enabled = False
        Me.Input_Slave_Button_Light.Location = New System.Drawing.Point(8, 84)
        Me.Input_Slave_Button_Light.Name = "Input_Slave_Button_Light"
        Me.Input_Slave_Button_Light.Size = New System.Drawing.Size(85, 17)
        Me.Input_Slave_Button_Light.TabIndex = 48
        Me.Input_Slave_Button_Light.Text = "Light On/Off"
        Me.Input_Slave_Button_Light.UseVisualStyleBackColor = True
        Me.Input_Slave_Button_Fan.AutoSize = True
        Me.Input_Slave_Button_Fan.Enabled = False
        Me.Input_Slave_Button_Fan.Location = New System.Drawing.Point(8, 104)
        Me.Input_Slave_Button_Fan.Name = "Input_Slave_Button_Fan"
        Me.Input_Slave_Button_Fan.Size = New System.Drawing.Size(80, 17)
        Me.Input_Slave_Button_Fan.TabIndex = 46
        Me.Input_Slave_Button_Fan.Text = "Fan On/Off"
        Me.Input_Slave_Button_Fan.UseVisualStyleBackColor = True
        Me.GroupBox_Dome_Card_Buttons.Controls.Add(Me.Input_Main_Button_CCD)
        Me.GroupBox_Dome_Card_Buttons.Controls.Add(Me.Input_Main_Button_Telescope)
        Me.GroupBox_Dome_Card_Buttons.Controls.Add(Me.Input_Main_Button_Power_Reset)
        Me.GroupBox_Dome_Card_Buttons.Controls.Add(Me.Input_Main_Button_Dome_CW)
        Me.GroupBox_Dome_Card_Buttons.Controls.Add(Me.Input_Main_Button_Dome_CCW)
        Me.GroupBox_Dome_Card_Buttons.Location = New System.Drawing.Point(285, 6)
        Me.GroupBox_Dome_Card_Buttons.Name = "GroupBox_Dome_Card_Buttons"
        Me.GroupBox_Dome_Card_Buttons.Size = New System.Drawing.Size(133, 139)
        Me.GroupBox_Dome_Card_Buttons.TabIndex = 79
        Me.GroupBox_Dome_Card_Buttons.TabStop = False
        Me.GroupBox_Dome_Card_Buttons.Text = "Dome Card Buttons"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Dome_Card_Buttons, "Dome card buttons state")
        Me.Input_Main_Button_CCD.AutoSize = True
        Me.Input_Main_Button_CCD.Enabled = False
        Me.Input_Main_Button_CCD.Location = New System.Drawing.Point(6, 104)
        Me.Input_Main_Button_CCD.Name = "Input_Main_Button_CCD"
        Me.Input_Main_Button_CCD.Size = New System.Drawing.Size(84, 17)
        Me.Input_Main_Button_CCD.TabIndex = 46
        Me.Input_Main_Button_CCD.Text = "CCD On/Off"
        Me.Input_Main_Button_CCD.UseVisualStyleBackColor = True
        Me.Input_Main_Button_Telescope.AutoSize = True
        Me.Input_Main_Button_Telescope.Enabled = False
        Me.Input_Main_Button_Telescope.Location = New System.Drawing.Point(6, 84)
        Me.Input_Main_Button_Telescope.Name = "Input_Main_Button_Telescope"
        Me.Input_Main_Button_Telescope.Size = New System.Drawing.Size(112, 17)
        Me.Input_Main_Button_Telescope.TabIndex = 46
        Me.Input_Main_Button_Telescope.Text = "Telescope On/Off"
        Me.Input_Main_Button_Telescope.UseVisualStyleBackColor = True
        Me.Input_Main_Button_Power_Reset.AutoSize = True
        Me.Input_Main_Button_Power_Reset.Enabled = False
        Me.Input_Main_Button_Power_Reset.Location = New System.Drawing.Point(6, 65)
        Me.Input_Main_Button_Power_Reset.Name = "Input_Main_Button_Power_Reset"
        Me.Input_Main_Button_Power_Reset.Size = New System.Drawing.Size(118, 17)
        Me.Input_Main_Button_Power_Reset.TabIndex = 45
        Me.Input_Main_Button_Power_Reset.Text = "Power Reset Dome"
        Me.Input_Main_Button_Power_Reset.UseVisualStyleBackColor = True
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Button_PWM_Shutter_2_Set)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Heating_Shutter_PWM2)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Button_PWM_Shutter_1_Set)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Heating_Shutter_PWM1)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Pwm_Shutter_2)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Heating_Shutter_Box)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Pwm_Shutter_1)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Heating_Shutter_Motor)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Light)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Fan)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Power_Reset_Shutter)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Shutter_1_Close)
        Me.GroupBox_Shutter_1_Relays.Controls.Add(Me.Relay_Shutter_1_Open)
        Me.GroupBox_Shutter_1_Relays.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox_Shutter_1_Relays.Name = "GroupBox_Shutter_1_Relays"
        Me.GroupBox_Shutter_1_Relays.Size = New System.Drawing.Size(172, 277)
        Me.GroupBox_Shutter_1_Relays.TabIndex = 74
        Me.GroupBox_Shutter_1_Relays.TabStop = False
        Me.GroupBox_Shutter_1_Relays.Text = "Shutter Relays"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Shutter_1_Relays, "Shutter card relays state")
        Me.Button_PWM_Shutter_2_Set.Location = New System.Drawing.Point(118, 230)
        Me.Button_PWM_Shutter_2_Set.Name = "Button_PWM_Shutter_2_Set"
        Me.Button_PWM_Shutter_2_Set.Size = New System.Drawing.Size(35, 30)
        Me.Button_PWM_Shutter_2_Set.TabIndex = 79
        Me.Button_PWM_Shutter_2_Set.Text = "Set"
        Me.Button_PWM_Shutter_2_Set.UseVisualStyleBackColor = True
        Me.Relay_Heating_Shutter_PWM2.AutoSize = True
        Me.Relay_Heating_Shutter_PWM2.Location = New System.Drawing.Point(9, 160)
        Me.Relay_Heating_Shutter_PWM2.Name = "Relay_Heating_Shutter_PWM2"
        Me.Relay_Heating_Shutter_PWM2.Size = New System.Drawing.Size(94, 17)
        Me.Relay_Heating_Shutter_PWM2.TabIndex = 20
        Me.Relay_Heating_Shutter_PWM2.Text = "Heater PWM2"
        Me.Relay_Heating_Shutter_PWM2.UseVisualStyleBackColor = True
        Me.Button_PWM_Shutter_1_Set.Location = New System.Drawing.Point(118, 183)
        Me.Button_PWM_Shutter_1_Set.Name = "Button_PWM_Shutter_1_Set"
        Me.Button_PWM_Shutter_1_Set.Size = New System.Drawing.Size(35, 30)
        Me.Button_PWM_Shutter_1_Set.TabIndex = 79
        Me.Button_PWM_Shutter_1_Set.Text = "Set"
        Me.Button_PWM_Shutter_1_Set.UseVisualStyleBackColor = True
        Me.Relay_Heating_Shutter_PWM1.AutoSize = True
        Me.Relay_Heating_Shutter_PWM1.Location = New System.Drawing.Point(9, 141)
        Me.Relay_Heating_Shutter_PWM1.Name = "Relay_Heating_Shutter_PWM1"
        Me.Relay_Heating_Shutter_PWM1.Size = New System.Drawing.Size(161, 17)
        Me.Relay_Heating_Shutter_PWM1.TabIndex = 20
        Me.Relay_Heating_Shutter_PWM1.Text = "Heater pirometer clud sensor"
        Me.Relay_Heating_Shutter_PWM1.UseVisualStyleBackColor = True
        Me.Pwm_Shutter_2.BackColor = System.Drawing.Color.Transparent
        Me.Pwm_Shutter_2.Location = New System.Drawing.Point(6, 230)
        Me.Pwm_Shutter_2.Name = "Pwm_Shutter_2"
        Me.Pwm_Shutter_2.PWM_Name = "PWM 2"
        Me.Pwm_Shutter_2.PWM_Value = 100
        Me.Pwm_Shutter_2.Range_Max = 100
        Me.Pwm_Shutter_2.Range_Min = 0
        Me.Pwm_Shutter_2.Size = New System.Drawing.Size(112, 41)
        Me.Pwm_Shutter_2.TabIndex = 78
        Me.Relay_Heating_Shutter_Box.AutoSize = True
        Me.Relay_Heating_Shutter_Box.Location = New System.Drawing.Point(9, 105)
        Me.Relay_Heating_Shutter_Box.Name = "Relay_Heating_Shutter_Box"
        Me.Relay_Heating_Shutter_Box.Size = New System.Drawing.Size(113, 17)
        Me.Relay_Heating_Shutter_Box.TabIndex = 20
        Me.Relay_Heating_Shutter_Box.Text = "Heater shutter box"
        Me.Relay_Heating_Shutter_Box.UseVisualStyleBackColor = True
        Me.Pwm_Shutter_1.BackColor = System.Drawing.Color.Transparent
        Me.Pwm_Shutter_1.Location = New System.Drawing.Point(6, 183)
        Me.Pwm_Shutter_1.Name = "Pwm_Shutter_1"
        Me.Pwm_Shutter_1.PWM_Name = "PWM 1"
        Me.Pwm_Shutter_1.PWM_Value = 100
        Me.Pwm_Shutter_1.Range_Max = 100
        Me.Pwm_Shutter_1.Range_Min = 0
        Me.Pwm_Shutter_1.Size = New System.Drawing.Size(112, 41)
        Me.Pwm_Shutter_1.TabIndex = 78
        Me.Relay_Heating_Shutter_Motor.AutoSize = True
        Me.Relay_Heating_Shutter_Motor.Location = New System.Drawing.Point(9, 123)
        Me.Relay_Heating_Shutter_Motor.Name = "Relay_Heating_Shutter_Motor"
        Me.Relay_Heating_Shutter_Motor.Size = New System.Drawing.Size(122, 17)
        Me.Relay_Heating_Shutter_Motor.TabIndex = 20
        Me.Relay_Heating_Shutter_Motor.Text = "Heater shutter motor"
        Me.Relay_Heating_Shutter_Motor.UseVisualStyleBackColor = True
        Me.Relay_Light.AutoSize = True
        Me.Relay_Light.Location = New System.Drawing.Point(9, 69)
        Me.Relay_Light.Name = "Relay_Light"
        Me.Relay_Light.Size = New System.Drawing.Size(49, 17)
        Me.Relay_Light.TabIndex = 19
        Me.Relay_Light.Text = "Light"
        Me.Relay_Light.UseVisualStyleBackColor = True
        Me.Relay_Fan.AutoSize = True
        Me.Relay_Fan.Location = New System.Drawing.Point(9, 87)
        Me.Relay_Fan.Name = "Relay_Fan"
        Me.Relay_Fan.Size = New System.Drawing.Size(44, 17)
        Me.Relay_Fan.TabIndex = 20
        Me.Relay_Fan.Text = "Fan"
        Me.Relay_Fan.UseVisualStyleBackColor = True
        Me.Relay_Power_Reset_Shutter.AutoSize = True
        Me.Relay_Power_Reset_Shutter.Location = New System.Drawing.Point(9, 51)
        Me.Relay_Power_Reset_Shutter.Name = "Relay_Power_Reset_Shutter"
        Me.Relay_Power_Reset_Shutter.Size = New System.Drawing.Size(82, 17)
        Me.Relay_Power_Reset_Shutter.TabIndex = 17
        Me.Relay_Power_Reset_Shutter.Text = "Power reset"
        Me.Relay_Power_Reset_Shutter.UseVisualStyleBackColor = True
        Me.Relay_Shutter_1_Close.AutoSize = True
        Me.Relay_Shutter_1_Close.Location = New System.Drawing.Point(9, 33)
        Me.Relay_Shutter_1_Close.Name = "Relay_Shutter_1_Close"
        Me.Relay_Shutter_1_Close.Size = New System.Drawing.Size(89, 17)
        Me.Relay_Shutter_1_Close.TabIndex = 16
        Me.Relay_Shutter_1_Close.Text = "Shutter Close"
        Me.Relay_Shutter_1_Close.UseVisualStyleBackColor = True
        Me.Relay_Shutter_1_Open.AutoSize = True
        Me.Relay_Shutter_1_Open.Location = New System.Drawing.Point(9, 16)
        Me.Relay_Shutter_1_Open.Name = "Relay_Shutter_1_Open"
        Me.Relay_Shutter_1_Open.Size = New System.Drawing.Size(89, 17)
        Me.Relay_Shutter_1_Open.TabIndex = 15
        Me.Relay_Shutter_1_Open.Text = "Shutter Open"
        Me.Relay_Shutter_1_Open.UseVisualStyleBackColor = True
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Button_PWM_Dome_2_Set)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Heating_Main_Motor)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Button_PWM_Dome_1_Set)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Heating_Main_PWM2)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Pwm_Dome_2)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Heating_Main_PWM1)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Pwm_Dome_1)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Heating_Main_Box)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_CCD)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Scope)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Power_Reset_Dome)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Dome_CCW)
        Me.GroupBox_Dome_Rotate_Relays.Controls.Add(Me.Relay_Dome_CW)
        Me.GroupBox_Dome_Rotate_Relays.Location = New System.Drawing.Point(196, 6)
        Me.GroupBox_Dome_Rotate_Relays.Name = "GroupBox_Dome_Rotate_Relays"
        Me.GroupBox_Dome_Rotate_Relays.Size = New System.Drawing.Size(168, 277)
        Me.GroupBox_Dome_Rotate_Relays.TabIndex = 71
        Me.GroupBox_Dome_Rotate_Relays.TabStop = False
        Me.GroupBox_Dome_Rotate_Relays.Text = "Dome  Relays"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Dome_Rotate_Relays, "Dome card relays state")
        Me.Button_PWM_Dome_2_Set.Location = New System.Drawing.Point(118, 230)
        Me.Button_PWM_Dome_2_Set.Name = "Button_PWM_Dome_2_Set"
        Me.Button_PWM_Dome_2_Set.Size = New System.Drawing.Size(35, 30)
        Me.Button_PWM_Dome_2_Set.TabIndex = 79
        Me.Button_PWM_Dome_2_Set.Text = "Set"
        Me.Button_PWM_Dome_2_Set.UseVisualStyleBackColor = True
        Me.Relay_Heating_Main_Motor.AutoSize = True
        Me.Relay_Heating_Main_Motor.Location = New System.Drawing.Point(10, 123)
        Me.Relay_Heating_Main_Motor.Name = "Relay_Heating_Main_Motor"
        Me.Relay_Heating_Main_Motor.Size = New System.Drawing.Size(116, 17)
        Me.Relay_Heating_Main_Motor.TabIndex = 20
        Me.Relay_Heating_Main_Motor.Text = "Heater dome motor"
        Me.Relay_Heating_Main_Motor.UseVisualStyleBackColor = True
        Me.Button_PWM_Dome_1_Set.Location = New System.Drawing.Point(118, 183)
        Me.Button_PWM_Dome_1_Set.Name = "Button_PWM_Dome_1_Set"
        Me.Button_PWM_Dome_1_Set.Size = New System.Drawing.Size(35, 30)
        Me.Button_PWM_Dome_1_Set.TabIndex = 79
        Me.Button_PWM_Dome_1_Set.Text = "Set"
        Me.Button_PWM_Dome_1_Set.UseVisualStyleBackColor = True
        Me.Relay_Heating_Main_PWM2.AutoSize = True
        Me.Relay_Heating_Main_PWM2.Location = New System.Drawing.Point(10, 160)
        Me.Relay_Heating_Main_PWM2.Name = "Relay_Heating_Main_PWM2"
        Me.Relay_Heating_Main_PWM2.Size = New System.Drawing.Size(95, 17)
        Me.Relay_Heating_Main_PWM2.TabIndex = 20
        Me.Relay_Heating_Main_PWM2.Text = "Heater mirror 2"
        Me.Relay_Heating_Main_PWM2.UseVisualStyleBackColor = True
        Me.Pwm_Dome_2.BackColor = System.Drawing.Color.Transparent
        Me.Pwm_Dome_2.Location = New System.Drawing.Point(6, 230)
        Me.Pwm_Dome_2.Name = "Pwm_Dome_2"
        Me.Pwm_Dome_2.PWM_Name = "PWM 2"
        Me.Pwm_Dome_2.PWM_Value = 100
        Me.Pwm_Dome_2.Range_Max = 100
        Me.Pwm_Dome_2.Range_Min = 0
        Me.Pwm_Dome_2.Size = New System.Drawing.Size(112, 41)
        Me.Pwm_Dome_2.TabIndex = 78
        Me.Relay_Heating_Main_PWM1.AutoSize = True
        Me.Relay_Heating_Main_PWM1.Location = New System.Drawing.Point(10, 141)
        Me.Relay_Heating_Main_PWM1.Name = "Relay_Heating_Main_PWM1"
        Me.Relay_Heating_Main_PWM1.Size = New System.Drawing.Size(95, 17)
        Me.Relay_Heating_Main_PWM1.TabIndex = 20
        Me.Relay_Heating_Main_PWM1.Text = "Heater mirror 1"
        Me.Relay_Heating_Main_PWM1.UseVisualStyleBackColor = True
        Me.Pwm_Dome_1.BackColor = System.Drawing.Color.Transparent
        Me.Pwm_Dome_1.Location = New System.Drawing.Point(6, 183)
        Me.Pwm_Dome_1.Name = "Pwm_Dome_1"
        Me.Pwm_Dome_1.PWM_Name = "PWM 1"
        Me.Pwm_Dome_1.PWM_Value = 100
        Me.Pwm_Dome_1.Range_Max = 100
        Me.Pwm_Dome_1.Range_Min = 0
        Me.Pwm_Dome_1.Size = New System.Drawing.Size(112, 41)
        Me.Pwm_Dome_1.TabIndex = 78
        Me.Relay_Heating_Main_Box.AutoSize = True
        Me.Relay_Heating_Main_Box.Location = New System.Drawing.Point(10, 105)
        Me.Relay_Heating_Main_Box.Name = "Relay_Heating_Main_Box"
        Me.Relay_Heating_Main_Box.Size = New System.Drawing.Size(131, 17)
        Me.Relay_Heating_Main_Box.TabIndex = 20
        Me.Relay_Heating_Main_Box.Text = "Heater dome card box"
        Me.Relay_Heating_Main_Box.UseVisualStyleBackColor = True
        Me.Relay_CCD.AutoSize = True
        Me.Relay_CCD.Location = New System.Drawing.Point(10, 87)
        Me.Relay_CCD.Name = "Relay_CCD"
        Me.Relay_CCD.Size = New System.Drawing.Size(48, 17)
        Me.Relay_CCD.TabIndex = 18
        Me.Relay_CCD.Text = "CCD"
        Me.Relay_CCD.UseVisualStyleBackColor = True
        Me.Relay_Scope.AutoSize = True
        Me.Relay_Scope.Location = New System.Drawing.Point(10, 69)
        Me.Relay_Scope.Name = "Relay_Scope"
        Me.Relay_Scope.Size = New System.Drawing.Size(76, 17)
        Me.Relay_Scope.TabIndex = 17
        Me.Relay_Scope.Text = "Telescope"
        Me.Relay_Scope.UseVisualStyleBackColor = True
        Me.Relay_Power_Reset_Dome.AutoSize = True
        Me.Relay_Power_Reset_Dome.Location = New System.Drawing.Point(10, 51)
        Me.Relay_Power_Reset_Dome.Name = "Relay_Power_Reset_Dome"
        Me.Relay_Power_Reset_Dome.Size = New System.Drawing.Size(82, 17)
        Me.Relay_Power_Reset_Dome.TabIndex = 17
        Me.Relay_Power_Reset_Dome.Text = "Power reset"
        Me.Relay_Power_Reset_Dome.UseVisualStyleBackColor = True
        Me.Relay_Dome_CCW.AutoSize = True
        Me.Relay_Dome_CCW.Location = New System.Drawing.Point(10, 16)
        Me.Relay_Dome_CCW.Name = "Relay_Dome_CCW"
        Me.Relay_Dome_CCW.Size = New System.Drawing.Size(51, 17)
        Me.Relay_Dome_CCW.TabIndex = 13
        Me.Relay_Dome_CCW.Text = "CCW"
        Me.Relay_Dome_CCW.UseVisualStyleBackColor = True
        Me.Relay_Dome_CW.AutoSize = True
        Me.Relay_Dome_CW.Location = New System.Drawing.Point(10, 33)
        Me.Relay_Dome_CW.Name = "Relay_Dome_CW"
        Me.Relay_Dome_CW.Size = New System.Drawing.Size(44, 17)
        Me.Relay_Dome_CW.TabIndex = 14
        Me.Relay_Dome_CW.Text = "CW"
        Me.Relay_Dome_CW.UseVisualStyleBackColor = True
        Me.Button_Add_Line.Location = New System.Drawing.Point(3, 428)
        Me.Button_Add_Line.Name = "Button_Add_Line"
        Me.Button_Add_Line.Size = New System.Drawing.Size(76, 28)
        Me.Button_Add_Line.TabIndex = 14
        Me.Button_Add_Line.Text = "Add Line"
        Me.ToolTip1.SetToolTip(Me.Button_Add_Line, "Add line with command to  script text")
        Me.Button_Add_Line.UseVisualStyleBackColor = True
        Me.GroupBox13.Controls.Add(Me.Label_DayNightSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_CloudSensorData)
        Me.GroupBox13.Controls.Add(Me.Label24)
        Me.GroupBox13.Controls.Add(Me.Label_SwitchStatus)
        Me.GroupBox13.Controls.Add(Me.Label_WindSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_RainSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label_CloudSensorStatus)
        Me.GroupBox13.Controls.Add(Me.Label39)
        Me.GroupBox13.Controls.Add(Me.Label21)
        Me.GroupBox13.Controls.Add(Me.Label20)
        Me.GroupBox13.Controls.Add(Me.Label18)
        Me.GroupBox13.Location = New System.Drawing.Point(252, 178)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(242, 117)
        Me.GroupBox13.TabIndex = 89
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Cloud Sensor Status"
        Me.ToolTip1.SetToolTip(Me.GroupBox13, "Cloud Sensor station data")
        Me.Label_DayNightSensorStatus.AutoSize = True
        Me.Label_DayNightSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_DayNightSensorStatus.Location = New System.Drawing.Point(64, 29)
        Me.Label_DayNightSensorStatus.Name = "Label_DayNightSensorStatus"
        Me.Label_DayNightSensorStatus.Size = New System.Drawing.Size(65, 13)
        Me.Label_DayNightSensorStatus.TabIndex = 88
        Me.Label_DayNightSensorStatus.Text = "Day/Night"
        Me.Label_CloudSensorData.AutoSize = True
        Me.Label_CloudSensorData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_CloudSensorData.Location = New System.Drawing.Point(6, 14)
        Me.Label_CloudSensorData.Name = "Label_CloudSensorData"
        Me.Label_CloudSensorData.Size = New System.Drawing.Size(34, 13)
        Me.Label_CloudSensorData.TabIndex = 2
        Me.Label_CloudSensorData.Text = "Data"
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 29)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 13)
        Me.Label24.TabIndex = 87
        Me.Label24.Text = "Day/Night"
        Me.Label_SwitchStatus.AutoSize = True
        Me.Label_SwitchStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_SwitchStatus.Location = New System.Drawing.Point(64, 96)
        Me.Label_SwitchStatus.Name = "Label_SwitchStatus"
        Me.Label_SwitchStatus.Size = New System.Drawing.Size(81, 13)
        Me.Label_SwitchStatus.TabIndex = 86
        Me.Label_SwitchStatus.Text = "SwitchStatus"
        Me.Label_WindSensorStatus.AutoSize = True
        Me.Label_WindSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_WindSensorStatus.Location = New System.Drawing.Point(64, 74)
        Me.Label_WindSensorStatus.Name = "Label_WindSensorStatus"
        Me.Label_WindSensorStatus.Size = New System.Drawing.Size(36, 13)
        Me.Label_WindSensorStatus.TabIndex = 86
        Me.Label_WindSensorStatus.Text = "Wind"
        Me.Label_RainSensorStatus.AutoSize = True
        Me.Label_RainSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_RainSensorStatus.Location = New System.Drawing.Point(64, 59)
        Me.Label_RainSensorStatus.Name = "Label_RainSensorStatus"
        Me.Label_RainSensorStatus.Size = New System.Drawing.Size(33, 13)
        Me.Label_RainSensorStatus.TabIndex = 85
        Me.Label_RainSensorStatus.Text = "Rain"
        Me.Label_CloudSensorStatus.AutoSize = True
        Me.Label_CloudSensorStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_CloudSensorStatus.Location = New System.Drawing.Point(64, 44)
        Me.Label_CloudSensorStatus.Name = "Label_CloudSensorStatus"
        Me.Label_CloudSensorStatus.Size = New System.Drawing.Size(45, 13)
        Me.Label_CloudSensorStatus.TabIndex = 84
        Me.Label_CloudSensorStatus.Text = "Clouds"
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 89)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(39, 26)
        Me.Label39.TabIndex = 82
        Me.Label39.Text = "Safe " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Switch"
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 74)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 13)
        Me.Label21.TabIndex = 82
        Me.Label21.Text = "Wind"
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 13)
        Me.Label20.TabIndex = 81
        Me.Label20.Text = "Rain"
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 44)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 80
        Me.Label18.Text = "Clouds"
        Me.Label_Allow_Open_Shutter.AutoSize = True
        Me.Label_Allow_Open_Shutter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Allow_Open_Shutter.Location = New System.Drawing.Point(6, 16)
        Me.Label_Allow_Open_Shutter.Name = "Label_Allow_Open_Shutter"
        Me.Label_Allow_Open_Shutter.Size = New System.Drawing.Size(114, 26)
        Me.Label_Allow_Open_Shutter.TabIndex = 3
        Me.Label_Allow_Open_Shutter.Text = "Allow open Shutter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Status"
        Me.ToolTip1.SetToolTip(Me.Label_Allow_Open_Shutter, "Weather info")
        Me.GroupBox12.Controls.Add(Me.Label_HW_Solar_Radiation)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Rain)
        Me.GroupBox12.Controls.Add(Me.Label_WeatherStationData)
        Me.GroupBox12.Controls.Add(Me.Label62)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Preassure)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Dew_Point)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_Outdor_Hum)
        Me.GroupBox12.Controls.Add(Me.Label_HW_Indor_Hum)
        Me.GroupBox12.Controls.Add(Me.Label_Hw_OutDor_Temp)
        Me.GroupBox12.Controls.Add(Me.Label_HW_Indor_Temp)
        Me.GroupBox12.Controls.Add(Me.Label_HW_WindDirection)
        Me.GroupBox12.Controls.Add(Me.Label_HW_WindGust)
        Me.GroupBox12.Controls.Add(Me.Label_HW_WindSpid)
        Me.GroupBox12.Controls.Add(Me.Label17)
        Me.GroupBox12.Controls.Add(Me.Label16)
        Me.GroupBox12.Controls.Add(Me.Label15)
        Me.GroupBox12.Controls.Add(Me.Label14)
        Me.GroupBox12.Controls.Add(Me.Label13)
        Me.GroupBox12.Controls.Add(Me.Label12)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label60)
        Me.GroupBox12.Controls.Add(Me.Label10)
        Me.GroupBox12.Location = New System.Drawing.Point(3, 178)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(243, 198)
        Me.GroupBox12.TabIndex = 78
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "WeatherStation"
        Me.ToolTip1.SetToolTip(Me.GroupBox12, "Weather station data")
        Me.Label_HW_Solar_Radiation.AutoSize = True
        Me.Label_HW_Solar_Radiation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_Solar_Radiation.Location = New System.Drawing.Point(103, 177)
        Me.Label_HW_Solar_Radiation.Name = "Label_HW_Solar_Radiation"
        Me.Label_HW_Solar_Radiation.Size = New System.Drawing.Size(94, 13)
        Me.Label_HW_Solar_Radiation.TabIndex = 17
        Me.Label_HW_Solar_Radiation.Text = "Solar Radiation"
        Me.Label_Hw_Rain.AutoSize = True
        Me.Label_Hw_Rain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_Rain.Location = New System.Drawing.Point(103, 162)
        Me.Label_Hw_Rain.Name = "Label_Hw_Rain"
        Me.Label_Hw_Rain.Size = New System.Drawing.Size(33, 13)
        Me.Label_Hw_Rain.TabIndex = 17
        Me.Label_Hw_Rain.Text = "Rain"
        Me.Label_WeatherStationData.AutoSize = True
        Me.Label_WeatherStationData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_WeatherStationData.Location = New System.Drawing.Point(6, 14)
        Me.Label_WeatherStationData.Name = "Label_WeatherStationData"
        Me.Label_WeatherStationData.Size = New System.Drawing.Size(34, 13)
        Me.Label_WeatherStationData.TabIndex = 2
        Me.Label_WeatherStationData.Text = "Data"
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label62.Location = New System.Drawing.Point(6, 177)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(79, 13)
        Me.Label62.TabIndex = 16
        Me.Label62.Text = "Solar Radiation"
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label19.Location = New System.Drawing.Point(6, 162)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Rain"
        Me.Label_Hw_Preassure.AutoSize = True
        Me.Label_Hw_Preassure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_Preassure.Location = New System.Drawing.Point(103, 149)
        Me.Label_Hw_Preassure.Name = "Label_Hw_Preassure"
        Me.Label_Hw_Preassure.Size = New System.Drawing.Size(63, 13)
        Me.Label_Hw_Preassure.TabIndex = 15
        Me.Label_Hw_Preassure.Text = "Preassure"
        Me.Label_Hw_Dew_Point.AutoSize = True
        Me.Label_Hw_Dew_Point.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_Dew_Point.Location = New System.Drawing.Point(103, 134)
        Me.Label_Hw_Dew_Point.Name = "Label_Hw_Dew_Point"
        Me.Label_Hw_Dew_Point.Size = New System.Drawing.Size(59, 13)
        Me.Label_Hw_Dew_Point.TabIndex = 14
        Me.Label_Hw_Dew_Point.Text = "DevPoint"
        Me.Label_Hw_Outdor_Hum.AutoSize = True
        Me.Label_Hw_Outdor_Hum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_Outdor_Hum.Location = New System.Drawing.Point(103, 119)
        Me.Label_Hw_Outdor_Hum.Name = "Label_Hw_Outdor_Hum"
        Me.Label_Hw_Outdor_Hum.Size = New System.Drawing.Size(78, 13)
        Me.Label_Hw_Outdor_Hum.TabIndex = 13
        Me.Label_Hw_Outdor_Hum.Text = "Outdor Hum."
        Me.Label_HW_Indor_Hum.AutoSize = True
        Me.Label_HW_Indor_Hum.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_Indor_Hum.Location = New System.Drawing.Point(103, 104)
        Me.Label_HW_Indor_Hum.Name = "Label_HW_Indor_Hum"
        Me.Label_HW_Indor_Hum.Size = New System.Drawing.Size(69, 13)
        Me.Label_HW_Indor_Hum.TabIndex = 12
        Me.Label_HW_Indor_Hum.Text = "Indor Hum."
        Me.Label_Hw_OutDor_Temp.AutoSize = True
        Me.Label_Hw_OutDor_Temp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Hw_OutDor_Temp.Location = New System.Drawing.Point(103, 89)
        Me.Label_Hw_OutDor_Temp.Name = "Label_Hw_OutDor_Temp"
        Me.Label_Hw_OutDor_Temp.Size = New System.Drawing.Size(86, 13)
        Me.Label_Hw_OutDor_Temp.TabIndex = 11
        Me.Label_Hw_OutDor_Temp.Text = "OutDor Temp."
        Me.Label_HW_Indor_Temp.AutoSize = True
        Me.Label_HW_Indor_Temp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_Indor_Temp.Location = New System.Drawing.Point(103, 74)
        Me.Label_HW_Indor_Temp.Name = "Label_HW_Indor_Temp"
        Me.Label_HW_Indor_Temp.Size = New System.Drawing.Size(75, 13)
        Me.Label_HW_Indor_Temp.TabIndex = 10
        Me.Label_HW_Indor_Temp.Text = "Indor Temp."
        Me.Label_HW_WindDirection.AutoSize = True
        Me.Label_HW_WindDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_WindDirection.Location = New System.Drawing.Point(103, 59)
        Me.Label_HW_WindDirection.Name = "Label_HW_WindDirection"
        Me.Label_HW_WindDirection.Size = New System.Drawing.Size(91, 13)
        Me.Label_HW_WindDirection.TabIndex = 9
        Me.Label_HW_WindDirection.Text = "Wind Direction"
        Me.Label_HW_WindGust.AutoSize = True
        Me.Label_HW_WindGust.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_WindGust.Location = New System.Drawing.Point(104, 44)
        Me.Label_HW_WindGust.Name = "Label_HW_WindGust"
        Me.Label_HW_WindGust.Size = New System.Drawing.Size(66, 13)
        Me.Label_HW_WindGust.TabIndex = 8
        Me.Label_HW_WindGust.Text = "Wind Gust"
        Me.Label_HW_WindSpid.AutoSize = True
        Me.Label_HW_WindSpid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_HW_WindSpid.Location = New System.Drawing.Point(103, 29)
        Me.Label_HW_WindSpid.Name = "Label_HW_WindSpid"
        Me.Label_HW_WindSpid.Size = New System.Drawing.Size(76, 13)
        Me.Label_HW_WindSpid.TabIndex = 8
        Me.Label_HW_WindSpid.Text = "Wind Speed"
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 149)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 13)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Pressure"
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label16.Location = New System.Drawing.Point(6, 134)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Dew Point"
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(6, 119)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "Outdor Hum."
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(6, 104)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Indor Hum."
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 89)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "OutDor Temp."
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Indor Temp."
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Wind Direction"
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label60.Location = New System.Drawing.Point(7, 44)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(57, 13)
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "Wind Gust"
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Wind Speed"
        Me.PictureBox_CurrentSkyImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_CurrentSkyImage.Location = New System.Drawing.Point(6, 16)
        Me.PictureBox_CurrentSkyImage.Name = "PictureBox_CurrentSkyImage"
        Me.PictureBox_CurrentSkyImage.Size = New System.Drawing.Size(231, 153)
        Me.PictureBox_CurrentSkyImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_CurrentSkyImage.TabIndex = 1
        Me.PictureBox_CurrentSkyImage.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_CurrentSkyImage, resources.GetString("PictureBox_CurrentSkyImage.ToolTip"))
        Me.ProgressBar_GoToBadWeatherCounter.Location = New System.Drawing.Point(6, 157)
        Me.ProgressBar_GoToBadWeatherCounter.Maximum = 100000
        Me.ProgressBar_GoToBadWeatherCounter.Name = "ProgressBar_GoToBadWeatherCounter"
        Me.ProgressBar_GoToBadWeatherCounter.Size = New System.Drawing.Size(230, 11)
        Me.ProgressBar_GoToBadWeatherCounter.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.ProgressBar_GoToBadWeatherCounter, "GoTo Bad Weather progres")
        Me.PictureBox_SkyCondition.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_SkyCondition.Image = CType(resources.GetObject("PictureBox_SkyCondition.Image"), System.Drawing.Image)
        Me.PictureBox_SkyCondition.Location = New System.Drawing.Point(54, 31)
        Me.PictureBox_SkyCondition.Name = "PictureBox_SkyCondition"
        Me.PictureBox_SkyCondition.Size = New System.Drawing.Size(137, 94)
        Me.PictureBox_SkyCondition.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SkyCondition.TabIndex = 0
        Me.PictureBox_SkyCondition.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_SkyCondition, "Weather state")
        Me.DataGridView_Sensors.AllowUserToAddRows = False
        Me.DataGridView_Sensors.AllowUserToDeleteRows = False
        Me.DataGridView_Sensors.AllowUserToResizeRows = False
        Me.DataGridView_Sensors.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView_Sensors.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView_Sensors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Sensors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Sel})
        Me.DataGridView_Sensors.Location = New System.Drawing.Point(6, 6)
        Me.DataGridView_Sensors.Name = "DataGridView_Sensors"
        Me.DataGridView_Sensors.RowHeadersWidth = 20
        Me.DataGridView_Sensors.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView_Sensors.Size = New System.Drawing.Size(489, 458)
        Me.DataGridView_Sensors.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.DataGridView_Sensors, "List of values from selected card sensors." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Select the values you want to see in t" &
        "he chart (in Graph Tab)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The list of visible sensors is" &
        " defined in:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Config>Active Sensor")
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 250
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 59
        Me.Column3.HeaderText = "Unit"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 51
        Me.Sel.HeaderText = "Graph"
        Me.Sel.Name = "Sel"
        Me.Sel.Width = 42
        Me.Zgc.Location = New System.Drawing.Point(3, 6)
        Me.Zgc.Name = "Zgc"
        Me.Zgc.ScrollGrace = 0.0R
        Me.Zgc.ScrollMaxX = 0.0R
        Me.Zgc.ScrollMaxY = 0.0R
        Me.Zgc.ScrollMaxY2 = 0.0R
        Me.Zgc.ScrollMinX = 0.0R
        Me.Zgc.ScrollMinY = 0.0R
        Me.Zgc.ScrollMinY2 = 0.0R
        Me.Zgc.Size = New System.Drawing.Size(495, 458)
        Me.Zgc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Zgc, "Graph from selected sensors." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Right click on the chart to see more options.")
        Me.Label_Open_Sequence.AutoSize = True
        Me.Label_Open_Sequence.Location = New System.Drawing.Point(10, 181)
        Me.Label_Open_Sequence.Name = "Label_Open_Sequence"
        Me.Label_Open_Sequence.Size = New System.Drawing.Size(139, 13)
        Me.Label_Open_Sequence.TabIndex = 8
        Me.Label_Open_Sequence.Text = "Open Sequence: 3 -> 2 -> 1"
        Me.ToolTip1.SetToolTip(Me.Label_Open_Sequence, "Proper shutter Open/Close order ")
        Me.Label_Open_Sequence.Visible = False
        Me.Label_Close_Sequence.AutoSize = True
        Me.Label_Close_Sequence.Location = New System.Drawing.Point(10, 197)
        Me.Label_Close_Sequence.Name = "Label_Close_Sequence"
        Me.Label_Close_Sequence.Size = New System.Drawing.Size(139, 13)
        Me.Label_Close_Sequence.TabIndex = 8
        Me.Label_Close_Sequence.Text = "Close Sequence: 1 -> 2 -> 3"
        Me.ToolTip1.SetToolTip(Me.Label_Close_Sequence, "Proper shutter Open/Close order ")
        Me.Label_Close_Sequence.Visible = False
        Me.Button_Clean_Command_List.BackgroundImage = CType(resources.GetObject("Button_Clean_Command_List.BackgroundImage"), System.Drawing.Image)
        Me.Button_Clean_Command_List.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Clean_Command_List.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Clean_Command_List.Location = New System.Drawing.Point(221, -1)
        Me.Button_Clean_Command_List.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Clean_Command_List.Name = "Button_Clean_Command_List"
        Me.Button_Clean_Command_List.Size = New System.Drawing.Size(16, 16)
        Me.Button_Clean_Command_List.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Button_Clean_Command_List, "Clear Command Monitor list")
        Me.Button_Clean_Command_List.UseVisualStyleBackColor = True
        Me.Button_CloudSensor_Statistic.Location = New System.Drawing.Point(403, 387)
        Me.Button_CloudSensor_Statistic.Name = "Button_CloudSensor_Statistic"
        Me.Button_CloudSensor_Statistic.Size = New System.Drawing.Size(91, 78)
        Me.Button_CloudSensor_Statistic.TabIndex = 90
        Me.Button_CloudSensor_Statistic.Text = "Update Statistic"
        Me.ToolTip1.SetToolTip(Me.Button_CloudSensor_Statistic, "Click this button for statistic recalculate.")
        Me.Button_CloudSensor_Statistic.UseVisualStyleBackColor = True
        Me.stat_Log_From.AutoSize = True
        Me.stat_Log_From.Location = New System.Drawing.Point(196, 0)
        Me.stat_Log_From.Name = "stat_Log_From"
        Me.stat_Log_From.Size = New System.Drawing.Size(57, 13)
        Me.stat_Log_From.TabIndex = 0
        Me.stat_Log_From.Text = "Log From: "
        Me.ToolTip1.SetToolTip(Me.stat_Log_From, "Date of the first record in log (number of records)")
        Me.GroupBox2.Controls.Add(Me.Label80)
        Me.GroupBox2.Controls.Add(Me.Label79)
        Me.GroupBox2.Controls.Add(Me.stat_Log_From)
        Me.GroupBox2.Controls.Add(Me.Stat_H_A)
        Me.GroupBox2.Controls.Add(Me.Stat_H_N)
        Me.GroupBox2.Controls.Add(Me.Stat_H_D)
        Me.GroupBox2.Controls.Add(Me.Stat_D_A)
        Me.GroupBox2.Controls.Add(Me.Stat_D_N)
        Me.GroupBox2.Controls.Add(Me.Stat_D_D)
        Me.GroupBox2.Controls.Add(Me.Stat_W_A)
        Me.GroupBox2.Controls.Add(Me.Stat_M_A)
        Me.GroupBox2.Controls.Add(Me.Stat_W_N)
        Me.GroupBox2.Controls.Add(Me.Stat_M_N)
        Me.GroupBox2.Controls.Add(Me.Stat_Y_A)
        Me.GroupBox2.Controls.Add(Me.Stat_W_D)
        Me.GroupBox2.Controls.Add(Me.Stat_Y_N)
        Me.GroupBox2.Controls.Add(Me.Stat_G_A)
        Me.GroupBox2.Controls.Add(Me.Stat_M_D)
        Me.GroupBox2.Controls.Add(Me.Stat_G_N)
        Me.GroupBox2.Controls.Add(Me.Stat_Y_D)
        Me.GroupBox2.Controls.Add(Me.Stat_G_D)
        Me.GroupBox2.Controls.Add(Me.Label78)
        Me.GroupBox2.Controls.Add(Me.Label77)
        Me.GroupBox2.Controls.Add(Me.Label71)
        Me.GroupBox2.Controls.Add(Me.Label69)
        Me.GroupBox2.Controls.Add(Me.Label68)
        Me.GroupBox2.Controls.Add(Me.Label67)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 382)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(394, 83)
        Me.GroupBox2.TabIndex = 91
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cloud Sensor Statistic (% of clear sky)"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(12, 64)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(18, 13)
        Me.Label80.TabIndex = 0
        Me.Label80.Text = "All"
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(12, 48)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(32, 13)
        Me.Label79.TabIndex = 0
        Me.Label79.Text = "Night"
        Me.Stat_H_A.AutoSize = True
        Me.Stat_H_A.Location = New System.Drawing.Point(324, 64)
        Me.Stat_H_A.Name = "Stat_H_A"
        Me.Stat_H_A.Size = New System.Drawing.Size(28, 13)
        Me.Stat_H_A.TabIndex = 0
        Me.Stat_H_A.Text = "H_A"
        Me.Stat_H_N.AutoSize = True
        Me.Stat_H_N.Location = New System.Drawing.Point(324, 48)
        Me.Stat_H_N.Name = "Stat_H_N"
        Me.Stat_H_N.Size = New System.Drawing.Size(29, 13)
        Me.Stat_H_N.TabIndex = 0
        Me.Stat_H_N.Text = "H_N"
        Me.Stat_H_D.AutoSize = True
        Me.Stat_H_D.Location = New System.Drawing.Point(324, 33)
        Me.Stat_H_D.Name = "Stat_H_D"
        Me.Stat_H_D.Size = New System.Drawing.Size(29, 13)
        Me.Stat_H_D.TabIndex = 0
        Me.Stat_H_D.Text = "H_D"
        Me.Stat_D_A.AutoSize = True
        Me.Stat_D_A.Location = New System.Drawing.Point(271, 64)
        Me.Stat_D_A.Name = "Stat_D_A"
        Me.Stat_D_A.Size = New System.Drawing.Size(28, 13)
        Me.Stat_D_A.TabIndex = 0
        Me.Stat_D_A.Text = "D_A"
        Me.Stat_D_N.AutoSize = True
        Me.Stat_D_N.Location = New System.Drawing.Point(271, 48)
        Me.Stat_D_N.Name = "Stat_D_N"
        Me.Stat_D_N.Size = New System.Drawing.Size(29, 13)
        Me.Stat_D_N.TabIndex = 0
        Me.Stat_D_N.Text = "D_N"
        Me.Stat_D_D.AutoSize = True
        Me.Stat_D_D.Location = New System.Drawing.Point(271, 33)
        Me.Stat_D_D.Name = "Stat_D_D"
        Me.Stat_D_D.Size = New System.Drawing.Size(29, 13)
        Me.Stat_D_D.TabIndex = 0
        Me.Stat_D_D.Text = "D_D"
        Me.Stat_W_A.AutoSize = True
	End Sub
#End Region

End Class
