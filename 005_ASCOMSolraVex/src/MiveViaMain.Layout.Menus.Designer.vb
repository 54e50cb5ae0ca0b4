Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        Me.CCWToolStripMenuItem.Text = "CCW"
        Me.CWToolStripMenuItem.Name = "CWToolStripMenuItem"
        Me.CWToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CWToolStripMenuItem.Text = "CW"
        Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
        Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.GoToToolStripMenuItem.Text = "GoTo"
        Me.HomeToolStripMenuItem.Name = "HomeToolStripMenuItem"
        Me.HomeToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.HomeToolStripMenuItem.Text = "Home"
        Me.ParkToolStripMenuItem.Name = "ParkToolStripMenuItem"
        Me.ParkToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.ParkToolStripMenuItem.Text = "Park"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(166, 6)
        Me.DomeStopToolStripMenuItem.Name = "DomeStopToolStripMenuItem"
        Me.DomeStopToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DomeStopToolStripMenuItem.Text = "Stop"
        Me.ShutterToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShutterOnToolStripMenuItem, Me.ShutterOffToolStripMenuItem, Me.ToolStripSeparator5, Me.ShutterStopToolStripMenuItem})
        Me.ShutterToolStripMenuItem.Name = "ShutterToolStripMenuItem"
        Me.ShutterToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ShutterToolStripMenuItem.Text = "Shutter"
        Me.ShutterOnToolStripMenuItem.Name = "ShutterOnToolStripMenuItem"
        Me.ShutterOnToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterOnToolStripMenuItem.Text = "On"
        Me.ShutterOffToolStripMenuItem.Name = "ShutterOffToolStripMenuItem"
        Me.ShutterOffToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterOffToolStripMenuItem.Text = "Off"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(97, 6)
        Me.ShutterStopToolStripMenuItem.Name = "ShutterStopToolStripMenuItem"
        Me.ShutterStopToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.ShutterStopToolStripMenuItem.Text = "Stop"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(170, 6)
        Me.ToolStripMenuOnOffAll.Name = "ToolStripMenuOnOffAll"
        Me.ToolStripMenuOnOffAll.Size = New System.Drawing.Size(173, 22)
        Me.ToolStripMenuOnOffAll.Text = "On/Off All Relays"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(170, 6)
        Me.ConfigToolStripMenuItem.Name = "ConfigToolStripMenuItem"
        Me.ConfigToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConfigToolStripMenuItem.Text = "Config"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(170, 6)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_How_To_Upgrade, Me.ToolStripMenuItem_Firmware, Me.HelpToolStripMenuItem1, Me.ToolStripSeparator10, Me.ToolStripMenuItem_ScopeSync, Me.ToolStripMenuItem_RotateLimits, Me.ToolStripMenuItem_Scripts, Me.ToolStripMenuItem_MapPoint, Me.ToolStripMenuItem_Home_Sensor_Adjustment, Me.ToolStripSeparator2, Me.ToolStripMenuItem_Card_Manual, Me.ToolStripMenuItem_Card_Commands_Manual, Me.ToolStripSeparator8, Me.ASCOMToolStripMenuItem, Me.MiveViaToolStripMenuItem, Me.ToolStripSeparator9, Me.VersionHistoryToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(45, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        Me.ToolStripMenuItem_How_To_Upgrade.Name = "ToolStripMenuItem_How_To_Upgrade"
        Me.ToolStripMenuItem_How_To_Upgrade.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_How_To_Upgrade.Text = "How to upgrade the driver"
        Me.ToolStripMenuItem_Firmware.Name = "ToolStripMenuItem_Firmware"
        Me.ToolStripMenuItem_Firmware.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_Firmware.Text = "How to upgrade Card Firmware "
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(272, 22)
        Me.HelpToolStripMenuItem1.Text = "Driver Manual"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(269, 6)
        Me.ToolStripMenuItem_ScopeSync.Name = "ToolStripMenuItem_ScopeSync"
        Me.ToolStripMenuItem_ScopeSync.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_ScopeSync.Text = "Scope to Dome Position Sync Help"
        Me.ToolStripMenuItem_RotateLimits.Name = "ToolStripMenuItem_RotateLimits"
        Me.ToolStripMenuItem_RotateLimits.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_RotateLimits.Text = "Rotate Limits Help"
        Me.ToolStripMenuItem_Scripts.Name = "ToolStripMenuItem_Scripts"
        Me.ToolStripMenuItem_Scripts.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_Scripts.Text = "Scripts Guide"
        Me.ToolStripMenuItem_MapPoint.Name = "ToolStripMenuItem_MapPoint"
        Me.ToolStripMenuItem_MapPoint.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_MapPoint.Text = "MapPoint Help"
        Me.ToolStripMenuItem_Home_Sensor_Adjustment.Name = "ToolStripMenuItem_Home_Sensor_Adjustment"
        Me.ToolStripMenuItem_Home_Sensor_Adjustment.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_Home_Sensor_Adjustment.Text = "Home Sensor Adjustment"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(269, 6)
        Me.ToolStripMenuItem_Card_Manual.Name = "ToolStripMenuItem_Card_Manual"
        Me.ToolStripMenuItem_Card_Manual.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_Card_Manual.Text = "Card Manual"
        Me.ToolStripMenuItem_Card_Commands_Manual.Name = "ToolStripMenuItem_Card_Commands_Manual"
        Me.ToolStripMenuItem_Card_Commands_Manual.Size = New System.Drawing.Size(272, 22)
        Me.ToolStripMenuItem_Card_Commands_Manual.Text = "Low Level Card Commands Manual"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(269, 6)
        Me.ASCOMToolStripMenuItem.Name = "ASCOMToolStripMenuItem"
        Me.ASCOMToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.ASCOMToolStripMenuItem.Text = "ASCOM WebSite"
        Me.MiveViaToolStripMenuItem.Name = "MiveViaToolStripMenuItem"
        Me.MiveViaToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.MiveViaToolStripMenuItem.Text = "MiveVia Web Site"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(269, 6)
        Me.VersionHistoryToolStripMenuItem.Name = "VersionHistoryToolStripMenuItem"
        Me.VersionHistoryToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.VersionHistoryToolStripMenuItem.Text = "Version History"
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(272, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(669, 542)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Main_Tab)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MiveViaMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ToolTip1.SetToolTip(Me, "LCD display on/Off")
        Me.GroupBox_Dome_Action.ResumeLayout(False)
        Me.GroupBox_Dome_Action.PerformLayout()
        Me.GroupBox_Telescope_Position.ResumeLayout(False)
        Me.GroupBox_Telescope_Position.PerformLayout()
        Me.GroupBox_Dome_Position.ResumeLayout(False)
        Me.GroupBox_Dome_Position.PerformLayout()
        CType(Me.PictureBox_Rain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SkyCondition_Small, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_ShutterLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Sensors_Dome_Digital.ResumeLayout(False)
        Me.GroupBox_Sensors_Dome_Digital.PerformLayout()
        Me.GroupBox_Shutter_1.ResumeLayout(False)
        Me.GroupBox_Shutter_1.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox_Sensors_Dome_Analog.ResumeLayout(False)
        Me.GroupBox_Sensors_Dome_Analog.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.ico_Slave_Reset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Slave_Pwm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Slave_Fan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Slave_Pwm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Slave_Box_Heater, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Slave_Motor_Heater, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Slave_Light, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Main_Reset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Main_Box_Heater, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Main_Motor_Heater, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Main_Pwm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Main_Telescope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ico_Main_Pwm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ico_Main_CCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Radar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_DomeImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Driver_Buttons.ResumeLayout(False)
        Me.GroupBox_Driver_Buttons.PerformLayout()
        Me.GroupBoxShutter_Card_Buttons.ResumeLayout(False)
        Me.GroupBoxShutter_Card_Buttons.PerformLayout()
        Me.GroupBox_Dome_Card_Buttons.ResumeLayout(False)
        Me.GroupBox_Dome_Card_Buttons.PerformLayout()
        Me.GroupBox_Shutter_1_Relays.ResumeLayout(False)
        Me.GroupBox_Shutter_1_Relays.PerformLayout()
        Me.GroupBox_Dome_Rotate_Relays.ResumeLayout(False)
        Me.GroupBox_Dome_Rotate_Relays.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.PictureBox_CurrentSkyImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SkyCondition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_Sensors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Main_Tab.ResumeLayout(False)
        Me.TabPage_Main.ResumeLayout(False)
        Me.TabPage_Main.PerformLayout()
        Me.GroupBox_Relays_Shutter.ResumeLayout(False)
        Me.GroupBox_Command_Monitor.ResumeLayout(False)
        Me.GroupBox_Driver.ResumeLayout(False)
        Me.GroupBox_Relays_Dome.ResumeLayout(False)
        Me.GroupBox_Sync.ResumeLayout(False)
        Me.GroupBox_Dome_State.ResumeLayout(False)
        Me.GroupBox_Dome_State.PerformLayout()
        Me.GroupBox_Dome_Command.ResumeLayout(False)
        Me.GroupBox_Dome_Command.PerformLayout()
        Me.TabPage_Shutters.ResumeLayout(False)
        Me.TabPage_Shutters.PerformLayout()
        Me.GroupBox_Shutter_3.ResumeLayout(False)
        Me.GroupBox_Shutter_3.PerformLayout()
        Me.GroupBox_Shutter_2.ResumeLayout(False)
        Me.GroupBox_Shutter_2.PerformLayout()
        Me.TabPage_Sensors.ResumeLayout(False)
        Me.TabPage_Sensors.PerformLayout()
        Me.GroupBox_IsSafe.ResumeLayout(False)
        Me.GroupBox_IsSafe.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox_Shutter_1_Sensors.ResumeLayout(False)
        Me.GroupBox_Shutter_1_Sensors.PerformLayout()
        Me.GroupBox_Shutter_3_Sensors.ResumeLayout(False)
        Me.GroupBox_Shutter_3_Sensors.PerformLayout()
        Me.GroupBox_Shutter_2_Sensors.ResumeLayout(False)
        Me.GroupBox_Shutter_2_Sensors.PerformLayout()
        Me.TabPage_Relays.ResumeLayout(False)
        Me.TabPage_Buttons.ResumeLayout(False)
        Me.TabPage_Script.ResumeLayout(False)
        Me.TabPage_Script.PerformLayout()
        Me.TabPage_Weather.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage_Internal_Sensors.ResumeLayout(False)
        Me.TabPage_Graph.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
