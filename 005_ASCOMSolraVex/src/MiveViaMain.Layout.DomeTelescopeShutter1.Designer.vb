Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        '
        'ButtonTelescopeHome
        '
        Me.ButtonTelescopeHome.Size = New System.Drawing.Size(43, 21)
        Me.ButtonTelescopeHome.TabIndex = 69
        Me.ButtonTelescopeHome.Text = "Home"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopeHome, "Home Scope")
        Me.ButtonTelescopeHome.UseVisualStyleBackColor = True
        '
        'ButtonTelescopeConnect
        '
        Me.ButtonTelescopeConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopeConnect.ForeColor = System.Drawing.Color.Black
        Me.ButtonTelescopeConnect.Location = New System.Drawing.Point(150, 10)
        Me.ButtonTelescopeConnect.Name = "ButtonTelescopeConnect"
        Me.ButtonTelescopeConnect.Size = New System.Drawing.Size(41, 21)
        Me.ButtonTelescopeConnect.TabIndex = 70
        Me.ButtonTelescopeConnect.Text = "Conn"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopeConnect, "Telescope Connect / Disconnect ")
        Me.ButtonTelescopeConnect.UseVisualStyleBackColor = True
        '
        'TelescopeDec
        '
        Me.TelescopeDec.AutoSize = True
        Me.TelescopeDec.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeDec.ForeColor = System.Drawing.Color.Black
        Me.TelescopeDec.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeDec.Location = New System.Drawing.Point(33, 57)
        Me.TelescopeDec.Name = "TelescopeDec"
        Me.TelescopeDec.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeDec.TabIndex = 64
        Me.TelescopeDec.Text = "---.--.--"
        Me.TelescopeDec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.TelescopeDec, "Telescope DEC position")
        '
        'TelescopeRa
        '
        Me.TelescopeRa.AutoSize = True
        Me.TelescopeRa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeRa.ForeColor = System.Drawing.Color.Black
        Me.TelescopeRa.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeRa.Location = New System.Drawing.Point(33, 44)
        Me.TelescopeRa.Name = "TelescopeRa"
        Me.TelescopeRa.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeRa.TabIndex = 63
        Me.TelescopeRa.Text = "---.--.--"
        Me.TelescopeRa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.TelescopeRa, "Telescope RA position")
        '
        'TelescopeAz
        '
        Me.TelescopeAz.AutoSize = True
        Me.TelescopeAz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeAz.ForeColor = System.Drawing.Color.Black
        Me.TelescopeAz.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeAz.Location = New System.Drawing.Point(33, 31)
        Me.TelescopeAz.Name = "TelescopeAz"
        Me.TelescopeAz.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeAz.TabIndex = 62
        Me.TelescopeAz.Text = "---.--.--"
        Me.TelescopeAz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.TelescopeAz, "Telescope Az position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please remember about set observatory geographical coordinates into " & _
                "the config." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'GroupBox_Dome_Position
        '
        Me.GroupBox_Dome_Position.Controls.Add(Me.PictureBox_Rain)
        Me.GroupBox_Dome_Position.Controls.Add(Me.PictureBox_SkyCondition_Small)
        Me.GroupBox_Dome_Position.Controls.Add(Me.PictureBox_ShutterLink)
        Me.GroupBox_Dome_Position.Controls.Add(Me.Label_AtPark)
        Me.GroupBox_Dome_Position.Controls.Add(Me.Label_AtHome)
        Me.GroupBox_Dome_Position.Controls.Add(Me.CurrentScriptName)
        Me.GroupBox_Dome_Position.Controls.Add(Me.DomeModeLabelSmallSize)
        Me.GroupBox_Dome_Position.Controls.Add(Me.LabelDomeGoToPosition)
        Me.GroupBox_Dome_Position.Controls.Add(Me.LabelDomeGoToInfo)
        Me.GroupBox_Dome_Position.Controls.Add(Me.Label_Wind)
        Me.GroupBox_Dome_Position.Controls.Add(Me.ButtonTopMost)
        Me.GroupBox_Dome_Position.Controls.Add(Me.ButtonMinMaxInterface)
        Me.GroupBox_Dome_Position.Controls.Add(Me.LabelCurrentDomePosition)
        Me.GroupBox_Dome_Position.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox_Dome_Position.Name = "GroupBox_Dome_Position"
        Me.GroupBox_Dome_Position.Size = New System.Drawing.Size(240, 91)
        Me.GroupBox_Dome_Position.TabIndex = 68
        Me.GroupBox_Dome_Position.TabStop = False
        Me.GroupBox_Dome_Position.Text = "Dome Commands and state info"
        '
        'PictureBox_Rain
        '
        Me.PictureBox_Rain.BackColor = System.Drawing.Color.White
        Me.PictureBox_Rain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_Rain.Image = CType(resources.GetObject("PictureBox_Rain.Image"), System.Drawing.Image)
        Me.PictureBox_Rain.Location = New System.Drawing.Point(129, 51)
        Me.PictureBox_Rain.Name = "PictureBox_Rain"
        Me.PictureBox_Rain.Size = New System.Drawing.Size(26, 30)
        Me.PictureBox_Rain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_Rain.TabIndex = 75
        Me.PictureBox_Rain.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_Rain, "Rain sensor info.")
        '
        'PictureBox_SkyCondition_Small
        '
        Me.PictureBox_SkyCondition_Small.BackColor = System.Drawing.Color.White
        Me.PictureBox_SkyCondition_Small.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox_SkyCondition_Small.Image = CType(resources.GetObject("PictureBox_SkyCondition_Small.Image"), System.Drawing.Image)
        Me.PictureBox_SkyCondition_Small.Location = New System.Drawing.Point(158, 51)
        Me.PictureBox_SkyCondition_Small.Name = "PictureBox_SkyCondition_Small"
        Me.PictureBox_SkyCondition_Small.Size = New System.Drawing.Size(43, 30)
        Me.PictureBox_SkyCondition_Small.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SkyCondition_Small.TabIndex = 74
        Me.PictureBox_SkyCondition_Small.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_SkyCondition_Small, "Cloud Sensor state. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click to refresh weather condition.")
        '
        'PictureBox_ShutterLink
        '
        Me.PictureBox_ShutterLink.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.PictureBox_ShutterLink.Location = New System.Drawing.Point(204, 51)
        Me.PictureBox_ShutterLink.Name = "PictureBox_ShutterLink"
        Me.PictureBox_ShutterLink.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox_ShutterLink.TabIndex = 80
        Me.PictureBox_ShutterLink.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_ShutterLink, "Shutter Link value")
        '
        'Label_AtPark
        '
        Me.Label_AtPark.AutoSize = True
        Me.Label_AtPark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_AtPark.ForeColor = System.Drawing.Color.OliveDrab
        Me.Label_AtPark.Location = New System.Drawing.Point(190, 38)
        Me.Label_AtPark.Name = "Label_AtPark"
        Me.Label_AtPark.Size = New System.Drawing.Size(45, 13)
        Me.Label_AtPark.TabIndex = 78
        Me.Label_AtPark.Text = "AtPark"
        Me.Label_AtPark.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_AtPark, "Dome AT Park sensor state")
        Me.Label_AtPark.Visible = False
        '
        'Label_AtHome
        '
        Me.Label_AtHome.AutoSize = True
        Me.Label_AtHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_AtHome.ForeColor = System.Drawing.Color.Maroon
        Me.Label_AtHome.Location = New System.Drawing.Point(184, 25)
        Me.Label_AtHome.Name = "Label_AtHome"
        Me.Label_AtHome.Size = New System.Drawing.Size(51, 13)
        Me.Label_AtHome.TabIndex = 70
        Me.Label_AtHome.Text = "AtHome"
        Me.Label_AtHome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label_AtHome, "Green color indicates the typical state " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the sensor for ASCOM AtHome function." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red" & _
                " color indicates that the AtHome card sensor is active." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On ENC=0 AtHome labe" & _
                "l must be in Red colour")
        Me.Label_AtHome.Visible = False
        '
        'CurrentScriptName
        '
        Me.CurrentScriptName.AutoSize = True
        Me.CurrentScriptName.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CurrentScriptName.ForeColor = System.Drawing.Color.Gray
        Me.CurrentScriptName.Location = New System.Drawing.Point(10, 14)
        Me.CurrentScriptName.Name = "CurrentScriptName"
        Me.CurrentScriptName.Size = New System.Drawing.Size(35, 12)
        Me.CurrentScriptName.TabIndex = 80
        Me.CurrentScriptName.Text = "Script"
        Me.ToolTip1.SetToolTip(Me.CurrentScriptName, "Proccesed Script Line")
        '
        'DomeModeLabelSmallSize
        '
        Me.DomeModeLabelSmallSize.AutoSize = True
        Me.DomeModeLabelSmallSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeModeLabelSmallSize.ForeColor = System.Drawing.Color.Gray
        Me.DomeModeLabelSmallSize.Location = New System.Drawing.Point(9, 68)
        Me.DomeModeLabelSmallSize.Name = "DomeModeLabelSmallSize"
        Me.DomeModeLabelSmallSize.Size = New System.Drawing.Size(53, 15)
        Me.DomeModeLabelSmallSize.TabIndex = 57
        Me.DomeModeLabelSmallSize.Text = "DomeMode"
        Me.DomeModeLabelSmallSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.DomeModeLabelSmallSize, "Current dome mode info")
        Me.DomeModeLabelSmallSize.UseCompatibleTextRendering = True
        Me.DomeModeLabelSmallSize.Visible = False
        '
        'Label_Wind
        '
        Me.Label_Wind.AutoSize = True
        Me.Label_Wind.BackColor = System.Drawing.Color.Transparent
        Me.Label_Wind.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Wind.ForeColor = System.Drawing.Color.Gray
        Me.Label_Wind.Location = New System.Drawing.Point(9, 58)
        Me.Label_Wind.Name = "Label_Wind"
        Me.Label_Wind.Size = New System.Drawing.Size(25, 15)
        Me.Label_Wind.TabIndex = 76
        Me.Label_Wind.Text = "Wind"
        Me.ToolTip1.SetToolTip(Me.Label_Wind, "Quick info about weather")
        Me.Label_Wind.UseCompatibleTextRendering = True
        '
        'ButtonTopMost
        '
        Me.ButtonTopMost.BackgroundImage = CType(resources.GetObject("ButtonTopMost.BackgroundImage"), System.Drawing.Image)
        Me.ButtonTopMost.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonTopMost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonTopMost.Location = New System.Drawing.Point(198, 0)
        Me.ButtonTopMost.Margin = New System.Windows.Forms.Padding(4)
        Me.ButtonTopMost.Name = "ButtonTopMost"
        Me.ButtonTopMost.Padding = New System.Windows.Forms.Padding(3)
        Me.ButtonTopMost.Size = New System.Drawing.Size(16, 16)
        Me.ButtonTopMost.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.ButtonTopMost, "Driver window always On Top - On/Off")
        Me.ButtonTopMost.UseVisualStyleBackColor = True
        '
        'ButtonMinMaxInterface
        '
        Me.ButtonMinMaxInterface.BackgroundImage = CType(resources.GetObject("ButtonMinMaxInterface.BackgroundImage"), System.Drawing.Image)
        Me.ButtonMinMaxInterface.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ButtonMinMaxInterface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonMinMaxInterface.Location = New System.Drawing.Point(216, 0)
        Me.ButtonMinMaxInterface.Margin = New System.Windows.Forms.Padding(5)
        Me.ButtonMinMaxInterface.Name = "ButtonMinMaxInterface"
        Me.ButtonMinMaxInterface.Size = New System.Drawing.Size(16, 16)
        Me.ButtonMinMaxInterface.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.ButtonMinMaxInterface, "Driver window size:  Min/Middle/Max")
        Me.ButtonMinMaxInterface.UseVisualStyleBackColor = True
        '
        'CheckBox_Map_Standard
        '
        Me.CheckBox_Map_Standard.AutoSize = True
        Me.CheckBox_Map_Standard.Location = New System.Drawing.Point(361, 156)
        Me.CheckBox_Map_Standard.Name = "CheckBox_Map_Standard"
        Me.CheckBox_Map_Standard.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Map_Standard.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.CheckBox_Map_Standard, "Use Dome Map or Standard Scope to Dome position algorytm")
        Me.CheckBox_Map_Standard.UseVisualStyleBackColor = True
        '
        'Label_MapPointStatus
        '
        Me.Label_MapPointStatus.AutoSize = True
        Me.Label_MapPointStatus.BackColor = System.Drawing.Color.Transparent
        Me.Label_MapPointStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_MapPointStatus.ForeColor = System.Drawing.Color.Gray
        Me.Label_MapPointStatus.Location = New System.Drawing.Point(378, 156)
        Me.Label_MapPointStatus.Name = "Label_MapPointStatus"
        Me.Label_MapPointStatus.Size = New System.Drawing.Size(24, 12)
        Me.Label_MapPointStatus.TabIndex = 74
        Me.Label_MapPointStatus.Text = "Map"
        Me.ToolTip1.SetToolTip(Me.Label_MapPointStatus, "Dome MapPoints or Standard procedure indicator")
        '
        'GroupBox_Sensors_Dome_Digital
        '
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Label_Emergency_Dome_Flag)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Rain)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Encoder)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Cloudy)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Cloud)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Scope_At_Home)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Dome_At_Home)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_230V)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Open)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Fresh)
        Me.GroupBox_Sensors_Dome_Digital.Controls.Add(Me.Input_Digital_Sensor_Master_Close)
        Me.GroupBox_Sensors_Dome_Digital.Location = New System.Drawing.Point(6, 237)
        Me.GroupBox_Sensors_Dome_Digital.Name = "GroupBox_Sensors_Dome_Digital"
        Me.GroupBox_Sensors_Dome_Digital.Size = New System.Drawing.Size(123, 227)
        Me.GroupBox_Sensors_Dome_Digital.TabIndex = 70
        Me.GroupBox_Sensors_Dome_Digital.TabStop = False
        Me.GroupBox_Sensors_Dome_Digital.Text = "Sensors Dome Dig."
        Me.ToolTip1.SetToolTip(Me.GroupBox_Sensors_Dome_Digital, "Dome digital sensors state")
        '
        'Label_Emergency_Dome_Flag
        '
        Me.Label_Emergency_Dome_Flag.AutoSize = True
        Me.Label_Emergency_Dome_Flag.Location = New System.Drawing.Point(60, 200)
        Me.Label_Emergency_Dome_Flag.Name = "Label_Emergency_Dome_Flag"
        Me.Label_Emergency_Dome_Flag.Size = New System.Drawing.Size(57, 13)
        Me.Label_Emergency_Dome_Flag.TabIndex = 75
        Me.Label_Emergency_Dome_Flag.Text = "Emrg. Flag"
        Me.ToolTip1.SetToolTip(Me.Label_Emergency_Dome_Flag, "Main card emergency flag")
        '
        'Input_Digital_Sensor_Master_Rain
        '
        Me.Input_Digital_Sensor_Master_Rain.AutoSize = True
        Me.Input_Digital_Sensor_Master_Rain.Location = New System.Drawing.Point(9, 79)
        Me.Input_Digital_Sensor_Master_Rain.Name = "Input_Digital_Sensor_Master_Rain"
        Me.Input_Digital_Sensor_Master_Rain.Size = New System.Drawing.Size(84, 17)
        Me.Input_Digital_Sensor_Master_Rain.TabIndex = 74
        Me.Input_Digital_Sensor_Master_Rain.Text = "Rain Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Rain, "Rain sensor state")
        Me.Input_Digital_Sensor_Master_Rain.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Cloudy
        '
        Me.Input_Digital_Sensor_Master_Cloudy.AutoSize = True
        Me.Input_Digital_Sensor_Master_Cloudy.Location = New System.Drawing.Point(9, 119)
        Me.Input_Digital_Sensor_Master_Cloudy.Name = "Input_Digital_Sensor_Master_Cloudy"
        Me.Input_Digital_Sensor_Master_Cloudy.Size = New System.Drawing.Size(94, 17)
        Me.Input_Digital_Sensor_Master_Cloudy.TabIndex = 74
        Me.Input_Digital_Sensor_Master_Cloudy.Text = "Cloudy Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Cloudy, "Cloudy sensor state - base on pirometer cloud sensor")
        Me.Input_Digital_Sensor_Master_Cloudy.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Cloud
        '
        Me.Input_Digital_Sensor_Master_Cloud.AutoSize = True
        Me.Input_Digital_Sensor_Master_Cloud.Location = New System.Drawing.Point(9, 99)
        Me.Input_Digital_Sensor_Master_Cloud.Name = "Input_Digital_Sensor_Master_Cloud"
        Me.Input_Digital_Sensor_Master_Cloud.Size = New System.Drawing.Size(89, 17)
        Me.Input_Digital_Sensor_Master_Cloud.TabIndex = 74
        Me.Input_Digital_Sensor_Master_Cloud.Text = "Cloud Sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Cloud, "Cloud sensor state")
        Me.Input_Digital_Sensor_Master_Cloud.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Scope_At_Home
        '
        Me.Input_Digital_Sensor_Master_Scope_At_Home.AutoSize = True
        Me.Input_Digital_Sensor_Master_Scope_At_Home.Location = New System.Drawing.Point(9, 59)
        Me.Input_Digital_Sensor_Master_Scope_At_Home.Name = "Input_Digital_Sensor_Master_Scope_At_Home"
        Me.Input_Digital_Sensor_Master_Scope_At_Home.Size = New System.Drawing.Size(95, 17)
        Me.Input_Digital_Sensor_Master_Scope_At_Home.TabIndex = 74
        Me.Input_Digital_Sensor_Master_Scope_At_Home.Text = "Scope At Park"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Scope_At_Home, "ScopeAt Home state")
        Me.Input_Digital_Sensor_Master_Scope_At_Home.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_230V
        '
        Me.Input_Digital_Sensor_Master_230V.AutoSize = True
        Me.Input_Digital_Sensor_Master_230V.Location = New System.Drawing.Point(9, 139)
        Me.Input_Digital_Sensor_Master_230V.Name = "Input_Digital_Sensor_Master_230V"
        Me.Input_Digital_Sensor_Master_230V.Size = New System.Drawing.Size(85, 17)
        Me.Input_Digital_Sensor_Master_230V.TabIndex = 73
        Me.Input_Digital_Sensor_Master_230V.Text = "230V sensor"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_230V, "Dome Power failure sensor state")
        Me.Input_Digital_Sensor_Master_230V.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Fresh
        '
        Me.Input_Digital_Sensor_Master_Fresh.AutoSize = True
        Me.Input_Digital_Sensor_Master_Fresh.Location = New System.Drawing.Point(9, 199)
        Me.Input_Digital_Sensor_Master_Fresh.Name = "Input_Digital_Sensor_Master_Fresh"
        Me.Input_Digital_Sensor_Master_Fresh.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Master_Fresh.TabIndex = 38
        Me.Input_Digital_Sensor_Master_Fresh.Text = "Fresh"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Fresh, "Fresh sensor (detect that card was reseted)")
        Me.Input_Digital_Sensor_Master_Fresh.UseVisualStyleBackColor = True
        '
        'Input_Slave_Button_Shutter_Close
        '
        Me.Input_Slave_Button_Shutter_Close.AutoSize = True
        Me.Input_Slave_Button_Shutter_Close.Enabled = False
        Me.Input_Slave_Button_Shutter_Close.Location = New System.Drawing.Point(8, 37)
        Me.Input_Slave_Button_Shutter_Close.Name = "Input_Slave_Button_Shutter_Close"
        Me.Input_Slave_Button_Shutter_Close.Size = New System.Drawing.Size(89, 17)
        Me.Input_Slave_Button_Shutter_Close.TabIndex = 44
        Me.Input_Slave_Button_Shutter_Close.Text = "Shutter Close"
        Me.Input_Slave_Button_Shutter_Close.UseVisualStyleBackColor = True
        '
        'Input_Slave_Button_Shutter_Open
        '
        Me.Input_Slave_Button_Shutter_Open.AutoSize = True
        Me.Input_Slave_Button_Shutter_Open.Enabled = False
        Me.Input_Slave_Button_Shutter_Open.Location = New System.Drawing.Point(8, 19)
        Me.Input_Slave_Button_Shutter_Open.Name = "Input_Slave_Button_Shutter_Open"
        Me.Input_Slave_Button_Shutter_Open.Size = New System.Drawing.Size(89, 17)
        Me.Input_Slave_Button_Shutter_Open.TabIndex = 44
        Me.Input_Slave_Button_Shutter_Open.Text = "Shutter Open"
        Me.Input_Slave_Button_Shutter_Open.UseVisualStyleBackColor = True
        '
        'Input_Main_Button_Dome_CCW
        '
        Me.Input_Main_Button_Dome_CCW.AutoSize = True
        Me.Input_Main_Button_Dome_CCW.Enabled = False
        Me.Input_Main_Button_Dome_CCW.Location = New System.Drawing.Point(6, 36)
        Me.Input_Main_Button_Dome_CCW.Name = "Input_Main_Button_Dome_CCW"
        Me.Input_Main_Button_Dome_CCW.Size = New System.Drawing.Size(51, 17)
        Me.Input_Main_Button_Dome_CCW.TabIndex = 44
        Me.Input_Main_Button_Dome_CCW.Text = "CCW"
        Me.Input_Main_Button_Dome_CCW.UseVisualStyleBackColor = True
        '
        'Input_Main_Button_Dome_CW
        '
        Me.Input_Main_Button_Dome_CW.AutoSize = True
        Me.Input_Main_Button_Dome_CW.Enabled = False
        Me.Input_Main_Button_Dome_CW.Location = New System.Drawing.Point(6, 19)
        Me.Input_Main_Button_Dome_CW.Name = "Input_Main_Button_Dome_CW"
        Me.Input_Main_Button_Dome_CW.Size = New System.Drawing.Size(44, 17)
        Me.Input_Main_Button_Dome_CW.TabIndex = 44
        Me.Input_Main_Button_Dome_CW.Text = "CW"
        Me.Input_Main_Button_Dome_CW.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 50
        Me.ToolTip1.AutoPopDelay = 1000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'CurrentDomeGoToPosition
        '
        Me.CurrentDomeGoToPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.CurrentDomeGoToPosition.FormattingEnabled = True
        Me.CurrentDomeGoToPosition.Items.AddRange(New Object() {"GoTo Scope", "GoTo Home", "Find Home", "Park", "Derotate", "000", "005", "010", "015", "030", "045", "060", "075", "090", "105", "120", "135", "150", "165", "180", "195", "210", "225", "240", "255", "270", "285", "300", "315", "330", "345", "360"})
        Me.CurrentDomeGoToPosition.Location = New System.Drawing.Point(54, 92)
        Me.CurrentDomeGoToPosition.Name = "CurrentDomeGoToPosition"
        Me.CurrentDomeGoToPosition.Size = New System.Drawing.Size(94, 21)
        Me.CurrentDomeGoToPosition.TabIndex = 77
        Me.ToolTip1.SetToolTip(Me.CurrentDomeGoToPosition, "Enter dome GoTo Az angle " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go to Home or Park position")
        '
        'ScriptName
        '
        Me.ScriptName.FormattingEnabled = True
        Me.ScriptName.Items.AddRange(New Object() {"_Script_Sample", "", "My Script 1", "My Script 2", "My Script 3", "", "Driver Start - Post", "Driver End - Pre", "", "Shutter Open-Close OnPowerContacts - Post", "Shutter Lost Connection - Post", "", "Dome Home - Pre", "Dome Home - Post", "Dome FindHome - Pre", "Dome FindHome - Post", "Dome Park - Pre", "Dome Park - Post", "", "Shutter Open - Pre", "Shutter Open - Post", "Shutter Close - Pr" & _
        "e", "Shutter Close - Post", "", "--------", "", "Daily_Start", "Daily_Finish", "", "--------", "", "Close_Shutter_On_Bad_Weather  - Post", "Close_Shutter_On_Cloud_Sensor  - Post", "Close_Shutter_On_Cloudy_Sensor  - Post", "Close_Shutter_On_Internet_Connection_Lost  - Post", "Close_Shutter_On_Low_Dome_Battery  - Post", "Close_Shutter_On_No_Power  - Post", "Close_Shutter_On_Rain_Sensor  - Post", "Close_Shutter_On_Shutter_Open_Too_Long  - Post", "Close_Shutter_On_Time  - Post", "", "--------"})
        Me.ScriptName.Location = New System.Drawing.Point(85, 12)
        Me.ScriptName.Name = "ScriptName"
        Me.ScriptName.Size = New System.Drawing.Size(351, 21)
        Me.ScriptName.TabIndex = 5
        Me.ScriptName.Text = "Select Script"
        Me.ToolTip1.SetToolTip(Me.ScriptName, "Select Script or enter script file name")
        '
        'ScriptRichTextBox
        '
        Me.ScriptRichTextBox.Location = New System.Drawing.Point(85, 39)
        Me.ScriptRichTextBox.Name = "ScriptRichTextBox"
        Me.ScriptRichTextBox.Size = New System.Drawing.Size(351, 359)
        Me.ScriptRichTextBox.TabIndex = 6
        Me.ScriptRichTextBox.Text = ""
        Me.ToolTip1.SetToolTip(Me.ScriptRichTextBox, "Script text")
        '
        'ComboBox_Script_Command
        '
        Me.ComboBox_Script_Command.FormattingEnabled = True
        Me.ComboBox_Script_Command.Location = New System.Drawing.Point(85, 433)
        Me.ComboBox_Script_Command.Name = "ComboBox_Script_Command"
        Me.ComboBox_Script_Command.Size = New System.Drawing.Size(178, 21)
        Me.ComboBox_Script_Command.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.ComboBox_Script_Command, "Select script command")
        '
        'ComboBoxScript_Parameter1
        '
        Me.ComboBoxScript_Parameter1.FormattingEnabled = True
        Me.ComboBoxScript_Parameter1.Items.AddRange(New Object() {"Open", "Close", "Stop", "GoToAltitude", "Scope", "CCD", "Fan", "Light", "Rel_1", "Rel_2", "Rel_3", "Rel_4", "Rel_Shutter_1_Open", "Rel_Shutter_1_Close", "Rel_Shutter_2_Open", "Rel_Shutter_2_Close"})
        Me.ComboBoxScript_Parameter1.Location = New System.Drawing.Point(269, 433)
        Me.ComboBoxScript_Parameter1.Name = "ComboBoxScript_Parameter1"
        Me.ComboBoxScript_Parameter1.Size = New System.Drawing.Size(94, 21)
        Me.ComboBoxScript_Parameter1.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.ComboBoxScript_Parameter1, "Script command parameter")
        '
        'ComboBoxScript_Parameter2
        '
        Me.ComboBoxScript_Parameter2.FormattingEnabled = True
        Me.ComboBoxScript_Parameter2.Items.AddRange(New Object() {"On", "Off"})
        Me.ComboBoxScript_Parameter2.Location = New System.Drawing.Point(369, 433)
        Me.ComboBoxScript_Parameter2.Name = "ComboBoxScript_Parameter2"
        Me.ComboBoxScript_Parameter2.Size = New System.Drawing.Size(65, 21)
        Me.ComboBoxScript_Parameter2.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ComboBoxScript_Parameter2, "Script command parameter")
        '
        'GroupBox_Shutter_1
        '
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label_Shutter_1_Status)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label36)
        Me.GroupBox_Shutter_1.Controls.Add(Me.CheckBox_Shutter_1_Close_Sensor)
        Me.GroupBox_Shutter_1.Controls.Add(Me.CheckBox_Shutter_1_Open_Sensor)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shutter_1_Stop)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shutter_1_Close)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shutter_1_Open)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label_Shutter_1_Counter_MaxValue)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label42)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label38)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shutter_1_Angle_GoTo)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label41)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Shutter_1_Angle_GoTo)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label37)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label_Shutter_1_Counter_Value)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Label_Shutter_1_Counter_Value_In_Degree)
        Me.GroupBox_Shutter_1.Controls.Add(Me.Button_Shutter_1_Counter_Reset)
        Me.GroupBox_Shutter_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.GroupBox_Shutter_1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox_Shutter_1.Name = "GroupBox_Shutter_1"
        Me.GroupBox_Shutter_1.Size = New System.Drawing.Size(156, 172)
        Me.GroupBox_Shutter_1.TabIndex = 75
        Me.GroupBox_Shutter_1.TabStop = False
        Me.GroupBox_Shutter_1.Text = "Shutter 1"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Shutter_1, "Shutter position counters and comands")
        '
        'Label_Shutter_1_Status
        '
        Me.Label_Shutter_1_Status.AutoSize = True
        Me.Label_Shutter_1_Status.Location = New System.Drawing.Point(46, 150)
        Me.Label_Shutter_1_Status.Name = "Label_Shutter_1_Status"
        Me.Label_Shutter_1_Status.Size = New System.Drawing.Size(64, 13)
        Me.Label_Shutter_1_Status.TabIndex = 9
        Me.Label_Shutter_1_Status.Text = "sh_1_status"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Status, "Shutter 1 state")
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(2, 150)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(40, 13)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "Status:"
        '
        'CheckBox_Shutter_1_Close_Sensor
        '
        Me.CheckBox_Shutter_1_Close_Sensor.AutoSize = True
        Me.CheckBox_Shutter_1_Close_Sensor.Enabled = False
        Me.CheckBox_Shutter_1_Close_Sensor.Location = New System.Drawing.Point(5, 131)
        Me.CheckBox_Shutter_1_Close_Sensor.Name = "CheckBox_Shutter_1_Close_Sensor"
        Me.CheckBox_Shutter_1_Close_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_1_Close_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_1_Close_Sensor.Text = "Close Sensor 1"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_1_Close_Sensor, "Shutter 1 Close Sensor state")
        Me.CheckBox_Shutter_1_Close_Sensor.UseVisualStyleBackColor = True
        '
        'CheckBox_Shutter_1_Open_Sensor
        '
        Me.CheckBox_Shutter_1_Open_Sensor.AutoSize = True
        Me.CheckBox_Shutter_1_Open_Sensor.Enabled = False
        Me.CheckBox_Shutter_1_Open_Sensor.Location = New System.Drawing.Point(6, 110)
        Me.CheckBox_Shutter_1_Open_Sensor.Name = "CheckBox_Shutter_1_Open_Sensor"
        Me.CheckBox_Shutter_1_Open_Sensor.Size = New System.Drawing.Size(97, 17)
        Me.CheckBox_Shutter_1_Open_Sensor.TabIndex = 7
        Me.CheckBox_Shutter_1_Open_Sensor.Text = "Open Sensor 1"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Shutter_1_Open_Sensor, "Shutter 1 Open Sensor state")
        Me.CheckBox_Shutter_1_Open_Sensor.UseVisualStyleBackColor = True
        '
        'Button_Shutter_1_Stop
        '
        Me.Button_Shutter_1_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Stop.Location = New System.Drawing.Point(99, 35)
        Me.Button_Shutter_1_Stop.Name = "Button_Shutter_1_Stop"
        Me.Button_Shutter_1_Stop.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_1_Stop.TabIndex = 6
        Me.Button_Shutter_1_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Stop, "Shutter 1 Stop")
        Me.Button_Shutter_1_Stop.UseVisualStyleBackColor = True
        '
        'Button_Shutter_1_Close
        '
        Me.Button_Shutter_1_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Close.Location = New System.Drawing.Point(99, 59)
        Me.Button_Shutter_1_Close.Name = "Button_Shutter_1_Close"
        Me.Button_Shutter_1_Close.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_1_Close.TabIndex = 6
        Me.Button_Shutter_1_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Close, "Shutter 1 Close")
        Me.Button_Shutter_1_Close.UseVisualStyleBackColor = True
        '
        'Button_Shutter_1_Open
        '
        Me.Button_Shutter_1_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Open.Location = New System.Drawing.Point(99, 11)
        Me.Button_Shutter_1_Open.Name = "Button_Shutter_1_Open"
        Me.Button_Shutter_1_Open.Size = New System.Drawing.Size(50, 23)
        Me.Button_Shutter_1_Open.TabIndex = 5
        Me.Button_Shutter_1_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Open, "Shutter 1 Open")
        Me.Button_Shutter_1_Open.UseVisualStyleBackColor = True
        '
        'Label_Shutter_1_Counter_MaxValue
        '
        Me.Label_Shutter_1_Counter_MaxValue.AutoSize = True
        Me.Label_Shutter_1_Counter_MaxValue.Location = New System.Drawing.Point(62, 45)
        Me.Label_Shutter_1_Counter_MaxValue.Name = "Label_Shutter_1_Counter_MaxValue"
        Me.Label_Shutter_1_Counter_MaxValue.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_MaxValue.TabIndex = 1
        Me.Label_Shutter_1_Counter_MaxValue.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_MaxValue, "Max Shutter 1 Counter value in clk.")
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(6, 86)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 13)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "GoTo"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 46)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(30, 13)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Max."
        '
        'Button_Shutter_1_Angle_GoTo
        '
        Me.Button_Shutter_1_Angle_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Angle_GoTo.Location = New System.Drawing.Point(99, 83)
        Me.Button_Shutter_1_Angle_GoTo.Name = "Button_Shutter_1_Angle_GoTo"
        Me.Button_Shutter_1_Angle_GoTo.Size = New System.Drawing.Size(50, 22)
        Me.Button_Shutter_1_Angle_GoTo.TabIndex = 3
        Me.Button_Shutter_1_Angle_GoTo.Text = "GoTo" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Angle_GoTo, "Move shutter 1 to selected Angle")
        Me.Button_Shutter_1_Angle_GoTo.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(5, 30)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(42, 13)
        Me.Label41.TabIndex = 0
        Me.Label41.Text = "Degree"
        '
        'Shutter_1_Angle_GoTo
        '
        Me.Shutter_1_Angle_GoTo.Location = New System.Drawing.Point(66, 84)
        Me.Shutter_1_Angle_GoTo.Name = "Shutter_1_Angle_GoTo"
        Me.Shutter_1_Angle_GoTo.Size = New System.Drawing.Size(28, 20)
        Me.Shutter_1_Angle_GoTo.TabIndex = 4
        Me.Shutter_1_Angle_GoTo.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Shutter_1_Angle_GoTo, "Shutter 1 GoTo Angle")
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(50, 13)
        Me.Label37.TabIndex = 0
        Me.Label37.Text = "Curr. Clk."
        '
        'Label_Shutter_1_Counter_Value
        '
        Me.Label_Shutter_1_Counter_Value.AutoSize = True
        Me.Label_Shutter_1_Counter_Value.Location = New System.Drawing.Point(62, 16)
        Me.Label_Shutter_1_Counter_Value.Name = "Label_Shutter_1_Counter_Value"
        Me.Label_Shutter_1_Counter_Value.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_Value.TabIndex = 1
        Me.Label_Shutter_1_Counter_Value.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_Value, "Current shutter 1 counter value in clk.")
        '
        'Label_Shutter_1_Counter_Value_In_Degree
        '
        Me.Label_Shutter_1_Counter_Value_In_Degree.AutoSize = True
        Me.Label_Shutter_1_Counter_Value_In_Degree.Location = New System.Drawing.Point(62, 30)
        Me.Label_Shutter_1_Counter_Value_In_Degree.Name = "Label_Shutter_1_Counter_Value_In_Degree"
        Me.Label_Shutter_1_Counter_Value_In_Degree.Size = New System.Drawing.Size(31, 13)
        Me.Label_Shutter_1_Counter_Value_In_Degree.TabIndex = 1
        Me.Label_Shutter_1_Counter_Value_In_Degree.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Counter_Value_In_Degree, "Current Shutter 1 Position in degree")
        '
        'Button_Shutter_1_Counter_Reset
        '
        Me.Button_Shutter_1_Counter_Reset.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Shutter_1_Counter_Reset.Location = New System.Drawing.Point(9, 59)
        Me.Button_Shutter_1_Counter_Reset.Name = "Button_Shutter_1_Counter_Reset"
        Me.Button_Shutter_1_Counter_Reset.Size = New System.Drawing.Size(85, 22)
        Me.Button_Shutter_1_Counter_Reset.TabIndex = 2
        Me.Button_Shutter_1_Counter_Reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Button_Shutter_1_Counter_Reset, "Reset Shutter 1 counters")
        Me.Button_Shutter_1_Counter_Reset.UseVisualStyleBackColor = True
        '
        'Label_Shutter_1_Position_In_Degree
        '
        Me.Label_Shutter_1_Position_In_Degree.AutoSize = True
        Me.Label_Shutter_1_Position_In_Degree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_1_Position_In_Degree.Location = New System.Drawing.Point(1, 21)
        Me.Label_Shutter_1_Position_In_Degree.Name = "Label_Shutter_1_Position_In_Degree"
        Me.Label_Shutter_1_Position_In_Degree.Size = New System.Drawing.Size(15, 9)
        Me.Label_Shutter_1_Position_In_Degree.TabIndex = 76
        Me.Label_Shutter_1_Position_In_Degree.Text = "90"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_Position_In_Degree, "Shutter 1 Position in Degree")
        '
        'Label_Shutter_2_Position_In_Degree
        '
        Me.Label_Shutter_2_Position_In_Degree.AutoSize = True
        Me.Label_Shutter_2_Position_In_Degree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_2_Position_In_Degree.Location = New System.Drawing.Point(1, 45)
        Me.Label_Shutter_2_Position_In_Degree.Name = "Label_Shutter_2_Position_In_Degree"
        Me.Label_Shutter_2_Position_In_Degree.Size = New System.Drawing.Size(15, 9)
        Me.Label_Shutter_2_Position_In_Degree.TabIndex = 76
        Me.Label_Shutter_2_Position_In_Degree.Text = "90"
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_2_Position_In_Degree, "Shutter 2 Position in Degree")
        '
        'Oposite_Position
        '
        Me.Oposite_Position.AutoSize = True
        Me.Oposite_Position.Location = New System.Drawing.Point(254, 155)
        Me.Oposite_Position.Name = "Oposite_Position"
        Me.Oposite_Position.Size = New System.Drawing.Size(92, 17)
        Me.Oposite_Position.TabIndex = 77
        Me.Oposite_Position.Text = "Opposite Pos."
        Me.ToolTip1.SetToolTip(Me.Oposite_Position, "Invert North-South" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(dome_position=dome_position + 180 degree)")
        Me.Oposite_Position.UseVisualStyleBackColor = True
        '
        'ButtonWindSync
        '
        Me.ButtonWindSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonWindSync.ForeColor = System.Drawing.Color.Black
        Me.ButtonWindSync.Location = New System.Drawing.Point(6, 61)
        Me.ButtonWindSync.Name = "ButtonWindSync"
        Me.ButtonWindSync.Size = New System.Drawing.Size(69, 23)
        Me.ButtonWindSync.TabIndex = 78
        Me.ButtonWindSync.Text = "Wind OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonWindSync, "Sync dome with wind direction")
        Me.ButtonWindSync.UseVisualStyleBackColor = True
        '
        'Button_ENC_GoTo
        '
        Me.Button_ENC_GoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ENC_GoTo.ForeColor = System.Drawing.Color.Black
        Me.Button_ENC_GoTo.Location = New System.Drawing.Point(6, 118)
        Me.Button_ENC_GoTo.Name = "Button_ENC_GoTo"
        Me.Button_ENC_GoTo.Size = New System.Drawing.Size(71, 23)
        Me.Button_ENC_GoTo.TabIndex = 78
        Me.Button_ENC_GoTo.Text = "ENC. GoTo"
        Me.ToolTip1.SetToolTip(Me.Button_ENC_GoTo, "Go to encoder position" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "described on the right" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Hi precision GoTo" & _
                " with one encoder thick)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "----" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can also use relative ENC. " & _
                "GoTo like:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5+ or 3- thick from current position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Button_ENC_GoTo.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Close
        '
        Me.Button_ASCOM_Shutter_Close.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Close.ForeColor = System.Drawing.Color.Maroon
        Me.Button_ASCOM_Shutter_Close.Location = New System.Drawing.Point(54, 62)
        Me.Button_ASCOM_Shutter_Close.Name = "Button_ASCOM_Shutter_Close"
        Me.Button_ASCOM_Shutter_Close.Size = New System.Drawing.Size(47, 23)
        Me.Button_ASCOM_Shutter_Close.TabIndex = 2
        Me.Button_ASCOM_Shutter_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Close, "Close dome shutters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(with ASCOM script)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Button_ASCOM_Shutter_Close.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Stop
        '
        Me.Button_ASCOM_Shutter_Stop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Stop.ForeColor = System.Drawing.Color.Navy
        Me.Button_ASCOM_Shutter_Stop.Location = New System.Drawing.Point(54, 38)
        Me.Button_ASCOM_Shutter_Stop.Name = "Button_ASCOM_Shutter_Stop"
        Me.Button_ASCOM_Shutter_Stop.Size = New System.Drawing.Size(47, 23)
        Me.Button_ASCOM_Shutter_Stop.TabIndex = 54
        Me.Button_ASCOM_Shutter_Stop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Stop, "Stop shutters and rotation." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This button also clear commands queue.")
        Me.Button_ASCOM_Shutter_Stop.UseVisualStyleBackColor = True
        '
        'Button_ASCOM_Shutter_Open
        '
        Me.Button_ASCOM_Shutter_Open.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_ASCOM_Shutter_Open.ForeColor = System.Drawing.Color.Maroon
        Me.Button_ASCOM_Shutter_Open.Location = New System.Drawing.Point(54, 14)
        Me.Button_ASCOM_Shutter_Open.Name = "Button_ASCOM_Shutter_Open"
        Me.Button_ASCOM_Shutter_Open.Size = New System.Drawing.Size(47, 23)
        Me.Button_ASCOM_Shutter_Open.TabIndex = 1
        Me.Button_ASCOM_Shutter_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Button_ASCOM_Shutter_Open, "Open dome shutters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(with ASCOM script)")
        Me.Button_ASCOM_Shutter_Open.UseVisualStyleBackColor = True
        '
        'Button_Weather_Protect
        '
        Me.Button_Weather_Protect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_Weather_Protect.ForeColor = System.Drawing.Color.Black
        Me.Button_Weather_Protect.Location = New System.Drawing.Point(418, 12)
        Me.Button_Weather_Protect.Name = "Button_Weather_Protect"
        Me.Button_Weather_Protect.Size = New System.Drawing.Size(69, 34)
        Me.Button_Weather_Protect.TabIndex = 78
        Me.Button_Weather_Protect.Text = "Weather Protect OFF"
        Me.ToolTip1.SetToolTip(Me.Button_Weather_Protect, "Protect dome on bad weather condition." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This function use weather statio" & _
                "n info" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for disable open shutter function" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and turn on Wind Sync mode " & _
                Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when wind speed is to high.")
        Me.Button_Weather_Protect.UseVisualStyleBackColor = True
        '
        'GoTo_Encoder_Value
        '
        Me.GoTo_Encoder_Value.Location = New System.Drawing.Point(83, 121)
        Me.GoTo_Encoder_Value.Name = "GoTo_Encoder_Value"
        Me.GoTo_Encoder_Value.Size = New System.Drawing.Size(65, 20)
        Me.GoTo_Encoder_Value.TabIndex = 79
        Me.GoTo_Encoder_Value.Text = "0"
        Me.ToolTip1.SetToolTip(Me.GoTo_Encoder_Value, "Enc GoTo value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "On Enc=0 dome must have Shutter Link =100%, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and shutter must have a power")
        '
        'ButtonScript_Save
        '
        Me.ButtonScript_Save.Location = New System.Drawing.Point(4, 39)
        Me.ButtonScript_Save.Name = "ButtonScript_Save"
        Me.ButtonScript_Save.Size = New System.Drawing.Size(77, 24)
        Me.ButtonScript_Save.TabIndex = 7
        Me.ButtonScript_Save.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.ButtonScript_Save, "Save Script to file")
        Me.ButtonScript_Save.UseVisualStyleBackColor = True
        '
        'Button_ScriptClear
        '
        Me.Button_ScriptClear.Location = New System.Drawing.Point(4, 98)
        Me.Button_ScriptClear.Name = "Button_ScriptClear"
        Me.Button_ScriptClear.Size = New System.Drawing.Size(76, 24)
        Me.Button_ScriptClear.TabIndex = 4
        Me.Button_ScriptClear.Text = "Script Clear"
        Me.ToolTip1.SetToolTip(Me.Button_ScriptClear, "Cleaar Script Text")
        Me.Button_ScriptClear.UseVisualStyleBackColor = True
        '
        'Button_Script_Run
        '
        Me.Button_Script_Run.Location = New System.Drawing.Point(3, 69)
        Me.Button_Script_Run.Name = "Button_Script_Run"
        Me.Button_Script_Run.Size = New System.Drawing.Size(76, 23)
        Me.Button_Script_Run.TabIndex = 0
        Me.Button_Script_Run.Text = "Run Script"
        Me.ToolTip1.SetToolTip(Me.Button_Script_Run, "Run Script")
        Me.Button_Script_Run.UseVisualStyleBackColor = True
        '
        'ButtonScript_Load
        '
        Me.ButtonScript_Load.Location = New System.Drawing.Point(3, 128)
        Me.ButtonScript_Load.Name = "ButtonScript_Load"
        Me.ButtonScript_Load.Size = New System.Drawing.Size(77, 24)
        Me.ButtonScript_Load.TabIndex = 80
        Me.ButtonScript_Load.Text = "Load"
        Me.ToolTip1.SetToolTip(Me.ButtonScript_Load, "Load script (entered/selected)")
        Me.ButtonScript_Load.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Input_Sensor_ASCOM_Connected)
        Me.GroupBox14.Controls.Add(Me.Label_ASCOM_Shutter_Status)
        Me.GroupBox14.Controls.Add(Me.Input_Sensor_ASCOM_AtPark)
        Me.GroupBox14.Controls.Add(Me.Input_Sensor_ASCOM_AtHome)
        Me.GroupBox14.Controls.Add(Me.Input_Sensor_ASCOM_Slaved)
        Me.GroupBox14.Controls.Add(Me.Input_Sensor_ASCOM_Sleving)
        Me.GroupBox14.Location = New System.Drawing.Point(341, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(145, 140)
        Me.GroupBox14.TabIndex = 71
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Ascom Dome"
        Me.ToolTip1.SetToolTip(Me.GroupBox14, "ASCOM sensors")
        '
        'Input_Sensor_ASCOM_Connected
        '
        Me.Input_Sensor_ASCOM_Connected.AutoSize = True
        Me.Input_Sensor_ASCOM_Connected.Location = New System.Drawing.Point(7, 20)
        Me.Input_Sensor_ASCOM_Connected.Name = "Input_Sensor_ASCOM_Connected"
        Me.Input_Sensor_ASCOM_Connected.Size = New System.Drawing.Size(78, 17)
        Me.Input_Sensor_ASCOM_Connected.TabIndex = 5
        Me.Input_Sensor_ASCOM_Connected.Text = "Connected"
        Me.Input_Sensor_ASCOM_Connected.UseVisualStyleBackColor = True
        '
        'Label_ASCOM_Shutter_Status
        '
        Me.Label_ASCOM_Shutter_Status.AutoSize = True
        Me.Label_ASCOM_Shutter_Status.Location = New System.Drawing.Point(4, 120)
        Me.Label_ASCOM_Shutter_Status.Name = "Label_ASCOM_Shutter_Status"
        Me.Label_ASCOM_Shutter_Status.Size = New System.Drawing.Size(44, 13)
        Me.Label_ASCOM_Shutter_Status.TabIndex = 4
        Me.Label_ASCOM_Shutter_Status.Text = "Shutter:"
        '
        'Input_Sensor_ASCOM_AtPark
        '
        Me.Input_Sensor_ASCOM_AtPark.AutoSize = True
        Me.Input_Sensor_ASCOM_AtPark.Location = New System.Drawing.Point(7, 100)
        Me.Input_Sensor_ASCOM_AtPark.Name = "Input_Sensor_ASCOM_AtPark"
        Me.Input_Sensor_ASCOM_AtPark.Size = New System.Drawing.Size(58, 17)
        Me.Input_Sensor_ASCOM_AtPark.TabIndex = 3
        Me.Input_Sensor_ASCOM_AtPark.Text = "AtPark"
        Me.Input_Sensor_ASCOM_AtPark.UseVisualStyleBackColor = True
        '
        'Input_Sensor_ASCOM_AtHome
        '
        Me.Input_Sensor_ASCOM_AtHome.AutoSize = True
        Me.Input_Sensor_ASCOM_AtHome.Location = New System.Drawing.Point(7, 80)
        Me.Input_Sensor_ASCOM_AtHome.Name = "Input_Sensor_ASCOM_AtHome"
        Me.Input_Sensor_ASCOM_AtHome.Size = New System.Drawing.Size(64, 17)
        Me.Input_Sensor_ASCOM_AtHome.TabIndex = 2
        Me.Input_Sensor_ASCOM_AtHome.Text = "AtHome"
        Me.Input_Sensor_ASCOM_AtHome.UseVisualStyleBackColor = True
        '
        'Input_Sensor_ASCOM_Slaved
        '
        Me.Input_Sensor_ASCOM_Slaved.AutoSize = True
        Me.Input_Sensor_ASCOM_Slaved.Location = New System.Drawing.Point(7, 60)
        Me.Input_Sensor_ASCOM_Slaved.Name = "Input_Sensor_ASCOM_Slaved"
        Me.Input_Sensor_ASCOM_Slaved.Size = New System.Drawing.Size(59, 17)
        Me.Input_Sensor_ASCOM_Slaved.TabIndex = 1
        Me.Input_Sensor_ASCOM_Slaved.Text = "Slaved"
        Me.Input_Sensor_ASCOM_Slaved.UseVisualStyleBackColor = True
        '
        'Input_Sensor_ASCOM_Sleving
        '
        Me.Input_Sensor_ASCOM_Sleving.AutoSize = True
        Me.Input_Sensor_ASCOM_Sleving.Location = New System.Drawing.Point(7, 40)
        Me.Input_Sensor_ASCOM_Sleving.Name = "Input_Sensor_ASCOM_Sleving"
        Me.Input_Sensor_ASCOM_Sleving.Size = New System.Drawing.Size(63, 17)
        Me.Input_Sensor_ASCOM_Sleving.TabIndex = 0
        Me.Input_Sensor_ASCOM_Sleving.Text = "Slewing"
        Me.Input_Sensor_ASCOM_Sleving.UseVisualStyleBackColor = True
        '
        'StatusStrip
        '
        Me.StatusStrip.BackColor = System.Drawing.Color.Gainsboro
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.S_Label_Dome_Counter_Rotate, Me.S_Label_Dome_Command_Progress, Me.S_Label_Dome_Status_progress, Me.S_Label_Scope_Status, Me.S_Label_FTP_Status, Me.S_Label_Error})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 520)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(669, 22)
        Me.StatusStrip.TabIndex = 78
        Me.StatusStrip.Text = "StatusStrip1"
        Me.ToolTip1.SetToolTip(Me.StatusStrip, "Status Line")
        '
        'S_Label_Dome_Counter_Rotate
        '
        Me.S_Label_Dome_Counter_Rotate.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Counter_Rotate.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Counter_Rotate.Name = "S_Label_Dome_Counter_Rotate"
        Me.S_Label_Dome_Counter_Rotate.Size = New System.Drawing.Size(57, 17)
        Me.S_Label_Dome_Counter_Rotate.Text = "DomeRot"
        Me.S_Label_Dome_Counter_Rotate.ToolTipText = "Dome Rotate Counter"
        '
        'S_Label_Dome_Command_Progress
        '
        Me.S_Label_Dome_Command_Progress.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Command_Progress.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Command_Progress.Name = "S_Label_Dome_Command_Progress"
        Me.S_Label_Dome_Command_Progress.Size = New System.Drawing.Size(65, 17)
        Me.S_Label_Dome_Command_Progress.Text = "DomeCmd"
        Me.S_Label_Dome_Command_Progress.ToolTipText = "Dome Commands Loop Counter"
        '
        'S_Label_Dome_Status_progress
        '
        Me.S_Label_Dome_Status_progress.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Dome_Status_progress.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Dome_Status_progress.Name = "S_Label_Dome_Status_progress"
        Me.S_Label_Dome_Status_progress.Size = New System.Drawing.Size(54, 17)
        Me.S_Label_Dome_Status_progress.Text = "DomeSts"
        Me.S_Label_Dome_Status_progress.ToolTipText = "Dome Status Read Counter"
        '
        'S_Label_Scope_Status
        '
        Me.S_Label_Scope_Status.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Scope_Status.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Scope_Status.Name = "S_Label_Scope_Status"
        Me.S_Label_Scope_Status.Size = New System.Drawing.Size(39, 17)
        Me.S_Label_Scope_Status.Text = "Scope"
        Me.S_Label_Scope_Status.ToolTipText = "Telescope state loop counter"
        '
        'S_Label_FTP_Status
        '
        Me.S_Label_FTP_Status.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_FTP_Status.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_FTP_Status.Name = "S_Label_FTP_Status"
        Me.S_Label_FTP_Status.Size = New System.Drawing.Size(26, 17)
        Me.S_Label_FTP_Status.Text = "FTP"
        Me.S_Label_FTP_Status.ToolTipText = "Last FTP Action"
        '
        'S_Label_Error
        '
        Me.S_Label_Error.BackColor = System.Drawing.Color.Transparent
        Me.S_Label_Error.ForeColor = System.Drawing.Color.Gray
        Me.S_Label_Error.Name = "S_Label_Error"
        Me.S_Label_Error.Size = New System.Drawing.Size(21, 17)
        Me.S_Label_Error.Text = "Err"
        Me.S_Label_Error.ToolTipText = "Last Driver/Card Error info." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Double click for reset."
        '
        'GroupBox_Sensors_Dome_Analog
        '
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label1)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label32)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label31)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label30)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label46)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label7)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label8)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label27)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label26)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label25)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label45)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label9)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label43)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.label23)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_B_Bar)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_H_Hig)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_P_Sen)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Enc)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Vcc)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Pt100)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Volt)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_P_Amb)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_H_Th)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Ow4)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Ow3)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Ow2)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Ow1)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_B_Th)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Input_Analog_Sensor_Master_T_Pcb)
        Me.GroupBox_Sensors_Dome_Analog.Controls.Add(Me.Label40)
        Me.GroupBox_Sensors_Dome_Analog.Location = New System.Drawing.Point(135, 237)
        Me.GroupBox_Sensors_Dome_Analog.Name = "GroupBox_Sensors_Dome_Analog"
        Me.GroupBox_Sensors_Dome_Analog.Size = New System.Drawing.Size(200, 227)
        Me.GroupBox_Sensors_Dome_Analog.TabIndex = 76
        Me.GroupBox_Sensors_Dome_Analog.TabStop = False
        Me.GroupBox_Sensors_Dome_Analog.Text = "Sensors Dome Analog"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Sensors_Dome_Analog, "Dome analog sensors state")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
    End Sub

End Class
