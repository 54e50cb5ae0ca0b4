Imports System
Imports System.Windows.Forms
Imports ZedGraph


Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents Shutter_1_Angle_GoTo As System.Windows.Forms.TextBox
    Friend WithEvents Button_Shutter_1_Angle_GoTo As System.Windows.Forms.Button
    Friend WithEvents Label_Shutter_1_Counter_Value_In_Degree As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents ASCOMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox_Shutter_1_Relays As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label_Mode As System.Windows.Forms.Label
    Friend WithEvents Button_Restart_Card As System.Windows.Forms.Button
    Friend WithEvents Label_WeatherStationData As System.Windows.Forms.Label
    Friend WithEvents Scope_Pier_Side As System.Windows.Forms.Label
    Friend WithEvents Label_DomeRadar As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem_Scripts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_RotateLimits As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_MapPoint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VersionHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox_ShutterLink As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents S_Label_FTP_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Error As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Counter_Rotate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Command_Progress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Dome_Status_progress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents S_Label_Scope_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ButtonScript_Load As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Input_Slave_Button_Shutter_Close As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Slave_Button_Shutter_Open As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Main_Button_Dome_CCW As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Main_Button_Dome_CW As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Dome_Card_Buttons As System.Windows.Forms.GroupBox
    Friend WithEvents Input_Slave_Button_Light As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Slave_Button_Power_Reset As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Main_Button_Telescope As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Main_Button_Power_Reset As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Program_Button_Telescope_Sync As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Program_Button_Wind_Sync As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Program_Button_Weather_Protect As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage_Buttons As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Internal_Sensors As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView_Sensors As System.Windows.Forms.DataGridView
    Friend WithEvents Relay_Heating_Main_Box As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Heating_Main_Motor As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Heating_Shutter_Box As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Heating_Shutter_PWM1 As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Heating_Shutter_Motor As System.Windows.Forms.CheckBox
    Friend WithEvents Relay_Heating_Main_PWM1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox_Sync As System.Windows.Forms.GroupBox
    Friend WithEvents Input_Program_Button_Track_Sky As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Slave_Button_Fan As System.Windows.Forms.CheckBox
    Friend WithEvents Input_Main_Button_CCD As System.Windows.Forms.CheckBox
    Friend WithEvents ico_Main_Reset As System.Windows.Forms.PictureBox
    Friend WithEvents ico_Slave_Reset As System.Windows.Forms.PictureBox
End Class
