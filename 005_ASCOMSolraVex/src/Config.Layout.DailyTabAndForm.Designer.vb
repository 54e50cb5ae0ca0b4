Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Def_Daily_Finish_On_Time.UseVisualStyleBackColor = True
        Me.Label210.AutoSize = True
        Me.Label210.Location = New System.Drawing.Point(160, 45)
        Me.Label210.Name = "Label210"
        Me.Label210.Size = New System.Drawing.Size(35, 13)
        Me.Label210.TabIndex = 0
        Me.Label210.Text = "Offset"
        Me.Def_Daily_Finish_On_Object_Set_Offset.Location = New System.Drawing.Point(109, 42)
        Me.Def_Daily_Finish_On_Object_Set_Offset.Mask = "00:00"
        Me.Def_Daily_Finish_On_Object_Set_Offset.Name = "Def_Daily_Finish_On_Object_Set_Offset"
        Me.Def_Daily_Finish_On_Object_Set_Offset.Size = New System.Drawing.Size(45, 20)
        Me.Def_Daily_Finish_On_Object_Set_Offset.TabIndex = 0
        Me.Def_Daily_Finish_On_Object_Set_Offset.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Finish_On_Object_Set_Offset, "Add specific hours and minutes to object set")
        Me.Def_Daily_Finish_On_Object_Set_Offset.ValidatingType = GetType(Date)
        Me.Def_Daily_Finish_On_Time_Offset.Location = New System.Drawing.Point(109, 18)
        Me.Def_Daily_Finish_On_Time_Offset.Mask = "00:00"
        Me.Def_Daily_Finish_On_Time_Offset.Name = "Def_Daily_Finish_On_Time_Offset"
        Me.Def_Daily_Finish_On_Time_Offset.Size = New System.Drawing.Size(45, 20)
        Me.Def_Daily_Finish_On_Time_Offset.TabIndex = 0
        Me.Def_Daily_Finish_On_Time_Offset.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Finish_On_Time_Offset, "Daily_Finish script start time ")
        Me.Def_Daily_Finish_On_Time_Offset.ValidatingType = GetType(Date)
        Me.Label215.AutoSize = True
        Me.Label215.Location = New System.Drawing.Point(199, 64)
        Me.Label215.Name = "Label215"
        Me.Label215.Size = New System.Drawing.Size(144, 13)
        Me.Label215.TabIndex = 7
        Me.Label215.Text = "Daily Finish (stop) parameters"
        Me.Label212.AutoSize = True
        Me.Label212.Location = New System.Drawing.Point(4, 64)
        Me.Label212.Name = "Label212"
        Me.Label212.Size = New System.Drawing.Size(110, 13)
        Me.Label212.TabIndex = 7
        Me.Label212.Text = "Daily Start parameters"
        Me.GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Object_Rise)
        Me.GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Time)
        Me.GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_Script_Was_Rised)
        Me.GroupBox_Daily_Start.Controls.Add(Me.Label211)
        Me.GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Object_Rise_Offset)
        Me.GroupBox_Daily_Start.Controls.Add(Me.Def_Daily_Start_On_Time_Offset)
        Me.GroupBox_Daily_Start.Location = New System.Drawing.Point(6, 80)
        Me.GroupBox_Daily_Start.Name = "GroupBox_Daily_Start"
        Me.GroupBox_Daily_Start.Size = New System.Drawing.Size(190, 99)
        Me.GroupBox_Daily_Start.TabIndex = 3
        Me.GroupBox_Daily_Start.TabStop = False
        Me.GroupBox_Daily_Start.Text = "Start"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Daily_Start, "Start Daily_Start on Time " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or on Sun/Moon rise time")
        Me.Def_Daily_Start_On_Object_Rise.AutoSize = True
        Me.Def_Daily_Start_On_Object_Rise.Location = New System.Drawing.Point(6, 44)
        Me.Def_Daily_Start_On_Object_Rise.Name = "Def_Daily_Start_On_Object_Rise"
        Me.Def_Daily_Start_On_Object_Rise.Size = New System.Drawing.Size(91, 17)
        Me.Def_Daily_Start_On_Object_Rise.TabIndex = 8
        Me.Def_Daily_Start_On_Object_Rise.Text = "On object rise"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Start_On_Object_Rise, "Exequte script on object rise")
        Me.Def_Daily_Start_On_Object_Rise.UseVisualStyleBackColor = True
        Me.Def_Daily_Start_On_Time.AutoSize = True
        Me.Def_Daily_Start_On_Time.Location = New System.Drawing.Point(6, 21)
        Me.Def_Daily_Start_On_Time.Name = "Def_Daily_Start_On_Time"
        Me.Def_Daily_Start_On_Time.Size = New System.Drawing.Size(66, 17)
        Me.Def_Daily_Start_On_Time.TabIndex = 8
        Me.Def_Daily_Start_On_Time.Text = "On Time"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Start_On_Time, "Exequte script on selected time")
        Me.Def_Daily_Start_On_Time.UseVisualStyleBackColor = True
        Me.Def_Daily_Start_Script_Was_Rised.AutoSize = True
        Me.Def_Daily_Start_Script_Was_Rised.Location = New System.Drawing.Point(6, 76)
        Me.Def_Daily_Start_Script_Was_Rised.Name = "Def_Daily_Start_Script_Was_Rised"
        Me.Def_Daily_Start_Script_Was_Rised.Size = New System.Drawing.Size(178, 17)
        Me.Def_Daily_Start_Script_Was_Rised.TabIndex = 6
        Me.Def_Daily_Start_Script_Was_Rised.Text = "Daily Start script was rised today"
        Me.Def_Daily_Start_Script_Was_Rised.UseVisualStyleBackColor = True
        Me.Label211.AutoSize = True
        Me.Label211.Location = New System.Drawing.Point(150, 45)
        Me.Label211.Name = "Label211"
        Me.Label211.Size = New System.Drawing.Size(35, 13)
        Me.Label211.TabIndex = 0
        Me.Label211.Text = "Offset"
        Me.Def_Daily_Start_On_Object_Rise_Offset.Location = New System.Drawing.Point(99, 42)
        Me.Def_Daily_Start_On_Object_Rise_Offset.Mask = "00:00"
        Me.Def_Daily_Start_On_Object_Rise_Offset.Name = "Def_Daily_Start_On_Object_Rise_Offset"
        Me.Def_Daily_Start_On_Object_Rise_Offset.Size = New System.Drawing.Size(45, 20)
        Me.Def_Daily_Start_On_Object_Rise_Offset.TabIndex = 0
        Me.Def_Daily_Start_On_Object_Rise_Offset.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Start_On_Object_Rise_Offset, "Add specific hours and minutes to object rise")
        Me.Def_Daily_Start_On_Object_Rise_Offset.ValidatingType = GetType(Date)
        Me.Def_Daily_Start_On_Time_Offset.Location = New System.Drawing.Point(99, 19)
        Me.Def_Daily_Start_On_Time_Offset.Mask = "00:00"
        Me.Def_Daily_Start_On_Time_Offset.Name = "Def_Daily_Start_On_Time_Offset"
        Me.Def_Daily_Start_On_Time_Offset.Size = New System.Drawing.Size(45, 20)
        Me.Def_Daily_Start_On_Time_Offset.TabIndex = 0
        Me.Def_Daily_Start_On_Time_Offset.Text = "0000"
        Me.ToolTip1.SetToolTip(Me.Def_Daily_Start_On_Time_Offset, "Daily_Start script start time ")
        Me.Def_Daily_Start_On_Time_Offset.ValidatingType = GetType(Date)
        Me.Button_Send_Config_To_Card.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Send_Config_To_Card.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Send_Config_To_Card.Location = New System.Drawing.Point(345, 493)
        Me.Button_Send_Config_To_Card.Name = "Button_Send_Config_To_Card"
        Me.Button_Send_Config_To_Card.Size = New System.Drawing.Size(89, 42)
        Me.Button_Send_Config_To_Card.TabIndex = 79
        Me.Button_Send_Config_To_Card.Text = "Send config to card"
        Me.ToolTip1.SetToolTip(Me.Button_Send_Config_To_Card, "This button send a lot of hardvare parameters to the card." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The most important is:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- shutter event fo" &
                "r emergency close parameters" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- card IP password and address" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "- encoder Min/Max values")
        Me.Button_Send_Config_To_Card.UseVisualStyleBackColor = True
        Me.Button_About.Location = New System.Drawing.Point(198, 493)
        Me.Button_About.Name = "Button_About"
        Me.Button_About.Size = New System.Drawing.Size(43, 42)
        Me.Button_About.TabIndex = 78
        Me.Button_About.Text = "About"
        Me.ToolTip1.SetToolTip(Me.Button_About, "About window")
        Me.Button_About.UseVisualStyleBackColor = True
        Me.TextBox1.Location = New System.Drawing.Point(113, 201)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(28, 20)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Text = "8"
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(7, 204)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(37, 13)
        Me.Label48.TabIndex = 7
        Me.Label48.Text = "Free-2"
        Me.TextBox2.Location = New System.Drawing.Point(113, 175)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(28, 20)
        Me.TextBox2.TabIndex = 6
        Me.TextBox2.Text = "7"
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(7, 178)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(37, 13)
        Me.Label49.TabIndex = 7
        Me.Label49.Text = "Free-1"
        Me.TextBox3.Location = New System.Drawing.Point(113, 149)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(28, 20)
        Me.TextBox3.TabIndex = 6
        Me.TextBox3.Text = "6"
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(7, 152)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(65, 13)
        Me.Label50.TabIndex = 7
        Me.Label50.Text = "CCD On/Off"
        Me.TextBox4.Enabled = False
        Me.TextBox4.Location = New System.Drawing.Point(113, 45)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(28, 20)
        Me.TextBox4.TabIndex = 1
        Me.TextBox4.Text = "2"
        Me.TextBox5.Enabled = False
        Me.TextBox5.Location = New System.Drawing.Point(113, 19)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(28, 20)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.Text = "1"
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(7, 22)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(83, 13)
        Me.Label51.TabIndex = 2
        Me.Label51.Text = "Rotation On/Off"
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(7, 48)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(98, 13)
        Me.Label52.TabIndex = 3
        Me.Label52.Text = "Rotation CW/CCW"
        Me.TextBox6.Location = New System.Drawing.Point(113, 123)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(28, 20)
        Me.TextBox6.TabIndex = 4
        Me.TextBox6.Text = "5"
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(7, 126)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(87, 13)
        Me.Label53.TabIndex = 5
        Me.Label53.Text = "Teleskop On/Off"
        Me.TextBox7.Enabled = False
        Me.TextBox7.Location = New System.Drawing.Point(113, 97)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(28, 20)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.Text = "4"
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(7, 100)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(91, 13)
        Me.Label54.TabIndex = 5
        Me.Label54.Text = "Shutter Up/Down"
        Me.TextBox8.Enabled = False
        Me.TextBox8.Location = New System.Drawing.Point(113, 71)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(28, 20)
        Me.TextBox8.TabIndex = 4
        Me.TextBox8.Text = "3"
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(7, 74)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(77, 13)
        Me.Label55.TabIndex = 5
        Me.Label55.Text = "Shutter On/Off"
        Me.PictureBox1.Image = My.Resources.Resources.mivevia_Male
        Me.PictureBox1.Location = New System.Drawing.Point(5, 493)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(173, 43)
        Me.PictureBox1.TabIndex = 67
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "MiveVia Logo :)")
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.AcceptButton = Me.ButtonSaveSettings
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Button_Exit
        Me.ClientSize = New System.Drawing.Size(500, 541)
        Me.Controls.Add(Me.Button_Send_Config_To_Card)
        Me.Controls.Add(Me.Button_About)
        Me.Controls.Add(Me.ConfigTabs)
        Me.Controls.Add(Me.ButtonSaveSettings)
        Me.Controls.Add(Me.Button_Exit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Config"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "ScanFreq"
        Me.Text = "Config"
        Me.TopMost = True
        Me.GroupBox_DomeGeometry.ResumeLayout(False)
        Me.GroupBox_DomeGeometry.PerformLayout()
        Me.GroupBox_SensorsPosition.ResumeLayout(False)
        Me.GroupBox_SensorsPosition.PerformLayout()
        Me.GroupBox_DomeMechanics.ResumeLayout(False)
        Me.GroupBox_ProgramFlow.ResumeLayout(False)
        Me.GroupBox_ProgramFlow.PerformLayout()
        Me.GroupBox_Shutter_Auto_Close.ResumeLayout(False)
        Me.GroupBox_Shutter_Auto_Close.PerformLayout()
        Me.ConfigTabs.ResumeLayout(False)
        Me.CardConfiguration.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.Dome.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox_DomeRotate.ResumeLayout(False)
        Me.GroupBox_DomeRotate.PerformLayout()
        Me.Shutter_10.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Shutter_20.ResumeLayout(False)
        Me.Telescope.ResumeLayout(False)
        Me.GroupBox_Side_Of_Pier_Diagram.ResumeLayout(False)
        Me.GroupBox_Side_Of_Pier_Diagram.PerformLayout()
        Me.GroupBox_SiteInfo.ResumeLayout(False)
        Me.GroupBox_SiteInfo.PerformLayout()
        Me.GroupBox_ParkSensor.ResumeLayout(False)
        Me.GroupBox_ParkSensor.PerformLayout()
        Me.GroupBox_TelescopeSetup.ResumeLayout(False)
        Me.GroupBox_TelescopeSetup.PerformLayout()
        Me.GroupBox_Side_Of_Pier.ResumeLayout(False)
        Me.GroupBox_Side_Of_Pier.PerformLayout()
        Me.Program.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox_Program.ResumeLayout(False)
        Me.GroupBox_Program.PerformLayout()
        Me.GroupBox_AscomBox.ResumeLayout(False)
        Me.GroupBox_AscomBox.PerformLayout()
        Me.GroupBox_MapPoints.ResumeLayout(False)
        Me.GroupBox_MapPoints.PerformLayout()
        Me.GroupBox_ASCOMLogFiles.ResumeLayout(False)
        Me.GroupBox_LogFiles.ResumeLayout(False)
        Me.GroupBox_LogFiles.PerformLayout()
        Me.Active_Heating_Sensors.ResumeLayout(False)
        Me.Active_Heating_Sensors.PerformLayout()
        CType(Me.DataGridView_Thermostates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DomeHeat.ResumeLayout(False)
        Me.GroupBox_Mirror_2_Heater.ResumeLayout(False)
        Me.GroupBox_Mirror_2_Heater.PerformLayout()
        Me.GroupBox_Mirror_1_Heater.ResumeLayout(False)
        Me.GroupBox_Mirror_1_Heater.PerformLayout()
        Me.GroupBox_Heater_Motor_Box.ResumeLayout(False)
        Me.GroupBox_Heater_Motor_Box.PerformLayout()
        Me.GroupBox_Heaters_Edit.ResumeLayout(False)
        Me.GroupBox_Save_Selected_Heater.ResumeLayout(False)
        Me.GroupBox_Select_Heater.ResumeLayout(False)
        Me.GroupBox_Select_Heater.PerformLayout()
        Me.GroupBox_Heater_Parameters.ResumeLayout(False)
        Me.GroupBox_Heater_Parameters.PerformLayout()
        Me.Weather.ResumeLayout(False)
        Me.Cloud_Sensor_Parameters.ResumeLayout(False)
        Me.Cloud_Sensor_Parameters.PerformLayout()
        Me.Weather_Station_Parameters.ResumeLayout(False)
        Me.Weather_Station_Parameters.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox_WeatherStation.ResumeLayout(False)
        Me.GroupBox_WeatherStation.PerformLayout()
        Me.GroupBox_CloudSensor.ResumeLayout(False)
        Me.GroupBox_CloudSensor.PerformLayout()
        Me.WWW.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.Daily.ResumeLayout(False)
        Me.Daily.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox_Daily_Finish.ResumeLayout(False)
        Me.GroupBox_Daily_Finish.PerformLayout()
        Me.GroupBox_Daily_Start.ResumeLayout(False)
        Me.GroupBox_Daily_Start.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
