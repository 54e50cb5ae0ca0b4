Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Size = New System.Drawing.Size(73, 17)
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.TabIndex = 78
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.Text = "No Power"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable, "Select option to close shutter on No Power Input." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card will close shutter without " &
    "PC controll.")
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable.UseVisualStyleBackColor = True
        '
        'Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable
        '
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.AutoSize = True
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Location = New System.Drawing.Point(6, 84)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Name = "Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable"
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Size = New System.Drawing.Size(147, 17)
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.TabIndex = 78
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.Text = "Cloudy (Pirometer Sensor)"
        Me.ToolTip1.SetToolTip(Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable, "Select option to close shutter when card detect clouds." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card will close shutter with" &
    "out PC controll.")
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable.UseVisualStyleBackColor = True
        '
        'ConfigTabs
        '
        Me.ConfigTabs.Controls.Add(Me.CardConfiguration)
        Me.ConfigTabs.Controls.Add(Me.Dome)
        Me.ConfigTabs.Controls.Add(Me.Shutter_10)
        Me.ConfigTabs.Controls.Add(Me.Shutter_20)
        Me.ConfigTabs.Controls.Add(Me.Telescope)
        Me.ConfigTabs.Controls.Add(Me.Program)
        Me.ConfigTabs.Controls.Add(Me.Active_Heating_Sensors)
        Me.ConfigTabs.Controls.Add(Me.DomeHeat)
        Me.ConfigTabs.Controls.Add(Me.Weather)
        Me.ConfigTabs.Controls.Add(Me.WWW)
        Me.ConfigTabs.Controls.Add(Me.Daily)
        Me.ConfigTabs.Location = New System.Drawing.Point(4, 1)
        Me.ConfigTabs.Name = "ConfigTabs"
        Me.ConfigTabs.SelectedIndex = 0
        Me.ConfigTabs.Size = New System.Drawing.Size(495, 486)
        Me.ConfigTabs.TabIndex = 68
        Me.ConfigTabs.TabStop = False
        '
        'CardConfiguration
        '
        Me.CardConfiguration.Controls.Add(Me.reset_Soft_Slave)
        Me.CardConfiguration.Controls.Add(Me.reset_Soft_Master)
        Me.CardConfiguration.Controls.Add(Me.GroupBox23)
        Me.CardConfiguration.Controls.Add(Me.GroupBox19)
        Me.CardConfiguration.Controls.Add(Me.GroupBox_DomeMechanics)
        Me.CardConfiguration.Controls.Add(Me.GroupBox_ProgramFlow)
        Me.CardConfiguration.Location = New System.Drawing.Point(4, 22)
        Me.CardConfiguration.Name = "CardConfiguration"
        Me.CardConfiguration.Size = New System.Drawing.Size(487, 460)
        Me.CardConfiguration.TabIndex = 6
        Me.CardConfiguration.Text = "Card"
        Me.CardConfiguration.UseVisualStyleBackColor = True
        '
        'reset_Soft_Slave
        '
        Me.reset_Soft_Slave.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.reset_Soft_Slave.Location = New System.Drawing.Point(369, 230)
        Me.reset_Soft_Slave.Name = "reset_Soft_Slave"
        Me.reset_Soft_Slave.Size = New System.Drawing.Size(103, 25)
        Me.reset_Soft_Slave.TabIndex = 86
        Me.reset_Soft_Slave.Text = "Reset Slave"
        Me.ToolTip1.SetToolTip(Me.reset_Soft_Slave, "Reset Shutter card")
        Me.reset_Soft_Slave.UseVisualStyleBackColor = True
        '
        'reset_Soft_Master
        '
        Me.reset_Soft_Master.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.reset_Soft_Master.Location = New System.Drawing.Point(258, 230)
        Me.reset_Soft_Master.Name = "reset_Soft_Master"
        Me.reset_Soft_Master.Size = New System.Drawing.Size(105, 25)
        Me.reset_Soft_Master.TabIndex = 86
        Me.reset_Soft_Master.Text = "Reset Master"
        Me.ToolTip1.SetToolTip(Me.reset_Soft_Master, "Reset Dome card")
        Me.reset_Soft_Master.UseVisualStyleBackColor = True
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label35)
        Me.GroupBox23.Controls.Add(Me.Def_Card_Type)
        Me.GroupBox23.Controls.Add(Me.Label56)
        Me.GroupBox23.Controls.Add(Me.Def_Dome_Type)
        Me.GroupBox23.Controls.Add(Me.Button_Restore_Default)
        Me.GroupBox23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox23.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(470, 105)
        Me.GroupBox23.TabIndex = 85
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Card and Dome type"
        Me.ToolTip1.SetToolTip(Me.GroupBox23, "At first please select ""Dome Type""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and next press ""Restore Default"" bu" &
    "tton")
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(7, 22)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(71, 13)
        Me.Label35.TabIndex = 27
        Me.Label35.Text = "Dome Type"
        '
        'Def_Dome_Type
        '
        Me.Def_Dome_Type.FormattingEnabled = True
        Me.Def_Dome_Type.Items.AddRange(New Object() {"Dome", "RollOff Roof", "Clamshell"})
        Me.Def_Dome_Type.Location = New System.Drawing.Point(81, 19)
        Me.Def_Dome_Type.Name = "Def_Dome_Type"
        Me.Def_Dome_Type.Size = New System.Drawing.Size(228, 21)
        Me.Def_Dome_Type.TabIndex = 0
        Me.Def_Dome_Type.Text = "MiveVia Clamshell 3M"
        Me.ToolTip1.SetToolTip(Me.Def_Dome_Type, "Select your observatory type")
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Def_Arduino_Password)
        Me.GroupBox19.Controls.Add(Me.Def_Arduino_Communication_Mode)
        Me.GroupBox19.Controls.Add(Me.Def_Arduino_COM_Port_Number)
        Me.GroupBox19.Controls.Add(Me.Label94)
        Me.GroupBox19.Controls.Add(Me.Label244)
        Me.GroupBox19.Controls.Add(Me.Label245)
        Me.GroupBox19.Controls.Add(Me.Label60)
        Me.GroupBox19.Controls.Add(Me.Def_Arduino_IP_Address)
        Me.GroupBox19.Location = New System.Drawing.Point(258, 114)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(220, 111)
        Me.GroupBox19.TabIndex = 83
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "MiveVia Arduino Card"
        Me.ToolTip1.SetToolTip(Me.GroupBox19, "Connection parameters for card")
        '
        'Def_Arduino_Password
        '
        Me.Def_Arduino_Password.Location = New System.Drawing.Point(73, 62)
        Me.Def_Arduino_Password.Name = "Def_Arduino_Password"
        Me.Def_Arduino_Password.Size = New System.Drawing.Size(141, 20)
        Me.Def_Arduino_Password.TabIndex = 84
        Me.Def_Arduino_Password.Text = "default"
        Me.ToolTip1.SetToolTip(Me.Def_Arduino_Password, "Set your password for IP connections." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can change it in card on" &
    "ly " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "via Send Config to Card button.")
        '
        'Def_Arduino_Communication_Mode
        '
        Me.Def_Arduino_Communication_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Arduino_Communication_Mode.FormattingEnabled = True
        Me.Def_Arduino_Communication_Mode.Location = New System.Drawing.Point(73, 14)
        Me.Def_Arduino_Communication_Mode.Name = "Def_Arduino_Communication_Mode"
        Me.Def_Arduino_Communication_Mode.Size = New System.Drawing.Size(141, 21)
        Me.Def_Arduino_Communication_Mode.TabIndex = 96
        Me.Def_Arduino_Communication_Mode.Text = "none"
        Me.ToolTip1.SetToolTip(Me.Def_Arduino_Communication_Mode, "Select connection type (USB or IP)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or select proper card simulator nam" &
    "e." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for dome select DomeSimulator" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for clamshell select ClamshellSimula" &
    "tor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for RollOffRoof select RollOffRoofSimulator")
        '
        'Def_Arduino_COM_Port_Number
        '
        Me.Def_Arduino_COM_Port_Number.FormattingEnabled = True
        Me.Def_Arduino_COM_Port_Number.Items.AddRange(New Object() {"none"})
        Me.Def_Arduino_COM_Port_Number.Location = New System.Drawing.Point(73, 86)
        Me.Def_Arduino_COM_Port_Number.Name = "Def_Arduino_COM_Port_Number"
        Me.Def_Arduino_COM_Port_Number.Size = New System.Drawing.Size(141, 21)
        Me.Def_Arduino_COM_Port_Number.TabIndex = 96
        Me.Def_Arduino_COM_Port_Number.Text = "none"
        Me.ToolTip1.SetToolTip(Me.Def_Arduino_COM_Port_Number, "Select Arduino card COM port number for USB connection.")
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(7, 89)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(55, 13)
        Me.Label94.TabIndex = 1
        Me.Label94.Text = "COM port:"
        '
        'Label244
        '
        Me.Label244.AutoSize = True
        Me.Label244.Location = New System.Drawing.Point(5, 17)
        Me.Label244.Name = "Label244"
        Me.Label244.Size = New System.Drawing.Size(64, 13)
        Me.Label244.TabIndex = 1
        Me.Label244.Text = "Connect by:"
        '
        'Label245
        '
        Me.Label245.AutoSize = True
        Me.Label245.Location = New System.Drawing.Point(7, 65)
        Me.Label245.Name = "Label245"
        Me.Label245.Size = New System.Drawing.Size(56, 13)
        Me.Label245.TabIndex = 1
        Me.Label245.Text = "Password:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(7, 41)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(61, 13)
        Me.Label60.TabIndex = 1
        Me.Label60.Text = "IP Address:"
        '
        'Def_Arduino_IP_Address
        '
        Me.Def_Arduino_IP_Address.Location = New System.Drawing.Point(73, 38)
        Me.Def_Arduino_IP_Address.Name = "Def_Arduino_IP_Address"
        Me.Def_Arduino_IP_Address.Size = New System.Drawing.Size(141, 20)
        Me.Def_Arduino_IP_Address.TabIndex = 0
        Me.Def_Arduino_IP_Address.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.ToolTip1.SetToolTip(Me.Def_Arduino_IP_Address, "Set your Card IP address if you use Ip connection")
        '
        'Dome
        '
        Me.Dome.BackColor = System.Drawing.Color.Transparent
        Me.Dome.Controls.Add(Me.GroupBox4)
        Me.Dome.Controls.Add(Me.GroupBox_DomeRotate)
        Me.Dome.Controls.Add(Me.GroupBox_DomeGeometry)
        Me.Dome.Controls.Add(Me.GroupBox_SensorsPosition)
        Me.Dome.Location = New System.Drawing.Point(4, 22)
        Me.Dome.Name = "Dome"
        Me.Dome.Padding = New System.Windows.Forms.Padding(3)
        Me.Dome.Size = New System.Drawing.Size(487, 460)
        Me.Dome.TabIndex = 0
        Me.Dome.Text = "Dome"
        Me.Dome.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button_Def_Rotate_Range_To)
        Me.GroupBox4.Controls.Add(Me.Label107)
        Me.GroupBox4.Controls.Add(Me.Label105)
        Me.GroupBox4.Controls.Add(Me.Def_Rotate_Range_To)
        Me.GroupBox4.Controls.Add(Me.Def_Rotate_Range_Max_Angle)
        Me.GroupBox4.Controls.Add(Me.Label109)
        Me.GroupBox4.Controls.Add(Me.Label106)
        Me.GroupBox4.Controls.Add(Me.Def_Rotate_Range_From)
        Me.GroupBox4.Controls.Add(Me.Button_Def_Rotate_Range_From)
        Me.GroupBox4.Controls.Add(Me.Label103)
        Me.GroupBox4.Controls.Add(Me.Label104)
        Me.GroupBox4.Location = New System.Drawing.Point(253, 166)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(169, 94)
        Me.GroupBox4.TabIndex = 73
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rotate Limits"
        Me.ToolTip1.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'Button_Def_Rotate_Range_To
        '
        Me.Button_Def_Rotate_Range_To.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Def_Rotate_Range_To.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Def_Rotate_Range_To.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Def_Rotate_Range_To.Location = New System.Drawing.Point(62, 39)
        Me.Button_Def_Rotate_Range_To.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Def_Rotate_Range_To.Name = "Button_Def_Rotate_Range_To"
        Me.Button_Def_Rotate_Range_To.Size = New System.Drawing.Size(16, 16)
        Me.Button_Def_Rotate_Range_To.TabIndex = 86
        Me.Button_Def_Rotate_Range_To.UseVisualStyleBackColor = True
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(7, 41)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(20, 13)
        Me.Label105.TabIndex = 37
        Me.Label105.Text = "To"
        '
        'Def_Rotate_Range_To
        '
        Me.Def_Rotate_Range_To.Location = New System.Drawing.Point(103, 38)
        Me.Def_Rotate_Range_To.Name = "Def_Rotate_Range_To"
        Me.Def_Rotate_Range_To.Size = New System.Drawing.Size(34, 20)
        Me.Def_Rotate_Range_To.TabIndex = 35
        Me.Def_Rotate_Range_To.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Rotate_Range_To, "Max dome rotation azimuth value." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "More information you can find in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dome_Rotate_Limits_EN.pdf in /DOC" &
    " subdirectory.")
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label106.Location = New System.Drawing.Point(140, 41)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(12, 13)
        Me.Label106.TabIndex = 36
        Me.Label106.Text = "°"
        '
        'Def_Rotate_Range_From
        '
        Me.Def_Rotate_Range_From.Location = New System.Drawing.Point(103, 16)
        Me.Def_Rotate_Range_From.Name = "Def_Rotate_Range_From"
        Me.Def_Rotate_Range_From.Size = New System.Drawing.Size(34, 20)
        Me.Def_Rotate_Range_From.TabIndex = 32
        Me.Def_Rotate_Range_From.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Rotate_Range_From, "Min dome rotation azimuth value." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "More information you can find in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dome_Rotate_Limits_EN.pdf in /DOC" &
    " subdirectory.")
        '
        'Button_Def_Rotate_Range_From
        '
        Me.Button_Def_Rotate_Range_From.BackgroundImage = My.Resources.Resources.ArrowRight
        Me.Button_Def_Rotate_Range_From.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Def_Rotate_Range_From.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Def_Rotate_Range_From.Location = New System.Drawing.Point(62, 17)
        Me.Button_Def_Rotate_Range_From.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Def_Rotate_Range_From.Name = "Button_Def_Rotate_Range_From"
        Me.Button_Def_Rotate_Range_From.Size = New System.Drawing.Size(16, 16)
        Me.Button_Def_Rotate_Range_From.TabIndex = 87
        Me.Button_Def_Rotate_Range_From.UseVisualStyleBackColor = True
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(7, 19)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(30, 13)
        Me.Label103.TabIndex = 34
        Me.Label103.Text = "From"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label104.Location = New System.Drawing.Point(140, 19)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(12, 13)
        Me.Label104.TabIndex = 33
        Me.Label104.Text = "°"
        '
        'GroupBox_DomeRotate
        '
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label108)
        Me.GroupBox_DomeRotate.Controls.Add(Me.DomeWay_Counter)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Def_DomeStopPause)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label87)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Def_DomeInertia)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label88)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label86)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label82)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label41)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label40)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Def_Rotate_TimeCheck)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label83)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Label89)
        Me.GroupBox_DomeRotate.Controls.Add(Me.Def_RotateMinDelta)
        Me.GroupBox_DomeRotate.Location = New System.Drawing.Point(253, 8)
        Me.GroupBox_DomeRotate.Name = "GroupBox_DomeRotate"
        Me.GroupBox_DomeRotate.Size = New System.Drawing.Size(169, 152)
        Me.GroupBox_DomeRotate.TabIndex = 69
        Me.GroupBox_DomeRotate.TabStop = False
        Me.GroupBox_DomeRotate.Text = "Dome Rotate"
        Me.GroupBox_DomeRotate.UseCompatibleTextRendering = True
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(7, 95)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(67, 13)
        Me.Label87.TabIndex = 28
        Me.Label87.Text = "Dome Inertia"
        '
        'Def_DomeInertia
        '
        Me.Def_DomeInertia.Location = New System.Drawing.Point(102, 89)
        Me.Def_DomeInertia.Name = "Def_DomeInertia"
        Me.Def_DomeInertia.Size = New System.Drawing.Size(27, 20)
        Me.Def_DomeInertia.TabIndex = 26
        Me.Def_DomeInertia.Text = "3"
        Me.ToolTip1.SetToolTip(Me.Def_DomeInertia, "Dome inertia counter error")
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(7, 73)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(75, 13)
        Me.Label88.TabIndex = 30
        Me.Label88.Text = "Time to check"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label86.Location = New System.Drawing.Point(128, 92)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(24, 13)
        Me.Label86.TabIndex = 27
        Me.Label86.Text = "clk"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(7, 45)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(66, 26)
        Me.Label82.TabIndex = 24
        Me.Label82.Text = "Min counter " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "delta" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Def_Rotate_TimeCheck
        '
        Me.Def_Rotate_TimeCheck.Location = New System.Drawing.Point(102, 66)
        Me.Def_Rotate_TimeCheck.Name = "Def_Rotate_TimeCheck"
        Me.Def_Rotate_TimeCheck.Size = New System.Drawing.Size(27, 20)
        Me.Def_Rotate_TimeCheck.TabIndex = 29
        Me.Def_Rotate_TimeCheck.Text = "5"
        Me.ToolTip1.SetToolTip(Me.Def_Rotate_TimeCheck, "Time of measure dome rotating speed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disab" &
    "le this function")
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label83.Location = New System.Drawing.Point(130, 46)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(24, 13)
        Me.Label83.TabIndex = 25
        Me.Label83.Text = "clk"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label89.Location = New System.Drawing.Point(130, 69)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(13, 13)
        Me.Label89.TabIndex = 31
        Me.Label89.Text = "s"
        '
        'Def_RotateMinDelta
        '
        Me.Def_RotateMinDelta.Location = New System.Drawing.Point(102, 43)
        Me.Def_RotateMinDelta.Name = "Def_RotateMinDelta"
        Me.Def_RotateMinDelta.Size = New System.Drawing.Size(27, 20)
        Me.Def_RotateMinDelta.TabIndex = 23
        Me.Def_RotateMinDelta.Text = "1"
        Me.ToolTip1.SetToolTip(Me.Def_RotateMinDelta, "Minimum change of dome counter value in Time To Check interval")
        '
        'Shutter_10
        '
        Me.Shutter_10.Controls.Add(Me.GroupBox20)
        Me.Shutter_10.Controls.Add(Me.GroupBox15)
        Me.Shutter_10.Controls.Add(Me.GroupBox8)
        Me.Shutter_10.Controls.Add(Me.GroupBox14)
        Me.Shutter_10.Controls.Add(Me.GroupBox5)
        Me.Shutter_10.Controls.Add(Me.GroupBox3)
        Me.Shutter_10.Location = New System.Drawing.Point(4, 22)
        Me.Shutter_10.Name = "Shutter_10"
        Me.Shutter_10.Padding = New System.Windows.Forms.Padding(3)
        Me.Shutter_10.Size = New System.Drawing.Size(487, 460)
        Me.Shutter_10.TabIndex = 10
        Me.Shutter_10.Text = "Shutter"
        Me.Shutter_10.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.def_Shutter_Force_Open_Close_Order)
        Me.GroupBox20.Location = New System.Drawing.Point(6, 320)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(154, 135)
        Me.GroupBox20.TabIndex = 84
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Other parameters"
        '
        'def_Shutter_Force_Open_Close_Order
        '
        Me.def_Shutter_Force_Open_Close_Order.AutoSize = True
        Me.def_Shutter_Force_Open_Close_Order.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.def_Shutter_Force_Open_Close_Order.Location = New System.Drawing.Point(4, 22)
        Me.def_Shutter_Force_Open_Close_Order.Name = "def_Shutter_Force_Open_Close_Order"
        Me.def_Shutter_Force_Open_Close_Order.Size = New System.Drawing.Size(123, 30)
        Me.def_Shutter_Force_Open_Close_Order.TabIndex = 83
        Me.def_Shutter_Force_Open_Close_Order.Text = "Force shutters " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "open/close order"
        Me.ToolTip1.SetToolTip(Me.def_Shutter_Force_Open_Close_Order, "Select this box for determine shutters open/close order." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Open: 3,2,1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For Close: 1,2," &
    "3")
        Me.def_Shutter_Force_Open_Close_Order.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_Active)
        Me.GroupBox15.Controls.Add(Me.Label25)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_SensorDelay)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_MaxOpeningTime)
        Me.GroupBox15.Controls.Add(Me.Label26)
        Me.GroupBox15.Controls.Add(Me.Label27)
        Me.GroupBox15.Controls.Add(Me.Label28)
        Me.GroupBox15.Controls.Add(Me.Label34)
        Me.GroupBox15.Controls.Add(Me.Label29)
        Me.GroupBox15.Controls.Add(Me.Label30)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_MaxOpening_Degree)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_Counter)
        Me.GroupBox15.Controls.Add(Me.Label33)
        Me.GroupBox15.Controls.Add(Me.Def_Shutter_3_Counter_MaxValue)
        Me.GroupBox15.Location = New System.Drawing.Point(166, 319)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(217, 137)
        Me.GroupBox15.TabIndex = 74
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Shutter 3 Movment Limits"
        '
        'Def_Shutter_3_Active
        '
        Me.Def_Shutter_3_Active.AutoSize = True
        Me.Def_Shutter_3_Active.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Shutter_3_Active.Location = New System.Drawing.Point(12, 119)
        Me.Def_Shutter_3_Active.Name = "Def_Shutter_3_Active"
        Me.Def_Shutter_3_Active.Size = New System.Drawing.Size(144, 17)
        Me.Def_Shutter_3_Active.TabIndex = 23
        Me.Def_Shutter_3_Active.Text = "Dome have shutter 3"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_3_Active, "Possible active shutters configuration:")
        Me.Def_Shutter_3_Active.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label25.Location = New System.Drawing.Point(196, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(12, 13)
        Me.Label25.TabIndex = 16
        Me.Label25.Text = "°"
        '
        'Def_Shutter_3_SensorDelay
        '
        Me.Def_Shutter_3_SensorDelay.Location = New System.Drawing.Point(156, 16)
        Me.Def_Shutter_3_SensorDelay.Name = "Def_Shutter_3_SensorDelay"
        Me.Def_Shutter_3_SensorDelay.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_3_SensorDelay.TabIndex = 17
        Me.Def_Shutter_3_SensorDelay.Text = "3000"
        '
        'Def_Shutter_3_MaxOpeningTime
        '
        Me.Def_Shutter_3_MaxOpeningTime.Location = New System.Drawing.Point(156, 37)
        Me.Def_Shutter_3_MaxOpeningTime.Name = "Def_Shutter_3_MaxOpeningTime"
        Me.Def_Shutter_3_MaxOpeningTime.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_3_MaxOpeningTime.TabIndex = 20
        Me.Def_Shutter_3_MaxOpeningTime.Text = "50"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label26.Location = New System.Drawing.Point(195, 19)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(22, 13)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "ms"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(58, 17)
        Me.Label27.TabIndex = 18
        Me.Label27.Text = "Start delay"
        Me.Label27.UseCompatibleTextRendering = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 36)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(100, 17)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "Max opening time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label28.UseCompatibleTextRendering = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(9, 100)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(111, 13)
        Me.Label34.TabIndex = 6
        Me.Label34.Text = "Shutter Counter Value"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label29.Location = New System.Drawing.Point(195, 40)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(13, 13)
        Me.Label29.TabIndex = 22
        Me.Label29.Text = "s"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(7, 61)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(131, 13)
        Me.Label30.TabIndex = 15
        Me.Label30.Text = "Shutter Max Open Degree"
        '
        'Def_Shutter_3_MaxOpening_Degree
        '
        Me.Def_Shutter_3_MaxOpening_Degree.Location = New System.Drawing.Point(156, 58)
        Me.Def_Shutter_3_MaxOpening_Degree.Name = "Def_Shutter_3_MaxOpening_Degree"
        Me.Def_Shutter_3_MaxOpening_Degree.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_3_MaxOpening_Degree.TabIndex = 14
        Me.Def_Shutter_3_MaxOpening_Degree.Text = "120"
        '
        'Def_Shutter_3_Counter
        '
        Me.Def_Shutter_3_Counter.Location = New System.Drawing.Point(156, 101)
        Me.Def_Shutter_3_Counter.Name = "Def_Shutter_3_Counter"
        Me.Def_Shutter_3_Counter.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_3_Counter.TabIndex = 5
        Me.Def_Shutter_3_Counter.Text = "1"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(9, 82)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(134, 13)
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "Shutter Counter Max Value"
        '
        'Def_Shutter_3_Counter_MaxValue
        '
        Me.Def_Shutter_3_Counter_MaxValue.Location = New System.Drawing.Point(156, 80)
        Me.Def_Shutter_3_Counter_MaxValue.Name = "Def_Shutter_3_Counter_MaxValue"
        Me.Def_Shutter_3_Counter_MaxValue.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_3_Counter_MaxValue.TabIndex = 5
        Me.Def_Shutter_3_Counter_MaxValue.Text = "1"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_Active)
        Me.GroupBox8.Controls.Add(Me.Label19)
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_SensorDelay)
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_MaxOpeningTime)
        Me.GroupBox8.Controls.Add(Me.Label20)
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.Label32)
        Me.GroupBox8.Controls.Add(Me.Label23)
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_Counter)
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_MaxOpening_Degree)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Controls.Add(Me.Def_Shutter_2_Counter_MaxValue)
        Me.GroupBox8.Location = New System.Drawing.Point(166, 168)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(217, 145)
        Me.GroupBox8.TabIndex = 74
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Shutter 2 Movment Limits"
        '
        'Def_Shutter_2_Active
        '
        Me.Def_Shutter_2_Active.AutoSize = True
        Me.Def_Shutter_2_Active.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Shutter_2_Active.Location = New System.Drawing.Point(12, 118)
        Me.Def_Shutter_2_Active.Name = "Def_Shutter_2_Active"
        Me.Def_Shutter_2_Active.Size = New System.Drawing.Size(144, 17)
        Me.Def_Shutter_2_Active.TabIndex = 23
        Me.Def_Shutter_2_Active.Text = "Dome have shutter 2"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_2_Active, "Possible active shutters configuration:")
        Me.Def_Shutter_2_Active.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label19.Location = New System.Drawing.Point(196, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(12, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "°"
        '
        'Def_Shutter_2_SensorDelay
        '
        Me.Def_Shutter_2_SensorDelay.Location = New System.Drawing.Point(156, 13)
        Me.Def_Shutter_2_SensorDelay.Name = "Def_Shutter_2_SensorDelay"
        Me.Def_Shutter_2_SensorDelay.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_SensorDelay.TabIndex = 17
        Me.Def_Shutter_2_SensorDelay.Text = "3000"
        '
        'Def_Shutter_2_MaxOpeningTime
        '
        Me.Def_Shutter_2_MaxOpeningTime.Location = New System.Drawing.Point(156, 34)
        Me.Def_Shutter_2_MaxOpeningTime.Name = "Def_Shutter_2_MaxOpeningTime"
        Me.Def_Shutter_2_MaxOpeningTime.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_MaxOpeningTime.TabIndex = 20
        Me.Def_Shutter_2_MaxOpeningTime.Text = "50"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label20.Location = New System.Drawing.Point(195, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(22, 13)
        Me.Label20.TabIndex = 19
        Me.Label20.Text = "ms"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 17)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Start delay"
        Me.Label21.UseCompatibleTextRendering = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 37)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 17)
        Me.Label22.TabIndex = 21
        Me.Label22.Text = "Max opening time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label22.UseCompatibleTextRendering = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(9, 100)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(111, 13)
        Me.Label32.TabIndex = 6
        Me.Label32.Text = "Shutter Counter Value"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label23.Location = New System.Drawing.Point(195, 37)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(13, 13)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "s"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 59)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(131, 13)
        Me.Label24.TabIndex = 15
        Me.Label24.Text = "Shutter Max Open Degree"
        '
        'Def_Shutter_2_Counter
        '
        Me.Def_Shutter_2_Counter.Location = New System.Drawing.Point(156, 100)
        Me.Def_Shutter_2_Counter.Name = "Def_Shutter_2_Counter"
        Me.Def_Shutter_2_Counter.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_Counter.TabIndex = 5
        Me.Def_Shutter_2_Counter.Text = "1"
        '
        'Def_Shutter_2_MaxOpening_Degree
        '
        Me.Def_Shutter_2_MaxOpening_Degree.Location = New System.Drawing.Point(156, 56)
        Me.Def_Shutter_2_MaxOpening_Degree.Name = "Def_Shutter_2_MaxOpening_Degree"
        Me.Def_Shutter_2_MaxOpening_Degree.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_MaxOpening_Degree.TabIndex = 14
        Me.Def_Shutter_2_MaxOpening_Degree.Text = "60"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(9, 81)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(134, 13)
        Me.Label31.TabIndex = 6
        Me.Label31.Text = "Shutter Counter Max Value"
        '
        'Def_Shutter_2_Counter_MaxValue
        '
        Me.Def_Shutter_2_Counter_MaxValue.Location = New System.Drawing.Point(156, 78)
        Me.Def_Shutter_2_Counter_MaxValue.Name = "Def_Shutter_2_Counter_MaxValue"
        Me.Def_Shutter_2_Counter_MaxValue.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_2_Counter_MaxValue.TabIndex = 5
        Me.Def_Shutter_2_Counter_MaxValue.Text = "1"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_Active)
        Me.GroupBox14.Controls.Add(Me.Label165)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_SensorDelay)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_MaxOpeningTime)
        Me.GroupBox14.Controls.Add(Me.Label79)
        Me.GroupBox14.Controls.Add(Me.Label57)
        Me.GroupBox14.Controls.Add(Me.Label80)
        Me.GroupBox14.Controls.Add(Me.Label18)
        Me.GroupBox14.Controls.Add(Me.Label81)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_Counter)
        Me.GroupBox14.Controls.Add(Me.Label168)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_Counter_MaxValue)
        Me.GroupBox14.Controls.Add(Me.Label164)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_MaxOpening_Degree)
        Me.GroupBox14.Controls.Add(Me.Def_Shutter_1_Have_Encoder)
        Me.GroupBox14.Location = New System.Drawing.Point(166, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(217, 158)
        Me.GroupBox14.TabIndex = 74
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Shutter 1 Movment Limits"
        '
        'Def_Shutter_1_Active
        '
        Me.Def_Shutter_1_Active.AutoSize = True
        Me.Def_Shutter_1_Active.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_Shutter_1_Active.Location = New System.Drawing.Point(12, 139)
        Me.Def_Shutter_1_Active.Name = "Def_Shutter_1_Active"
        Me.Def_Shutter_1_Active.Size = New System.Drawing.Size(144, 17)
        Me.Def_Shutter_1_Active.TabIndex = 23
        Me.Def_Shutter_1_Active.Text = "Dome have shutter 1"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_Active, "Possible active shutters configuration:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1,2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1,2,3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can not have only shutter 3 active" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "o" &
    "r only shutter 2 and 3 active.")
        Me.Def_Shutter_1_Active.UseVisualStyleBackColor = True
        '
        'Def_Shutter_1_SensorDelay
        '
        Me.Def_Shutter_1_SensorDelay.Location = New System.Drawing.Point(153, 13)
        Me.Def_Shutter_1_SensorDelay.Name = "Def_Shutter_1_SensorDelay"
        Me.Def_Shutter_1_SensorDelay.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_SensorDelay.TabIndex = 17
        Me.Def_Shutter_1_SensorDelay.Text = "3000"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_SensorDelay, "Max time for detect that shutter start to move." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this" &
    " function." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If card do not detect that shutter start to opening or c" &
    "losing," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the shutter engine stop.")
        '
        'Def_Shutter_1_MaxOpeningTime
        '
        Me.Def_Shutter_1_MaxOpeningTime.Location = New System.Drawing.Point(153, 35)
        Me.Def_Shutter_1_MaxOpeningTime.Name = "Def_Shutter_1_MaxOpeningTime"
        Me.Def_Shutter_1_MaxOpeningTime.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_MaxOpeningTime.TabIndex = 20
        Me.Def_Shutter_1_MaxOpeningTime.Text = "50"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_MaxOpeningTime, "Shutter max opening or closing time." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set value to 0 (zero) for disable this fun" &
    "ction." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "After this time shutter will be stoped.")
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label79.Location = New System.Drawing.Point(192, 16)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(22, 13)
        Me.Label79.TabIndex = 19
        Me.Label79.Text = "ms"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(10, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(58, 17)
        Me.Label57.TabIndex = 18
        Me.Label57.Text = "Start delay"
        Me.Label57.UseCompatibleTextRendering = True
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(10, 38)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(100, 17)
        Me.Label80.TabIndex = 21
        Me.Label80.Text = "Max opening time" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label80.UseCompatibleTextRendering = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 101)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(111, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Shutter Counter Value"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label81.Location = New System.Drawing.Point(192, 39)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(13, 13)
        Me.Label81.TabIndex = 22
        Me.Label81.Text = "s"
        '
        'Def_Shutter_1_Counter
        '
        Me.Def_Shutter_1_Counter.Location = New System.Drawing.Point(153, 101)
        Me.Def_Shutter_1_Counter.Name = "Def_Shutter_1_Counter"
        Me.Def_Shutter_1_Counter.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_Counter.TabIndex = 5
        Me.Def_Shutter_1_Counter.Text = "1"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_Counter, "Current shutter position counter value")
        '
        'Label168
        '
        Me.Label168.AutoSize = True
        Me.Label168.Location = New System.Drawing.Point(7, 85)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(134, 13)
        Me.Label168.TabIndex = 6
        Me.Label168.Text = "Shutter Counter Max Value"
        '
        'Def_Shutter_1_Counter_MaxValue
        '
        Me.Def_Shutter_1_Counter_MaxValue.Location = New System.Drawing.Point(153, 79)
        Me.Def_Shutter_1_Counter_MaxValue.Name = "Def_Shutter_1_Counter_MaxValue"
        Me.Def_Shutter_1_Counter_MaxValue.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_Counter_MaxValue.TabIndex = 5
        Me.Def_Shutter_1_Counter_MaxValue.Text = "1"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_Counter_MaxValue, "Max shutter position counter value")
        '
        'Def_Shutter_1_Have_Encoder
        '
        Me.Def_Shutter_1_Have_Encoder.AutoSize = True
        Me.Def_Shutter_1_Have_Encoder.Location = New System.Drawing.Point(12, 119)
        Me.Def_Shutter_1_Have_Encoder.Name = "Def_Shutter_1_Have_Encoder"
        Me.Def_Shutter_1_Have_Encoder.Size = New System.Drawing.Size(129, 17)
        Me.Def_Shutter_1_Have_Encoder.TabIndex = 3
        Me.Def_Shutter_1_Have_Encoder.Text = "Shutter have encoder"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_Have_Encoder, "Select this option if your shutter engine have encoder.")
        Me.Def_Shutter_1_Have_Encoder.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Def_Shutter_Open_Only_If_No_Bad_Weather)
        Me.GroupBox5.Controls.Add(Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor)
        Me.GroupBox5.Controls.Add(Me.Def_Shutter_Open_Only_If_No_Rain_Sensor)
        Me.GroupBox5.Controls.Add(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card)
        Me.GroupBox5.Controls.Add(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 139)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(154, 175)
        Me.GroupBox5.TabIndex = 82
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Open/Close shutter when:"
        '
        'Def_Shutter_Open_Only_If_No_Bad_Weather
        '
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.AutoSize = True
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.Location = New System.Drawing.Point(4, 127)
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.Name = "Def_Shutter_Open_Only_If_No_Bad_Weather"
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.Size = New System.Drawing.Size(128, 17)
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.TabIndex = 95
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.Text = "only if Wather is good"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_No_Bad_Weather, "Open shutters only if weather is good." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(no rain, no hi wind, no clouds f" &
    "rom weather station data)")
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather.UseVisualStyleBackColor = True
        '
        'Def_Shutter_Open_Only_If_No_Cloud_Sensor
        '
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.AutoSize = True
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.Location = New System.Drawing.Point(4, 108)
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.Name = "Def_Shutter_Open_Only_If_No_Cloud_Sensor"
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.Size = New System.Drawing.Size(144, 17)
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.TabIndex = 95
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.Text = "only if Cloud sensor is Off"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor, "Open shutters only if " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cloud sensor on card is not active.")
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Shutter_Open_Only_If_No_Rain_Sensor
        '
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.AutoSize = True
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.Location = New System.Drawing.Point(4, 89)
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.Name = "Def_Shutter_Open_Only_If_No_Rain_Sensor"
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.Size = New System.Drawing.Size(139, 17)
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.TabIndex = 95
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.Text = "only if Rain sensor is Off"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_No_Rain_Sensor, "Open shutters only if " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Rain sensor on card is not active.")
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor.UseVisualStyleBackColor = True
        '
        'Def_Shutter_Open_Only_If_Telescope_is_Parked_Card
        '
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.AutoSize = True
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.Location = New System.Drawing.Point(4, 54)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.Name = "Def_Shutter_Open_Only_If_Telescope_is_Parked_Card"
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.Size = New System.Drawing.Size(148, 30)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.TabIndex = 94
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.Text = "telescope is parked " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(TelescopeAtPark sensor)"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card, "Open or Close shutters only if TelescopeAtPark sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on card is activated.")
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card.UseVisualStyleBackColor = True
        '
        'Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM
        '
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.AutoSize = True
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.Location = New System.Drawing.Point(4, 19)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.Name = "Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM"
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.Size = New System.Drawing.Size(130, 30)
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.TabIndex = 94
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.Text = "telescope is parked " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ASCOM atPark state)"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM, "Open or Close shutters only if telescope " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "is on AtPark position (via ASCOM p" &
    "latform)")
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label224)
        Me.GroupBox3.Controls.Add(Me.Label225)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds)
        Me.GroupBox3.Controls.Add(Me.Label223)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_Link_Minimal_Value)
        Me.GroupBox3.Controls.Add(Me.Label157)
        Me.GroupBox3.Controls.Add(Me.Def_Shutter_Powered_By_Cable)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(154, 124)
        Me.GroupBox3.TabIndex = 80
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shutter Config"
        '
        'Label224
        '
        Me.Label224.AutoSize = True
        Me.Label224.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label224.Location = New System.Drawing.Point(34, 83)
        Me.Label224.Name = "Label224"
        Me.Label224.Size = New System.Drawing.Size(13, 13)
        Me.Label224.TabIndex = 29
        Me.Label224.Text = "s"
        '
        'Label225
        '
        Me.Label225.AutoSize = True
        Me.Label225.Location = New System.Drawing.Point(51, 79)
        Me.Label225.Name = "Label225"
        Me.Label225.Size = New System.Drawing.Size(90, 26)
        Me.Label225.TabIndex = 28
        Me.Label225.Text = "Low Shutter Link " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card restart time"
        '
        'Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds
        '
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds.Location = New System.Drawing.Point(4, 79)
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds.Name = "Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds"
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds.Size = New System.Drawing.Size(25, 20)
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds.TabIndex = 27
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds.Text = "300"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds, "Set this value to 0 for disable this function." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Card can restart after lost rad" &
    "io link to shutter part.")
        '
        'Label223
        '
        Me.Label223.AutoSize = True
        Me.Label223.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label223.Location = New System.Drawing.Point(31, 58)
        Me.Label223.Name = "Label223"
        Me.Label223.Size = New System.Drawing.Size(16, 13)
        Me.Label223.TabIndex = 26
        Me.Label223.Text = "%"
        '
        'Def_Shutter_Link_Minimal_Value
        '
        Me.Def_Shutter_Link_Minimal_Value.Location = New System.Drawing.Point(4, 53)
        Me.Def_Shutter_Link_Minimal_Value.Name = "Def_Shutter_Link_Minimal_Value"
        Me.Def_Shutter_Link_Minimal_Value.Size = New System.Drawing.Size(25, 20)
        Me.Def_Shutter_Link_Minimal_Value.TabIndex = 7
        Me.Def_Shutter_Link_Minimal_Value.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Link_Minimal_Value, resources.GetString("Def_Shutter_Link_Minimal_Value.ToolTip"))
        '
        'Label157
        '
        Me.Label157.AutoSize = True
        Me.Label157.Location = New System.Drawing.Point(48, 51)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(100, 26)
        Me.Label157.TabIndex = 6
        Me.Label157.Text = "Shutter Link " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Strenght Min. Value"
        '
        'Def_Shutter_Powered_By_Cable
        '
        Me.Def_Shutter_Powered_By_Cable.AutoSize = True
        Me.Def_Shutter_Powered_By_Cable.Location = New System.Drawing.Point(5, 13)
        Me.Def_Shutter_Powered_By_Cable.Name = "Def_Shutter_Powered_By_Cable"
        Me.Def_Shutter_Powered_By_Cable.Size = New System.Drawing.Size(158, 30)
        Me.Def_Shutter_Powered_By_Cable.TabIndex = 2
        Me.Def_Shutter_Powered_By_Cable.Text = "Shutters powered by cable, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UPS or SlipRing. "
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_Powered_By_Cable, resources.GetString("Def_Shutter_Powered_By_Cable.ToolTip"))
        Me.Def_Shutter_Powered_By_Cable.UseVisualStyleBackColor = True
        '
        'Shutter_20
        '
        Me.Shutter_20.Controls.Add(Me.GroupBox_Shutter_Auto_Close)
        Me.Shutter_20.Location = New System.Drawing.Point(4, 22)
        Me.Shutter_20.Name = "Shutter_20"
        Me.Shutter_20.Padding = New System.Windows.Forms.Padding(3)
        Me.Shutter_20.Size = New System.Drawing.Size(487, 460)
        Me.Shutter_20.TabIndex = 12
        Me.Shutter_20.Text = "Shutter Events"
        Me.Shutter_20.UseVisualStyleBackColor = True
        '
        'Telescope
        '
        Me.Telescope.Controls.Add(Me.GroupBox_Side_Of_Pier_Diagram)
        Me.Telescope.Controls.Add(Me.GroupBox_SiteInfo)
        Me.Telescope.Controls.Add(Me.GroupBox_ParkSensor)
        Me.Telescope.Controls.Add(Me.GroupBox_TelescopeSetup)
        Me.Telescope.Controls.Add(Me.GroupBox_Side_Of_Pier)
        Me.Telescope.Location = New System.Drawing.Point(4, 22)
        Me.Telescope.Name = "Telescope"
        Me.Telescope.Padding = New System.Windows.Forms.Padding(3)
        Me.Telescope.Size = New System.Drawing.Size(487, 460)
        Me.Telescope.TabIndex = 4
        Me.Telescope.Text = "Telescope"
        Me.Telescope.UseVisualStyleBackColor = True
        '
        'GroupBox_Side_Of_Pier_Diagram
        '
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_D)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label188)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label183)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label184)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label187)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label182)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_C)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label186)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label181)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_A)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Label185)
        Me.GroupBox_Side_Of_Pier_Diagram.Controls.Add(Me.Def_SideOfPier_Diagram_Part_B)
        Me.GroupBox_Side_Of_Pier_Diagram.Location = New System.Drawing.Point(227, 312)
        Me.GroupBox_Side_Of_Pier_Diagram.Name = "GroupBox_Side_Of_Pier_Diagram"
        Me.GroupBox_Side_Of_Pier_Diagram.Size = New System.Drawing.Size(189, 143)
        Me.GroupBox_Side_Of_Pier_Diagram.TabIndex = 96
        Me.GroupBox_Side_Of_Pier_Diagram.TabStop = False
        Me.GroupBox_Side_Of_Pier_Diagram.Text = "SideOfPier Diagram"
        '
        'Def_SideOfPier_Diagram_Part_D
        '
        Me.Def_SideOfPier_Diagram_Part_D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Def_SideOfPier_Diagram_Part_D.FormattingEnabled = True
        Me.Def_SideOfPier_Diagram_Part_D.Items.AddRange(New Object() {"E", "W"})
        Me.Def_SideOfPier_Diagram_Part_D.Location = New System.Drawing.Point(55, 80)
        Me.Def_SideOfPier_Diagram_Part_D.Name = "Def_SideOfPier_Diagram_Part_D"
        Me.Def_SideOfPier_Diagram_Part_D.Size = New System.Drawing.Size(37, 21)
        Me.Def_SideOfPier_Diagram_Part_D.TabIndex = 98
        Me.Def_SideOfPier_Diagram_Part_D.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Def_SideOfPier_Diagram_Part_D, "Select SideOfPier for part of the sky")
        '
        'Label188
        '
        Me.Label188.AutoSize = True
        Me.Label188.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label188.Location = New System.Drawing.Point(74, 108)
        Me.Label188.Name = "Label188"
        Me.Label188.Size = New System.Drawing.Size(15, 13)
        Me.Label188.TabIndex = 97
        Me.Label188.Text = "D"
        Me.ToolTip1.SetToolTip(Me.Label188, "Part of the Sky = D")
        '
        'Label183
        '
        Me.Label183.AutoSize = True
        Me.Label183.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label183.ForeColor = System.Drawing.Color.Black
        Me.Label183.Location = New System.Drawing.Point(150, 71)
        Me.Label183.Name = "Label183"
        Me.Label183.Size = New System.Drawing.Size(15, 13)
        Me.Label183.TabIndex = 97
        Me.Label183.Text = "E"
        Me.ToolTip1.SetToolTip(Me.Label183, "East = 90°")
        '
        'Label184
        '
        Me.Label184.AutoSize = True
        Me.Label184.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label184.ForeColor = System.Drawing.Color.Black
        Me.Label184.Location = New System.Drawing.Point(27, 69)
        Me.Label184.Name = "Label184"
        Me.Label184.Size = New System.Drawing.Size(19, 13)
        Me.Label184.TabIndex = 97
        Me.Label184.Text = "W"
        Me.ToolTip1.SetToolTip(Me.Label184, "West=270°")
        '
        'Label187
        '
        Me.Label187.AutoSize = True
        Me.Label187.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label187.Location = New System.Drawing.Point(74, 35)
        Me.Label187.Name = "Label187"
        Me.Label187.Size = New System.Drawing.Size(14, 13)
        Me.Label187.TabIndex = 97
        Me.Label187.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Label187, "Part of the Sky = B")
        '
    End Sub

End Class
