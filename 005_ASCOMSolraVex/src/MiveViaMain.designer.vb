Partial Class MiveViaMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiveViaMain))
        Me.ButtonCW = New System.Windows.Forms.Button()
        Me.ButtonCCW = New System.Windows.Forms.Button()
        Me.ButtonSyncScope = New System.Windows.Forms.Button()
        Me.TelescopeAlt = New System.Windows.Forms.Label()
        Me.LabelCurrentDomePosition = New System.Windows.Forms.Label()
        Me.ButtonGoTo = New System.Windows.Forms.Button()
        Me.DomeMoveDirection = New System.Windows.Forms.Label()
        Me.button_Config = New System.Windows.Forms.Button()
        Me.Input_Digital_Sensor_Master_Close = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Open = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Dome_At_Home = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Encoder = New System.Windows.Forms.CheckBox()
        Me.ButtonSkyTrack = New System.Windows.Forms.Button()
        Me.DomeActionLabel = New System.Windows.Forms.Label()
        Me.Label_Shutter_1_State_Txt = New System.Windows.Forms.Label()
        Me.LabelDomeGoToPosition = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelDomeGoToInfo = New System.Windows.Forms.Label()
        Me.GroupBox_Dome_Action = New System.Windows.Forms.GroupBox()
        Me.Button_LCD = New System.Windows.Forms.Button()
        Me.Button_Restart_Card = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label_Mode = New System.Windows.Forms.Label()
        Me.GroupBox_Telescope_Position = New System.Windows.Forms.GroupBox()
        Me.Scope_Pier_Side = New System.Windows.Forms.Label()
        Me.Button_DomeMap = New System.Windows.Forms.Button()
        Me.Telescope_Status = New System.Windows.Forms.Label()
        Me.ButtonTelescopePark = New System.Windows.Forms.Button()
        Me.ButtonTelescopeHome = New System.Windows.Forms.Button()
        Me.ButtonTelescopeConnect = New System.Windows.Forms.Button()
        Me.TelescopeDec = New System.Windows.Forms.Label()
        Me.TelescopeRa = New System.Windows.Forms.Label()
        Me.TelescopeAz = New System.Windows.Forms.Label()
        Me.GroupBox_Dome_Position = New System.Windows.Forms.GroupBox()
        Me.PictureBox_Rain = New System.Windows.Forms.PictureBox()
        Me.PictureBox_SkyCondition_Small = New System.Windows.Forms.PictureBox()
        Me.PictureBox_ShutterLink = New System.Windows.Forms.PictureBox()
        Me.Label_AtPark = New System.Windows.Forms.Label()
        Me.Label_AtHome = New System.Windows.Forms.Label()
        Me.CurrentScriptName = New System.Windows.Forms.Label()
        Me.DomeModeLabelSmallSize = New System.Windows.Forms.Label()
        Me.Label_Wind = New System.Windows.Forms.Label()
        Me.ButtonTopMost = New System.Windows.Forms.Button()
        Me.ButtonMinMaxInterface = New System.Windows.Forms.Button()
        Me.CheckBox_Map_Standard = New System.Windows.Forms.CheckBox()
        Me.Label_MapPointStatus = New System.Windows.Forms.Label()
        Me.GroupBox_Sensors_Dome_Digital = New System.Windows.Forms.GroupBox()
        Me.Label_Emergency_Dome_Flag = New System.Windows.Forms.Label()
        Me.Input_Digital_Sensor_Master_Rain = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Cloudy = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Cloud = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Scope_At_Home = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_230V = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Master_Fresh = New System.Windows.Forms.CheckBox()
        Me.Input_Slave_Button_Shutter_Close = New System.Windows.Forms.CheckBox()
        Me.Input_Slave_Button_Shutter_Open = New System.Windows.Forms.CheckBox()
        Me.Input_Main_Button_Dome_CCW = New System.Windows.Forms.CheckBox()
        Me.Input_Main_Button_Dome_CW = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CurrentDomeGoToPosition = New System.Windows.Forms.ComboBox()
        Me.ScriptName = New System.Windows.Forms.ComboBox()
        Me.ScriptRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.ComboBox_Script_Command = New System.Windows.Forms.ComboBox()
        Me.ComboBoxScript_Parameter1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxScript_Parameter2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox_Shutter_1 = New System.Windows.Forms.GroupBox()
        Me.Label_Shutter_1_Status = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CheckBox_Shutter_1_Close_Sensor = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_1_Open_Sensor = New System.Windows.Forms.CheckBox()
        Me.Button_Shutter_1_Stop = New System.Windows.Forms.Button()
        Me.Button_Shutter_1_Close = New System.Windows.Forms.Button()
        Me.Button_Shutter_1_Open = New System.Windows.Forms.Button()
        Me.Label_Shutter_1_Counter_MaxValue = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Button_Shutter_1_Angle_GoTo = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Shutter_1_Angle_GoTo = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label_Shutter_1_Counter_Value = New System.Windows.Forms.Label()
        Me.Label_Shutter_1_Counter_Value_In_Degree = New System.Windows.Forms.Label()
        Me.Button_Shutter_1_Counter_Reset = New System.Windows.Forms.Button()
        Me.Label_Shutter_1_Position_In_Degree = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_Position_In_Degree = New System.Windows.Forms.Label()
        Me.Oposite_Position = New System.Windows.Forms.CheckBox()
        Me.ButtonWindSync = New System.Windows.Forms.Button()
        Me.Button_ENC_GoTo = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Close = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Stop = New System.Windows.Forms.Button()
        Me.Button_ASCOM_Shutter_Open = New System.Windows.Forms.Button()
        Me.Button_Weather_Protect = New System.Windows.Forms.Button()
        Me.GoTo_Encoder_Value = New System.Windows.Forms.TextBox()
        Me.ButtonScript_Save = New System.Windows.Forms.Button()
        Me.Button_ScriptClear = New System.Windows.Forms.Button()
        Me.Button_Script_Run = New System.Windows.Forms.Button()
        Me.ButtonScript_Load = New System.Windows.Forms.Button()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Input_Sensor_ASCOM_Connected = New System.Windows.Forms.CheckBox()
        Me.Label_ASCOM_Shutter_Status = New System.Windows.Forms.Label()
        Me.Input_Sensor_ASCOM_AtPark = New System.Windows.Forms.CheckBox()
        Me.Input_Sensor_ASCOM_AtHome = New System.Windows.Forms.CheckBox()
        Me.Input_Sensor_ASCOM_Slaved = New System.Windows.Forms.CheckBox()
        Me.Input_Sensor_ASCOM_Sleving = New System.Windows.Forms.CheckBox()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.S_Label_Dome_Counter_Rotate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Dome_Command_Progress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Dome_Status_progress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Scope_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_FTP_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.S_Label_Error = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox_Sensors_Dome_Analog = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.label32 = New System.Windows.Forms.Label()
        Me.label31 = New System.Windows.Forms.Label()
        Me.label30 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.label27 = New System.Windows.Forms.Label()
        Me.label26 = New System.Windows.Forms.Label()
        Me.label25 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.label23 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_B_Bar = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_H_Hig = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_P_Sen = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Enc = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Vcc = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Pt100 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Volt = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_P_Amb = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_H_Th = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Ow4 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Ow3 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Ow2 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Ow1 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_B_Th = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Master_T_Pcb = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label_Emergency_Shutter_Flag = New System.Windows.Forms.Label()
        Me.Input_Digital_Sensor_Slave_Rain = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Encoder = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Cloudy = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Cloud = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Scope_At_Home = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Dome_At_Home = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_230V = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Open = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Fresh = New System.Windows.Forms.CheckBox()
        Me.Input_Digital_Sensor_Slave_Close = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_B_Bar = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_H_Hig = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_P_Sen = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Enc = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Vcc = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Pt100 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Volt = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_P_Amb = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_H_Th = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Ow4 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Ow3 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Ow2 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Ow1 = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_B_Th = New System.Windows.Forms.Label()
        Me.Input_Analog_Sensor_Slave_T_Pcb = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.ListBox_Command_Monitor = New System.Windows.Forms.ListBox()
        Me.Label_Shutter_3_Status = New System.Windows.Forms.Label()
        Me.CheckBox_Shutter_3_Close_Sensor = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_3_Open_Sensor = New System.Windows.Forms.CheckBox()
        Me.Button_Shutter_3_Stop = New System.Windows.Forms.Button()
        Me.Button_Shutter_3_Close = New System.Windows.Forms.Button()
        Me.Button_Shutter_3_Open = New System.Windows.Forms.Button()
        Me.Button_Shutter_3_Angle_GoTo = New System.Windows.Forms.Button()
        Me.Shutter_3_Angle_GoTo = New System.Windows.Forms.TextBox()
        Me.Button_Shutter_3_Counter_Reset = New System.Windows.Forms.Button()
        Me.Label_Shutter_2_Status = New System.Windows.Forms.Label()
        Me.CheckBox_Shutter_2_Close_Sensor = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_2_Open_Sensor = New System.Windows.Forms.CheckBox()
        Me.Button_Shutter_2_Stop = New System.Windows.Forms.Button()
        Me.Button_Shutter_2_Close = New System.Windows.Forms.Button()
        Me.Button_Shutter_2_Open = New System.Windows.Forms.Button()
        Me.Button_Shutter_2_Angle_GoTo = New System.Windows.Forms.Button()
        Me.Shutter_2_Angle_GoTo = New System.Windows.Forms.TextBox()
        Me.Button_Shutter_2_Counter_Reset = New System.Windows.Forms.Button()
        Me.Label_Shutter_3_Position_In_Degree = New System.Windows.Forms.Label()
        Me.ico_Slave_Reset = New System.Windows.Forms.PictureBox()
        Me.ico_Slave_Pwm2 = New System.Windows.Forms.PictureBox()
        Me.Ico_Slave_Fan = New System.Windows.Forms.PictureBox()
        Me.ico_Slave_Pwm1 = New System.Windows.Forms.PictureBox()
        Me.ico_Slave_Box_Heater = New System.Windows.Forms.PictureBox()
        Me.ico_Slave_Motor_Heater = New System.Windows.Forms.PictureBox()
        Me.Ico_Slave_Light = New System.Windows.Forms.PictureBox()
        Me.ico_Main_Reset = New System.Windows.Forms.PictureBox()
        Me.ico_Main_Box_Heater = New System.Windows.Forms.PictureBox()
        Me.ico_Main_Motor_Heater = New System.Windows.Forms.PictureBox()
        Me.ico_Main_Pwm1 = New System.Windows.Forms.PictureBox()
        Me.Ico_Main_Telescope = New System.Windows.Forms.PictureBox()
        Me.ico_Main_Pwm2 = New System.Windows.Forms.PictureBox()
        Me.Ico_Main_CCD = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Radar = New System.Windows.Forms.PictureBox()
        Me.PictureBox_DomeImage = New System.Windows.Forms.PictureBox()
        Me.GroupBox_Driver_Buttons = New System.Windows.Forms.GroupBox()
        Me.Input_Program_Button_Track_Sky = New System.Windows.Forms.CheckBox()
        Me.Input_Program_Button_Weather_Protect = New System.Windows.Forms.CheckBox()
        Me.Input_Program_Button_Wind_Sync = New System.Windows.Forms.CheckBox()
        Me.Input_Program_Button_Telescope_Sync = New System.Windows.Forms.CheckBox()
        Me.GroupBoxShutter_Card_Buttons = New System.Windows.Forms.GroupBox()
        Me.Input_Slave_Button_Power_Reset = New System.Windows.Forms.CheckBox()
        Me.Input_Slave_Button_Light = New System.Windows.Forms.CheckBox()
        Me.Input_Slave_Button_Fan = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Dome_Card_Buttons = New System.Windows.Forms.GroupBox()
        Me.Input_Main_Button_CCD = New System.Windows.Forms.CheckBox()
        Me.Input_Main_Button_Telescope = New System.Windows.Forms.CheckBox()
        Me.Input_Main_Button_Power_Reset = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Shutter_1_Relays = New System.Windows.Forms.GroupBox()
        Me.Button_PWM_Shutter_2_Set = New System.Windows.Forms.Button()
        Me.Relay_Heating_Shutter_PWM2 = New System.Windows.Forms.CheckBox()
        Me.Button_PWM_Shutter_1_Set = New System.Windows.Forms.Button()
        Me.Relay_Heating_Shutter_PWM1 = New System.Windows.Forms.CheckBox()
        Me.Pwm_Shutter_2 = New PWM_Control.PWM()
        Me.Relay_Heating_Shutter_Box = New System.Windows.Forms.CheckBox()
        Me.Pwm_Shutter_1 = New PWM_Control.PWM()
        Me.Relay_Heating_Shutter_Motor = New System.Windows.Forms.CheckBox()
        Me.Relay_Light = New System.Windows.Forms.CheckBox()
        Me.Relay_Fan = New System.Windows.Forms.CheckBox()
        Me.Relay_Power_Reset_Shutter = New System.Windows.Forms.CheckBox()
        Me.Relay_Shutter_1_Close = New System.Windows.Forms.CheckBox()
        Me.Relay_Shutter_1_Open = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Dome_Rotate_Relays = New System.Windows.Forms.GroupBox()
        Me.Button_PWM_Dome_2_Set = New System.Windows.Forms.Button()
        Me.Relay_Heating_Main_Motor = New System.Windows.Forms.CheckBox()
        Me.Button_PWM_Dome_1_Set = New System.Windows.Forms.Button()
        Me.Relay_Heating_Main_PWM2 = New System.Windows.Forms.CheckBox()
        Me.Pwm_Dome_2 = New PWM_Control.PWM()
        Me.Relay_Heating_Main_PWM1 = New System.Windows.Forms.CheckBox()
        Me.Pwm_Dome_1 = New PWM_Control.PWM()
        Me.Relay_Heating_Main_Box = New System.Windows.Forms.CheckBox()
        Me.Relay_CCD = New System.Windows.Forms.CheckBox()
        Me.Relay_Scope = New System.Windows.Forms.CheckBox()
        Me.Relay_Power_Reset_Dome = New System.Windows.Forms.CheckBox()
        Me.Relay_Dome_CCW = New System.Windows.Forms.CheckBox()
        Me.Relay_Dome_CW = New System.Windows.Forms.CheckBox()
        Me.Button_Add_Line = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label_DayNightSensorStatus = New System.Windows.Forms.Label()
        Me.Label_CloudSensorData = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label_SwitchStatus = New System.Windows.Forms.Label()
        Me.Label_WindSensorStatus = New System.Windows.Forms.Label()
        Me.Label_RainSensorStatus = New System.Windows.Forms.Label()
        Me.Label_CloudSensorStatus = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label_Allow_Open_Shutter = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label_HW_Solar_Radiation = New System.Windows.Forms.Label()
        Me.Label_Hw_Rain = New System.Windows.Forms.Label()
        Me.Label_WeatherStationData = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label_Hw_Preassure = New System.Windows.Forms.Label()
        Me.Label_Hw_Dew_Point = New System.Windows.Forms.Label()
        Me.Label_Hw_Outdor_Hum = New System.Windows.Forms.Label()
        Me.Label_HW_Indor_Hum = New System.Windows.Forms.Label()
        Me.Label_Hw_OutDor_Temp = New System.Windows.Forms.Label()
        Me.Label_HW_Indor_Temp = New System.Windows.Forms.Label()
        Me.Label_HW_WindDirection = New System.Windows.Forms.Label()
        Me.Label_HW_WindGust = New System.Windows.Forms.Label()
        Me.Label_HW_WindSpid = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PictureBox_CurrentSkyImage = New System.Windows.Forms.PictureBox()
        Me.ProgressBar_GoToBadWeatherCounter = New System.Windows.Forms.ProgressBar()
        Me.PictureBox_SkyCondition = New System.Windows.Forms.PictureBox()
        Me.DataGridView_Sensors = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Zgc = New ZedGraph.ZedGraphControl()
        Me.Label_Open_Sequence = New System.Windows.Forms.Label()
        Me.Label_Close_Sequence = New System.Windows.Forms.Label()
        Me.Button_Clean_Command_List = New System.Windows.Forms.Button()
        Me.Button_CloudSensor_Statistic = New System.Windows.Forms.Button()
        Me.stat_Log_From = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Stat_H_A = New System.Windows.Forms.Label()
        Me.Stat_H_N = New System.Windows.Forms.Label()
        Me.Stat_H_D = New System.Windows.Forms.Label()
        Me.Stat_D_A = New System.Windows.Forms.Label()
        Me.Stat_D_N = New System.Windows.Forms.Label()
        Me.Stat_D_D = New System.Windows.Forms.Label()
        Me.Stat_W_A = New System.Windows.Forms.Label()
        Me.Stat_M_A = New System.Windows.Forms.Label()
        Me.Stat_W_N = New System.Windows.Forms.Label()
        Me.Stat_M_N = New System.Windows.Forms.Label()
        Me.Stat_Y_A = New System.Windows.Forms.Label()
        Me.Stat_W_D = New System.Windows.Forms.Label()
        Me.Stat_Y_N = New System.Windows.Forms.Label()
        Me.Stat_G_A = New System.Windows.Forms.Label()
        Me.Stat_M_D = New System.Windows.Forms.Label()
        Me.Stat_G_N = New System.Windows.Forms.Label()
        Me.Stat_Y_D = New System.Windows.Forms.Label()
        Me.Stat_G_D = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Button_Clear_Graph = New System.Windows.Forms.Button()
        Me.Main_Tab = New System.Windows.Forms.TabControl()
        Me.TabPage_Main = New System.Windows.Forms.TabPage()
        Me.GroupBox_Relays_Shutter = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Command_Monitor = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Driver = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Relays_Dome = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Sync = New System.Windows.Forms.GroupBox()
        Me.GroupBox_Dome_State = New System.Windows.Forms.GroupBox()
        Me.Label_DomeRadar = New System.Windows.Forms.Label()
        Me.GroupBox_Dome_Command = New System.Windows.Forms.GroupBox()
        Me.TabPage_Shutters = New System.Windows.Forms.TabPage()
        Me.GroupBox_Shutter_3 = New System.Windows.Forms.GroupBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label_Shutter_3_Counter_MaxValue = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label_Shutter_3_Counter_Value = New System.Windows.Forms.Label()
        Me.Label_Shutter_3_Counter_Value_In_Degree = New System.Windows.Forms.Label()
        Me.GroupBox_Shutter_2 = New System.Windows.Forms.GroupBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_Counter_MaxValue = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_Counter_Value = New System.Windows.Forms.Label()
        Me.Label_Shutter_2_Counter_Value_In_Degree = New System.Windows.Forms.Label()
        Me.TabPage_Sensors = New System.Windows.Forms.TabPage()
        Me.GroupBox_IsSafe = New System.Windows.Forms.GroupBox()
        Me.CheckBox_isSafe = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Input_Sensor_Clamshell_Connected = New System.Windows.Forms.CheckBox()
        Me.Input_Sensor_Slave_Connected = New System.Windows.Forms.CheckBox()
        Me.Input_Sensor_Master_Connected = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Shutter_1_Sensors = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Shutter_1_Open_Sensors = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_1_Close_Sensors = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Shutter_3_Sensors = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Shutter_3_Open_Sensors = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_3_Close_Sensors = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Shutter_2_Sensors = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Shutter_2_Open_Sensors = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Shutter_2_Close_Sensors = New System.Windows.Forms.CheckBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TabPage_Relays = New System.Windows.Forms.TabPage()
        Me.TabPage_Buttons = New System.Windows.Forms.TabPage()
        Me.TabPage_Script = New System.Windows.Forms.TabPage()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TabPage_Weather = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label_sqmVal = New System.Windows.Forms.Label()
        Me.TabPage_Internal_Sensors = New System.Windows.Forms.TabPage()
        Me.TabPage_Graph = New System.Windows.Forms.TabPage()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SyncWithScopeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CCWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DomeStopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutterOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShutterStopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuOnOffAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConfigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_How_To_Upgrade = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Firmware = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_ScopeSync = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_RotateLimits = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Scripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MapPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Home_Sensor_Adjustment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_Card_Manual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Card_Commands_Manual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ASCOMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiveViaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.VersionHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox_Dome_Action.SuspendLayout()
        Me.GroupBox_Telescope_Position.SuspendLayout()
        Me.GroupBox_Dome_Position.SuspendLayout()
        CType(Me.PictureBox_Rain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SkyCondition_Small, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_ShutterLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Sensors_Dome_Digital.SuspendLayout()
        Me.GroupBox_Shutter_1.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox_Sensors_Dome_Analog.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ico_Slave_Reset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Slave_Pwm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Slave_Fan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Slave_Pwm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Slave_Box_Heater, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Slave_Motor_Heater, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Slave_Light, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Main_Reset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Main_Box_Heater, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Main_Motor_Heater, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Main_Pwm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Main_Telescope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ico_Main_Pwm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ico_Main_CCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Radar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_DomeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Driver_Buttons.SuspendLayout()
        Me.GroupBoxShutter_Card_Buttons.SuspendLayout()
        Me.GroupBox_Dome_Card_Buttons.SuspendLayout()
        Me.GroupBox_Shutter_1_Relays.SuspendLayout()
        Me.GroupBox_Dome_Rotate_Relays.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.PictureBox_CurrentSkyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SkyCondition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_Sensors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.Main_Tab.SuspendLayout()
        Me.TabPage_Main.SuspendLayout()
        Me.GroupBox_Relays_Shutter.SuspendLayout()
        Me.GroupBox_Command_Monitor.SuspendLayout()
        Me.GroupBox_Driver.SuspendLayout()
        Me.GroupBox_Relays_Dome.SuspendLayout()
        Me.GroupBox_Sync.SuspendLayout()
        Me.GroupBox_Dome_State.SuspendLayout()
        Me.GroupBox_Dome_Command.SuspendLayout()
        Me.TabPage_Shutters.SuspendLayout()
        Me.GroupBox_Shutter_3.SuspendLayout()
        Me.GroupBox_Shutter_2.SuspendLayout()
        Me.TabPage_Sensors.SuspendLayout()
        Me.GroupBox_IsSafe.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_Shutter_1_Sensors.SuspendLayout()
        Me.GroupBox_Shutter_3_Sensors.SuspendLayout()
        Me.GroupBox_Shutter_2_Sensors.SuspendLayout()
        Me.TabPage_Relays.SuspendLayout()
        Me.TabPage_Buttons.SuspendLayout()
        Me.TabPage_Script.SuspendLayout()
        Me.TabPage_Weather.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage_Internal_Sensors.SuspendLayout()
        Me.TabPage_Graph.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCW
        '
        Me.ButtonCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonCW.ForeColor = System.Drawing.Color.Black
        Me.ButtonCW.Location = New System.Drawing.Point(101, 38)
        Me.ButtonCW.Name = "ButtonCW"
        Me.ButtonCW.Size = New System.Drawing.Size(47, 23)
        Me.ButtonCW.TabIndex = 2
        Me.ButtonCW.Text = "CW"
        Me.ToolTip1.SetToolTip(Me.ButtonCW, "Rotate dome in CW direction" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ButtonCW.UseVisualStyleBackColor = True
        '
        'ButtonCCW
        '
        Me.ButtonCCW.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonCCW.ForeColor = System.Drawing.Color.Black
        Me.ButtonCCW.Location = New System.Drawing.Point(7, 38)
        Me.ButtonCCW.Name = "ButtonCCW"
        Me.ButtonCCW.Size = New System.Drawing.Size(47, 23)
        Me.ButtonCCW.TabIndex = 1
        Me.ButtonCCW.Text = "CCW"
        Me.ToolTip1.SetToolTip(Me.ButtonCCW, "Rotate dome in CCW direction")
        Me.ButtonCCW.UseVisualStyleBackColor = True
        '
        'ButtonSyncScope
        '
        Me.ButtonSyncScope.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonSyncScope.ForeColor = System.Drawing.Color.Black
        Me.ButtonSyncScope.Location = New System.Drawing.Point(6, 15)
        Me.ButtonSyncScope.Name = "ButtonSyncScope"
        Me.ButtonSyncScope.Size = New System.Drawing.Size(69, 23)
        Me.ButtonSyncScope.TabIndex = 5
        Me.ButtonSyncScope.Text = "Scope OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonSyncScope, "Sync dome position with the telescope." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(similar to " &
        "ASCOM Slaved function)")
        Me.ButtonSyncScope.UseVisualStyleBackColor = True
        '
        'TelescopeAlt
        '
        Me.TelescopeAlt.AutoSize = True
        Me.TelescopeAlt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TelescopeAlt.ForeColor = System.Drawing.Color.Black
        Me.TelescopeAlt.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TelescopeAlt.Location = New System.Drawing.Point(33, 18)
        Me.TelescopeAlt.Name = "TelescopeAlt"
        Me.TelescopeAlt.Size = New System.Drawing.Size(34, 13)
        Me.TelescopeAlt.TabIndex = 9
        Me.TelescopeAlt.Text = "---.--.--"
        Me.TelescopeAlt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.TelescopeAlt, "Telescope Alt position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please remember about set observa" &
        "tory geographical coordinates into the config.")
        '
        'LabelCurrentDomePosition
        '
        Me.LabelCurrentDomePosition.AutoSize = True
        Me.LabelCurrentDomePosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCurrentDomePosition.ForeColor = System.Drawing.Color.Maroon
        Me.LabelCurrentDomePosition.Location = New System.Drawing.Point(5, 25)
        Me.LabelCurrentDomePosition.Name = "LabelCurrentDomePosition"
        Me.LabelCurrentDomePosition.Size = New System.Drawing.Size(104, 27)
        Me.LabelCurrentDomePosition.TabIndex = 10
        Me.LabelCurrentDomePosition.Text = "000°00'00''"
        Me.ToolTip1.SetToolTip(Me.LabelCurrentDomePosition, "Dome azimuth position in degree")
        Me.LabelCurrentDomePosition.UseCompatibleTextRendering = True
        '
        'ButtonGoTo
        '
        Me.ButtonGoTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonGoTo.ForeColor = System.Drawing.Color.Black
        Me.ButtonGoTo.Location = New System.Drawing.Point(6, 91)
        Me.ButtonGoTo.Name = "ButtonGoTo"
        Me.ButtonGoTo.Size = New System.Drawing.Size(48, 23)
        Me.ButtonGoTo.TabIndex = 12
        Me.ButtonGoTo.Text = "GoTo"
        Me.ToolTip1.SetToolTip(Me.ButtonGoTo, "GoTo Az position in degree " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "described on the rig" &
        "ht " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "----" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can also use relative GoTo l" &
        "ike:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5+ or 3- degree from current position.")
        Me.ButtonGoTo.UseVisualStyleBackColor = True
        '
        'DomeMoveDirection
        '
        Me.DomeMoveDirection.AutoSize = True
        Me.DomeMoveDirection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeMoveDirection.ForeColor = System.Drawing.Color.Black
        Me.DomeMoveDirection.Location = New System.Drawing.Point(77, 47)
        Me.DomeMoveDirection.Name = "DomeMoveDirection"
        Me.DomeMoveDirection.Size = New System.Drawing.Size(97, 13)
        Me.DomeMoveDirection.TabIndex = 24
        Me.DomeMoveDirection.Text = "Left/Right/Stop"
        Me.DomeMoveDirection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.DomeMoveDirection, "Current rotation direction")
        '
        'button_Config
        '
        Me.button_Config.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.button_Config.ForeColor = System.Drawing.Color.Black
        Me.button_Config.Location = New System.Drawing.Point(9, 19)
        Me.button_Config.Name = "button_Config"
        Me.button_Config.Size = New System.Drawing.Size(68, 23)
        Me.button_Config.TabIndex = 25
        Me.button_Config.Text = "Config"
        Me.ToolTip1.SetToolTip(Me.button_Config, "Configure the dome and driver parameters.")
        Me.button_Config.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Close
        '
        Me.Input_Digital_Sensor_Master_Close.AutoSize = True
        Me.Input_Digital_Sensor_Master_Close.Location = New System.Drawing.Point(9, 179)
        Me.Input_Digital_Sensor_Master_Close.Name = "Input_Digital_Sensor_Master_Close"
        Me.Input_Digital_Sensor_Master_Close.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Master_Close.TabIndex = 38
        Me.Input_Digital_Sensor_Master_Close.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Close, "Close sensor state")
        Me.Input_Digital_Sensor_Master_Close.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Open
        '
        Me.Input_Digital_Sensor_Master_Open.AutoSize = True
        Me.Input_Digital_Sensor_Master_Open.Location = New System.Drawing.Point(9, 159)
        Me.Input_Digital_Sensor_Master_Open.Name = "Input_Digital_Sensor_Master_Open"
        Me.Input_Digital_Sensor_Master_Open.Size = New System.Drawing.Size(52, 17)
        Me.Input_Digital_Sensor_Master_Open.TabIndex = 37
        Me.Input_Digital_Sensor_Master_Open.Text = "Open"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Open, "Open sensor state")
        Me.Input_Digital_Sensor_Master_Open.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Dome_At_Home
        '
        Me.Input_Digital_Sensor_Master_Dome_At_Home.AutoSize = True
        Me.Input_Digital_Sensor_Master_Dome_At_Home.Location = New System.Drawing.Point(9, 39)
        Me.Input_Digital_Sensor_Master_Dome_At_Home.Name = "Input_Digital_Sensor_Master_Dome_At_Home"
        Me.Input_Digital_Sensor_Master_Dome_At_Home.Size = New System.Drawing.Size(98, 17)
        Me.Input_Digital_Sensor_Master_Dome_At_Home.TabIndex = 36
        Me.Input_Digital_Sensor_Master_Dome_At_Home.Text = "Dome At Home"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Dome_At_Home, "Dome At Home state")
        Me.Input_Digital_Sensor_Master_Dome_At_Home.UseVisualStyleBackColor = True
        '
        'Input_Digital_Sensor_Master_Encoder
        '
        Me.Input_Digital_Sensor_Master_Encoder.AutoSize = True
        Me.Input_Digital_Sensor_Master_Encoder.Location = New System.Drawing.Point(9, 19)
        Me.Input_Digital_Sensor_Master_Encoder.Name = "Input_Digital_Sensor_Master_Encoder"
        Me.Input_Digital_Sensor_Master_Encoder.Size = New System.Drawing.Size(66, 17)
        Me.Input_Digital_Sensor_Master_Encoder.TabIndex = 34
        Me.Input_Digital_Sensor_Master_Encoder.Text = "Encoder"
        Me.ToolTip1.SetToolTip(Me.Input_Digital_Sensor_Master_Encoder, "Dome Encoder sensor state")
        Me.Input_Digital_Sensor_Master_Encoder.UseVisualStyleBackColor = True
        '
        'ButtonSkyTrack
        '
        Me.ButtonSkyTrack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonSkyTrack.ForeColor = System.Drawing.Color.Black
        Me.ButtonSkyTrack.Location = New System.Drawing.Point(6, 38)
        Me.ButtonSkyTrack.Name = "ButtonSkyTrack"
        Me.ButtonSkyTrack.Size = New System.Drawing.Size(69, 23)
        Me.ButtonSkyTrack.TabIndex = 44
        Me.ButtonSkyTrack.Text = "Sky OFF"
        Me.ToolTip1.SetToolTip(Me.ButtonSkyTrack, "Sky Sync " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for visual session" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(one dome 360 de" &
        "gree turn per day)")
        Me.ButtonSkyTrack.UseVisualStyleBackColor = True
        '
        'DomeActionLabel
        '
        Me.DomeActionLabel.AutoSize = True
        Me.DomeActionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DomeActionLabel.ForeColor = System.Drawing.Color.Black
        Me.DomeActionLabel.Location = New System.Drawing.Point(77, 32)
        Me.DomeActionLabel.Name = "DomeActionLabel"
        Me.DomeActionLabel.Size = New System.Drawing.Size(99, 13)
        Me.DomeActionLabel.TabIndex = 45
        Me.DomeActionLabel.Text = "DomeActionTXT"
        Me.DomeActionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.DomeActionLabel, "Current dome command")
        '
        'Label_Shutter_1_State_Txt
        '
        Me.Label_Shutter_1_State_Txt.AutoSize = True
        Me.Label_Shutter_1_State_Txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Shutter_1_State_Txt.ForeColor = System.Drawing.Color.Black
        Me.Label_Shutter_1_State_Txt.Location = New System.Drawing.Point(76, 63)
        Me.Label_Shutter_1_State_Txt.Name = "Label_Shutter_1_State_Txt"
        Me.Label_Shutter_1_State_Txt.Size = New System.Drawing.Size(85, 13)
        Me.Label_Shutter_1_State_Txt.TabIndex = 46
        Me.Label_Shutter_1_State_Txt.Text = "Shutter1State"
        Me.Label_Shutter_1_State_Txt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label_Shutter_1_State_Txt, "Shutter 1 state - Open/Close etc.")
        '
        'LabelDomeGoToPosition
        '
        Me.LabelDomeGoToPosition.AutoSize = True
        Me.LabelDomeGoToPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelDomeGoToPosition.ForeColor = System.Drawing.Color.Gray
        Me.LabelDomeGoToPosition.Location = New System.Drawing.Point(44, 46)
        Me.LabelDomeGoToPosition.Name = "LabelDomeGoToPosition"
        Me.LabelDomeGoToPosition.Size = New System.Drawing.Size(56, 15)
        Me.LabelDomeGoToPosition.TabIndex = 48
        Me.LabelDomeGoToPosition.Text = "000°:00':00''"
        Me.ToolTip1.SetToolTip(Me.LabelDomeGoToPosition, "Current dome goto azimuth")
        Me.LabelDomeGoToPosition.UseCompatibleTextRendering = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Rotation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Dome Action"
        '
        'ButtonExit
        '
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonExit.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonExit.Location = New System.Drawing.Point(162, 19)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(71, 23)
        Me.ButtonExit.TabIndex = 52
        Me.ButtonExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.ButtonExit, "Exit (Program End)")
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Shutter"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(6, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 52)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Alt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Az" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ra" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dec"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDomeGoToInfo
        '
        Me.LabelDomeGoToInfo.AutoSize = True
        Me.LabelDomeGoToInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LabelDomeGoToInfo.ForeColor = System.Drawing.Color.Gray
        Me.LabelDomeGoToInfo.Location = New System.Drawing.Point(9, 46)
        Me.LabelDomeGoToInfo.Name = "LabelDomeGoToInfo"
        Me.LabelDomeGoToInfo.Size = New System.Drawing.Size(30, 15)
        Me.LabelDomeGoToInfo.TabIndex = 63
        Me.LabelDomeGoToInfo.Text = "GoTo:"
        Me.LabelDomeGoToInfo.UseCompatibleTextRendering = True
        '
        'GroupBox_Dome_Action
        '
        Me.GroupBox_Dome_Action.Controls.Add(Me.Button_LCD)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Button_Restart_Card)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label44)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label3)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label2)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label_Shutter_1_State_Txt)
        Me.GroupBox_Dome_Action.Controls.Add(Me.DomeMoveDirection)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label_Mode)
        Me.GroupBox_Dome_Action.Controls.Add(Me.Label4)
        Me.GroupBox_Dome_Action.Controls.Add(Me.DomeActionLabel)
        Me.GroupBox_Dome_Action.Location = New System.Drawing.Point(6, 212)
        Me.GroupBox_Dome_Action.Name = "GroupBox_Dome_Action"
        Me.GroupBox_Dome_Action.Size = New System.Drawing.Size(240, 85)
        Me.GroupBox_Dome_Action.TabIndex = 66
        Me.GroupBox_Dome_Action.TabStop = False
        Me.GroupBox_Dome_Action.Text = "Dome Action"
        '
        'Button_LCD
        '
        Me.Button_LCD.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button_LCD.Font = New System.Drawing.Font("Microsoft Sans Serif", 4.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_LCD.Location = New System.Drawing.Point(198, -1)
        Me.Button_LCD.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_LCD.Name = "Button_LCD"
        Me.Button_LCD.Size = New System.Drawing.Size(16, 16)
        Me.Button_LCD.TabIndex = 81
        Me.Button_LCD.Text = "֍"
        Me.ToolTip1.SetToolTip(Me.Button_LCD, "LCD display On/Off")
        Me.Button_LCD.UseVisualStyleBackColor = True
        '
        'Button_Restart_Card
        '
        Me.Button_Restart_Card.BackgroundImage = CType(resources.GetObject("Button_Restart_Card.BackgroundImage"), System.Drawing.Image)
        Me.Button_Restart_Card.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button_Restart_Card.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Restart_Card.Location = New System.Drawing.Point(216, -1)
        Me.Button_Restart_Card.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_Restart_Card.Name = "Button_Restart_Card"
        Me.Button_Restart_Card.Size = New System.Drawing.Size(16, 16)
        Me.Button_Restart_Card.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Button_Restart_Card, "Restart Card connection")
        Me.Button_Restart_Card.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(7, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(34, 13)
        Me.Label44.TabIndex = 51
        Me.Label44.Text = "Mode"
        '
        'Label_Mode
        '
        Me.Label_Mode.AutoSize = True
        Me.Label_Mode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label_Mode.ForeColor = System.Drawing.Color.Black
        Me.Label_Mode.Location = New System.Drawing.Point(77, 17)
        Me.Label_Mode.Name = "Label_Mode"
        Me.Label_Mode.Size = New System.Drawing.Size(38, 13)
        Me.Label_Mode.TabIndex = 45
        Me.Label_Mode.Text = "Mode"
        Me.Label_Mode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label_Mode, "Current driver mode")
        '
        'GroupBox_Telescope_Position
        '
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Scope_Pier_Side)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Button_DomeMap)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Telescope_Status)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopePark)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopeHome)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.ButtonTelescopeConnect)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeDec)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeRa)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeAz)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.Label5)
        Me.GroupBox_Telescope_Position.Controls.Add(Me.TelescopeAlt)
        Me.GroupBox_Telescope_Position.Location = New System.Drawing.Point(7, 303)
        Me.GroupBox_Telescope_Position.Name = "GroupBox_Telescope_Position"
        Me.GroupBox_Telescope_Position.Size = New System.Drawing.Size(240, 97)
        Me.GroupBox_Telescope_Position.TabIndex = 67
        Me.GroupBox_Telescope_Position.TabStop = False
        Me.GroupBox_Telescope_Position.Text = "Telescope Command"
        Me.ToolTip1.SetToolTip(Me.GroupBox_Telescope_Position, "Telescope postion and commands")
        '
        'Scope_Pier_Side
        '
        Me.Scope_Pier_Side.AutoSize = True
        Me.Scope_Pier_Side.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Scope_Pier_Side.ForeColor = System.Drawing.Color.DimGray
        Me.Scope_Pier_Side.Location = New System.Drawing.Point(148, 78)
        Me.Scope_Pier_Side.Name = "Scope_Pier_Side"
        Me.Scope_Pier_Side.Size = New System.Drawing.Size(54, 13)
        Me.Scope_Pier_Side.TabIndex = 77
        Me.Scope_Pier_Side.Text = "PierSide"
        Me.Scope_Pier_Side.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Scope_Pier_Side, "Telescope SideOfPier position")
        '
        'Button_DomeMap
        '
        Me.Button_DomeMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.Button_DomeMap.ForeColor = System.Drawing.Color.Black
        Me.Button_DomeMap.Location = New System.Drawing.Point(150, 52)
        Me.Button_DomeMap.Name = "Button_DomeMap"
        Me.Button_DomeMap.Size = New System.Drawing.Size(86, 20)
        Me.Button_DomeMap.TabIndex = 76
        Me.Button_DomeMap.Text = "Map Point"
        Me.ToolTip1.SetToolTip(Me.Button_DomeMap, "Open Map Point window")
        Me.Button_DomeMap.UseVisualStyleBackColor = True
        '
        'Telescope_Status
        '
        Me.Telescope_Status.AutoSize = True
        Me.Telescope_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Telescope_Status.ForeColor = System.Drawing.Color.DimGray
        Me.Telescope_Status.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Telescope_Status.Location = New System.Drawing.Point(6, 78)
        Me.Telescope_Status.Name = "Telescope_Status"
        Me.Telescope_Status.Size = New System.Drawing.Size(78, 13)
        Me.Telescope_Status.TabIndex = 75
        Me.Telescope_Status.Text = "ScopeStatus"
        Me.Telescope_Status.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Telescope_Status, "Telescope Status")
        '
        'ButtonTelescopePark
        '
        Me.ButtonTelescopePark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopePark.ForeColor = System.Drawing.Color.Black
        Me.ButtonTelescopePark.Location = New System.Drawing.Point(150, 32)
        Me.ButtonTelescopePark.Name = "ButtonTelescopePark"
        Me.ButtonTelescopePark.Size = New System.Drawing.Size(86, 19)
        Me.ButtonTelescopePark.TabIndex = 68
        Me.ButtonTelescopePark.Text = "Park"
        Me.ToolTip1.SetToolTip(Me.ButtonTelescopePark, "Park  Telecope")
        Me.ButtonTelescopePark.UseVisualStyleBackColor = True
        '
        'ButtonTelescopeHome
        '
        Me.ButtonTelescopeHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(238, Byte))
        Me.ButtonTelescopeHome.ForeColor = System.Drawing.Color.Black
        Me.ButtonTelescopeHome.Location = New System.Drawing.Point(193, 10)
        Me.ButtonTelescopeHome.Name = "ButtonTelescopeHome"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub
End Class
