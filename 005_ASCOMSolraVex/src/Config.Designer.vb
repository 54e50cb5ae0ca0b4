Partial Class Config
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.Def_DomeHomePosition = New System.Windows.Forms.TextBox()
        Me.Def_DomeParkPosition = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox_DomeGeometry = New System.Windows.Forms.GroupBox()
        Me.Button_Set_HomeSensor_Position = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Def_Gem_Axis = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Def_DomeRadius = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Def_Scope_Z0 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Def_Scope_Y0 = New System.Windows.Forms.TextBox()
        Me.Def_Scope_X0 = New System.Windows.Forms.TextBox()
        Me.Label165 = New System.Windows.Forms.Label()
        Me.Label164 = New System.Windows.Forms.Label()
        Me.Def_Shutter_1_MaxOpening_Degree = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox_SensorsPosition = New System.Windows.Forms.GroupBox()
        Me.ButtonSetParkPosition = New System.Windows.Forms.Button()
        Me.ButtonSaveSettings = New System.Windows.Forms.Button()
        Me.Button_Restore_Default = New System.Windows.Forms.Button()
        Me.Button_Exit = New System.Windows.Forms.Button()
        Me.GroupBox_DomeMechanics = New System.Windows.Forms.GroupBox()
        Me.Button_Calibrate_Engine = New System.Windows.Forms.Button()
        Me.ButtonCalibrate = New System.Windows.Forms.Button()
        Me.Button_ResetDerotateCounter = New System.Windows.Forms.Button()
        Me.Def_Dome_Inertia_Disable_Derotate = New System.Windows.Forms.CheckBox()
        Me.Def_Dome_Inertia_Calibration_Steps = New System.Windows.Forms.MaskedTextBox()
        Me.Label219 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Def_DomeAzCounterFor360 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.DomeWay_Counter = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Def_Rotate_Range_Max_Angle = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Def_DomeStopPause = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.GroupBox_ProgramFlow = New System.Windows.Forms.GroupBox()
        Me.Def_Home_Sensor_Negative = New System.Windows.Forms.CheckBox()
        Me.Def_Card_Disable_Calibration_Request = New System.Windows.Forms.CheckBox()
        Me.Def_Precision = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Def_DomeAzCounter_Min = New System.Windows.Forms.TextBox()
        Me.Def_DomeAzCounter_Max = New System.Windows.Forms.TextBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Def_Card_Read_Loop_Time_in_Miliseconds = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.Label222 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Def_DebounceTime_Sensors = New System.Windows.Forms.TextBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.Def_DebounceTime_Counter = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Def_Card_Type = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc = New System.Windows.Forms.TextBox()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label163 = New System.Windows.Forms.Label()
        Me.GroupBox_Shutter_Auto_Close = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Def_Watchdog_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Vcc_Shutter = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Site_ToCheck = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label151 = New System.Windows.Forms.Label()
        Me.Label155 = New System.Windows.Forms.Label()
        Me.Label226 = New System.Windows.Forms.Label()
        Me.Def_CloseShutter_Automatically_Time_In_Hours_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_On_Time_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Time_In_Hours_HH = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_On_Time_HH_MM = New System.Windows.Forms.TextBox()
        Me.Label243 = New System.Windows.Forms.Label()
        Me.Label242 = New System.Windows.Forms.Label()
        Me.Label237 = New System.Windows.Forms.Label()
        Me.Label235 = New System.Windows.Forms.Label()
        Me.Label233 = New System.Windows.Forms.Label()
        Me.Label231 = New System.Windows.Forms.Label()
        Me.Label229 = New System.Windows.Forms.Label()
        Me.Label236 = New System.Windows.Forms.Label()
        Me.Label234 = New System.Windows.Forms.Label()
        Me.Label232 = New System.Windows.Forms.Label()
        Me.Label230 = New System.Windows.Forms.Label()
        Me.Label228 = New System.Windows.Forms.Label()
        Me.Label170 = New System.Windows.Forms.Label()
        Me.Label205 = New System.Windows.Forms.Label()
        Me.Label213 = New System.Windows.Forms.Label()
        Me.Label171 = New System.Windows.Forms.Label()
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Bad_Weather_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Bad_Weather_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Rain_Sensor_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_CMax = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Card_Cloud_Sensor_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Bad_Weather_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_On_Lost_Internet_Connection_Period = New System.Windows.Forms.TextBox()
        Me.Def_CloseShutter_Automatically_Low_Battery_Treshold_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Card_NoPower_Sensor_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_CloseShutter_Automatically_Card_Cloudy_Sensor_Enable = New System.Windows.Forms.CheckBox()
        Me.ConfigTabs = New System.Windows.Forms.TabControl()
        Me.CardConfiguration = New System.Windows.Forms.TabPage()
        Me.reset_Soft_Slave = New System.Windows.Forms.Button()
        Me.reset_Soft_Master = New System.Windows.Forms.Button()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Def_Dome_Type = New System.Windows.Forms.ComboBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Def_Arduino_Password = New System.Windows.Forms.TextBox()
        Me.Def_Arduino_Communication_Mode = New System.Windows.Forms.ComboBox()
        Me.Def_Arduino_COM_Port_Number = New System.Windows.Forms.ComboBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label244 = New System.Windows.Forms.Label()
        Me.Label245 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Def_Arduino_IP_Address = New System.Windows.Forms.MaskedTextBox()
        Me.Dome = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button_Def_Rotate_Range_To = New System.Windows.Forms.Button()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Def_Rotate_Range_To = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Def_Rotate_Range_From = New System.Windows.Forms.TextBox()
        Me.Button_Def_Rotate_Range_From = New System.Windows.Forms.Button()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.GroupBox_DomeRotate = New System.Windows.Forms.GroupBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Def_DomeInertia = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Def_Rotate_TimeCheck = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Def_RotateMinDelta = New System.Windows.Forms.TextBox()
        Me.Shutter_10 = New System.Windows.Forms.TabPage()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.def_Shutter_Force_Open_Close_Order = New System.Windows.Forms.CheckBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.Def_Shutter_3_Active = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Def_Shutter_3_SensorDelay = New System.Windows.Forms.TextBox()
        Me.Def_Shutter_3_MaxOpeningTime = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Def_Shutter_3_MaxOpening_Degree = New System.Windows.Forms.TextBox()
        Me.Def_Shutter_3_Counter = New System.Windows.Forms.MaskedTextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Def_Shutter_3_Counter_MaxValue = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Def_Shutter_2_Active = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Def_Shutter_2_SensorDelay = New System.Windows.Forms.TextBox()
        Me.Def_Shutter_2_MaxOpeningTime = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Def_Shutter_2_Counter = New System.Windows.Forms.MaskedTextBox()
        Me.Def_Shutter_2_MaxOpening_Degree = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Def_Shutter_2_Counter_MaxValue = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Def_Shutter_1_Active = New System.Windows.Forms.CheckBox()
        Me.Def_Shutter_1_SensorDelay = New System.Windows.Forms.TextBox()
        Me.Def_Shutter_1_MaxOpeningTime = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Def_Shutter_1_Counter = New System.Windows.Forms.MaskedTextBox()
        Me.Label168 = New System.Windows.Forms.Label()
        Me.Def_Shutter_1_Counter_MaxValue = New System.Windows.Forms.MaskedTextBox()
        Me.Def_Shutter_1_Have_Encoder = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Def_Shutter_Open_Only_If_No_Bad_Weather = New System.Windows.Forms.CheckBox()
        Me.Def_Shutter_Open_Only_If_No_Cloud_Sensor = New System.Windows.Forms.CheckBox()
        Me.Def_Shutter_Open_Only_If_No_Rain_Sensor = New System.Windows.Forms.CheckBox()
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card = New System.Windows.Forms.CheckBox()
        Me.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label224 = New System.Windows.Forms.Label()
        Me.Label225 = New System.Windows.Forms.Label()
        Me.Def_Shutter_Link_Minimal_Value_Card_Restart_In_Seconds = New System.Windows.Forms.TextBox()
        Me.Label223 = New System.Windows.Forms.Label()
        Me.Def_Shutter_Link_Minimal_Value = New System.Windows.Forms.TextBox()
        Me.Label157 = New System.Windows.Forms.Label()
        Me.Def_Shutter_Powered_By_Cable = New System.Windows.Forms.CheckBox()
        Me.Shutter_20 = New System.Windows.Forms.TabPage()
        Me.Telescope = New System.Windows.Forms.TabPage()
        Me.GroupBox_Side_Of_Pier_Diagram = New System.Windows.Forms.GroupBox()
        Me.Def_SideOfPier_Diagram_Part_D = New System.Windows.Forms.ComboBox()
        Me.Label188 = New System.Windows.Forms.Label()
        Me.Label183 = New System.Windows.Forms.Label()
        Me.Label184 = New System.Windows.Forms.Label()
        Me.Label187 = New System.Windows.Forms.Label()
        Me.Label182 = New System.Windows.Forms.Label()
        Me.Def_SideOfPier_Diagram_Part_C = New System.Windows.Forms.ComboBox()
        Me.Label186 = New System.Windows.Forms.Label()
        Me.Label181 = New System.Windows.Forms.Label()
        Me.Def_SideOfPier_Diagram_Part_A = New System.Windows.Forms.ComboBox()
        Me.Label185 = New System.Windows.Forms.Label()
        Me.Def_SideOfPier_Diagram_Part_B = New System.Windows.Forms.ComboBox()
        Me.GroupBox_SiteInfo = New System.Windows.Forms.GroupBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Button_Set_Site_Info_Into_Scope = New System.Windows.Forms.Button()
        Me.Button_Get_Site_Info_From_Scope = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Def_Site_Elevation = New System.Windows.Forms.TextBox()
        Me.Def_Site_Longitude_Direction = New System.Windows.Forms.ComboBox()
        Me.Def_Site_Longitude_Degrees = New System.Windows.Forms.TextBox()
        Me.Def_Site_Longitude_Minutes = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Def_Site_Longitude_Seconds = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Def_Site_Latitude_Direction = New System.Windows.Forms.ComboBox()
        Me.Def_Site_Latitude_Degrees = New System.Windows.Forms.TextBox()
        Me.Def_Site_Latitude_Minutes = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Def_Site_Latitude_Seconds = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.GroupBox_ParkSensor = New System.Windows.Forms.GroupBox()
        Me.Def_TelescopeParkMethod = New System.Windows.Forms.ComboBox()
        Me.Def_TelescopeParkSensorType = New System.Windows.Forms.ComboBox()
        Me.Def_TelescopeAtPark_Az = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Def_TelescopeAtPark_Alt = New System.Windows.Forms.TextBox()
        Me.ButtonGetCurrentPosition = New System.Windows.Forms.Button()
        Me.GroupBox_TelescopeSetup = New System.Windows.Forms.GroupBox()
        Me.Button_Select_Telescope_FileSystem_FileName = New System.Windows.Forms.Button()
        Me.Def_TelescopeStatusFileName = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Def_Telescope_IP_Port_For_CdC = New System.Windows.Forms.TextBox()
        Me.Def_Telescope_Calculate_Sleving = New System.Windows.Forms.CheckBox()
        Me.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec = New System.Windows.Forms.CheckBox()
        Me.Def_Telescope_Home_On_Powerit_On = New System.Windows.Forms.CheckBox()
        Me.Def_Telescope_Park_On_Power_On_Off = New System.Windows.Forms.CheckBox()
        Me.Def_Telescope_Init_After_Power_It_On = New System.Windows.Forms.CheckBox()
        Me.Button_SetTime = New System.Windows.Forms.Button()
        Me.ButtonSelectScope = New System.Windows.Forms.Button()
        Me.Def_TelescopePositionScanInterval = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Def_telescopeWakeUpPause = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Def_Telescope_Type = New System.Windows.Forms.ComboBox()
        Me.Def_Telescope_Sync_Slave = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Side_Of_Pier = New System.Windows.Forms.GroupBox()
        Me.Def_SideOfPier_From_Diagram = New System.Windows.Forms.CheckBox()
        Me.Def_SideOfPier_Calculate = New System.Windows.Forms.CheckBox()
        Me.Def_SideOfPier_Use = New System.Windows.Forms.CheckBox()
        Me.Def_SideOfPier_Invers = New System.Windows.Forms.CheckBox()
        Me.Program = New System.Windows.Forms.TabPage()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Def_FormTopMostState = New System.Windows.Forms.CheckBox()
        Me.Def_FormSizeState = New System.Windows.Forms.TextBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Button_Load_Config_From_File = New System.Windows.Forms.Button()
        Me.Button_Select_FileName_For_Save_Load_Config = New System.Windows.Forms.Button()
        Me.Button_Save_Config_To_File = New System.Windows.Forms.Button()
        Me.Def_Load_Save_Config_ToFile = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Def_Script_Directory = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Def_Max_Graph_List_Count = New System.Windows.Forms.MaskedTextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.GroupBox_Program = New System.Windows.Forms.GroupBox()
        Me.Def_Quick_Help_On_Off = New System.Windows.Forms.CheckBox()
        Me.Def_Driver_First_Run = New System.Windows.Forms.CheckBox()
        Me.GroupBox_AscomBox = New System.Windows.Forms.GroupBox()
        Me.Def_ASCOM_Use_Async_ScopeSync = New System.Windows.Forms.CheckBox()
        Me.Def_ASCOM_Disable_SlewTo_Azimuth = New System.Windows.Forms.CheckBox()
        Me.Def_ASCOM_Use_Async_SlewToAzimuth = New System.Windows.Forms.CheckBox()
        Me.Def_ASCOM_Disable_SlewTo_ALt = New System.Windows.Forms.CheckBox()
        Me.Button_UnReg_ASCOM = New System.Windows.Forms.Button()
        Me.Button_Reg_ASCOM = New System.Windows.Forms.Button()
        Me.GroupBox_MapPoints = New System.Windows.Forms.GroupBox()
        Me.Button_View_MapPoint_File = New System.Windows.Forms.Button()
        Me.Button_Select_MapPoint_FileName = New System.Windows.Forms.Button()
        Me.Def_MapPoint_UseMapPoint = New System.Windows.Forms.CheckBox()
        Me.GroupBox_ASCOMLogFiles = New System.Windows.Forms.GroupBox()
        Me.Button_ViewLog_ASCOM = New System.Windows.Forms.Button()
        Me.GroupBox_LogFiles = New System.Windows.Forms.GroupBox()
        Me.Def_Log_Max_File_Size = New System.Windows.Forms.TextBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Button_ViewLog = New System.Windows.Forms.Button()
        Me.Def_Log_Enable = New System.Windows.Forms.CheckBox()
        Me.Active_Heating_Sensors = New System.Windows.Forms.TabPage()
        Me.Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM = New System.Windows.Forms.Button()
        Me.Button_Active_Sensors_Display_Preset_Card = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Button_Active_Sensors_Display_Disable_All = New System.Windows.Forms.Button()
        Me.Button_Active_Sensors_Display_Configured = New System.Windows.Forms.Button()
        Me.Button_Active_Sensors_Display_Graph_Enabled = New System.Windows.Forms.Button()
        Me.Button_Active_Sensors_Display_Enabled = New System.Windows.Forms.Button()
        Me.Button_Active_Sensors_Display_All = New System.Windows.Forms.Button()
        Me.DataGridView_Thermostates = New System.Windows.Forms.DataGridView()
        Me.Heating_Sensor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Heating_Mode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Heating_Enabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Graph = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DomeHeat = New System.Windows.Forms.TabPage()
        Me.GroupBox_Mirror_2_Heater = New System.Windows.Forms.GroupBox()
        Me.Def_Heater_Mirror_2_Relative_To_Outside = New System.Windows.Forms.CheckBox()
        Me.Def_Heater_Mirror_2_Set_Temperature = New PWM_Control.PWM()
        Me.Button_Mirror_2_Heat_Disable = New System.Windows.Forms.Button()
        Me.Button_Mirror_2_Heat_Enable = New System.Windows.Forms.Button()
        Me.GroupBox_Mirror_1_Heater = New System.Windows.Forms.GroupBox()
        Me.Def_Heater_Mirror_1_Relative_To_Outside = New System.Windows.Forms.CheckBox()
        Me.Def_Heater_Mirror_1_Set_Temperature = New PWM_Control.PWM()
        Me.Button_Mirror_1_Heat_Disable = New System.Windows.Forms.Button()
        Me.Button_Mirror_1_Heat_Enable = New System.Windows.Forms.Button()
        Me.GroupBox_Heater_Motor_Box = New System.Windows.Forms.GroupBox()
        Me.Button_Heat_Enable = New System.Windows.Forms.Button()
        Me.Button_Heat_Disable = New System.Windows.Forms.Button()
        Me.Def_Heater_Preset_Temperature = New System.Windows.Forms.MaskedTextBox()
        Me.Label178 = New System.Windows.Forms.Label()
        Me.GroupBox_Heaters_Edit = New System.Windows.Forms.GroupBox()
        Me.Button_Heating_Disable_ALL = New System.Windows.Forms.Button()
        Me.Button_Heating_Enable_ALL = New System.Windows.Forms.Button()
        Me.GroupBox_Save_Selected_Heater = New System.Windows.Forms.GroupBox()
        Me.th_Save_Settings = New System.Windows.Forms.Button()
        Me.GroupBox_Select_Heater = New System.Windows.Forms.GroupBox()
        Me.Selected_Sensor_Idx = New System.Windows.Forms.ComboBox()
        Me.Label177 = New System.Windows.Forms.Label()
        Me.GroupBox_Heater_Parameters = New System.Windows.Forms.GroupBox()
        Me.th_unit = New System.Windows.Forms.ComboBox()
        Me.th_Dev_Control_Compare_Thermometer = New System.Windows.Forms.ComboBox()
        Me.th_On_Graph = New System.Windows.Forms.CheckBox()
        Me.th_Enabled = New System.Windows.Forms.CheckBox()
        Me.th_thermometer_name = New System.Windows.Forms.TextBox()
        Me.th_script_name = New System.Windows.Forms.TextBox()
        Me.th_Controlled_by_Hardware = New System.Windows.Forms.CheckBox()
        Me.Label162 = New System.Windows.Forms.Label()
        Me.th_Relay_1 = New System.Windows.Forms.ComboBox()
        Me.th_Histeresis = New System.Windows.Forms.MaskedTextBox()
        Me.Label172 = New System.Windows.Forms.Label()
        Me.Label160 = New System.Windows.Forms.Label()
        Me.Label153 = New System.Windows.Forms.Label()
        Me.Label173 = New System.Windows.Forms.Label()
        Me.th_offset = New System.Windows.Forms.MaskedTextBox()
        Me.th_Triger_Temperature = New System.Windows.Forms.MaskedTextBox()
        Me.th_Read_Interval = New System.Windows.Forms.MaskedTextBox()
        Me.Label161 = New System.Windows.Forms.Label()
        Me.Label174 = New System.Windows.Forms.Label()
        Me.th_Relay_2 = New System.Windows.Forms.ComboBox()
        Me.th_Thermostate_Mode = New System.Windows.Forms.ComboBox()
        Me.Label193 = New System.Windows.Forms.Label()
        Me.th_Thermostate_Name = New System.Windows.Forms.ComboBox()
        Me.Label154 = New System.Windows.Forms.Label()
        Me.Label180 = New System.Windows.Forms.Label()
        Me.Label175 = New System.Windows.Forms.Label()
        Me.Label194 = New System.Windows.Forms.Label()
        Me.Label176 = New System.Windows.Forms.Label()
        Me.Weather = New System.Windows.Forms.TabPage()
        Me.Cloud_Sensor_Parameters = New System.Windows.Forms.GroupBox()
        Me.Label_Cidx_2 = New System.Windows.Forms.Label()
        Me.Label_Cidx_Info = New System.Windows.Forms.Label()
        Me.Label_Cidx_1 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Def_Cloud_Sensor_Index = New System.Windows.Forms.MaskedTextBox()
        Me.Label179 = New System.Windows.Forms.Label()
        Me.Weather_Station_Parameters = New System.Windows.Forms.GroupBox()
        Me.Def_Weather_Use_Unsafe_From_Logs = New System.Windows.Forms.CheckBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Def_WeatherMidWindSpeed = New System.Windows.Forms.MaskedTextBox()
        Me.Def_WeatherHiWindSpeed = New System.Windows.Forms.MaskedTextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.Def_WeatherScanInterval = New System.Windows.Forms.MaskedTextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Def_Use_Separators_For_SQM = New System.Windows.Forms.CheckBox()
        Me.Def_SQM_Log_Sep_List = New System.Windows.Forms.TextBox()
        Me.Def_Weather_SQM_Type = New System.Windows.Forms.ComboBox()
        Me.Label147 = New System.Windows.Forms.Label()
        Me.Def_SQM_Log_Sep_Group = New System.Windows.Forms.TextBox()
        Me.Def_Weather_SQM_Status_FileName = New System.Windows.Forms.TextBox()
        Me.Button_Select_SQM_Status_FileName = New System.Windows.Forms.Button()
        Me.Def_SQM_Log_Sep_Decimal = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.Label152 = New System.Windows.Forms.Label()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.GroupBox_WeatherStation = New System.Windows.Forms.GroupBox()
        Me.Def_Use_Separators_For_Weather = New System.Windows.Forms.CheckBox()
        Me.Def_Weather_Log_Sep_List = New System.Windows.Forms.TextBox()
        Me.Def_Weather_CurrentData_FileName = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Def_Weather_Log_Sep_Group = New System.Windows.Forms.TextBox()
        Me.Button_Select_Current_Wether_FileName = New System.Windows.Forms.Button()
        Me.Def_Weather_StationType = New System.Windows.Forms.ComboBox()
        Me.Def_Weather_Log_Sep_Decimal = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.GroupBox_CloudSensor = New System.Windows.Forms.GroupBox()
        Me.Def_Use_Separators_For_CloudSensor = New System.Windows.Forms.CheckBox()
        Me.Def_CloudSensor_Log_Sep_List = New System.Windows.Forms.TextBox()
        Me.Def_Weather_AllSky_Archive = New System.Windows.Forms.CheckBox()
        Me.Def_CloudSensor_Log_Sep_Group = New System.Windows.Forms.TextBox()
        Me.Def_Weather_Current_Sky_Condition_Log_Filename = New System.Windows.Forms.TextBox()
        Me.Def_CloudSensor_Log_Sep_Decimal = New System.Windows.Forms.TextBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Def_Weather_AllSky_Camera_Ip_Address = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Button_Select_CloudSensor_Status_FileName = New System.Windows.Forms.Button()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Def_Weather_CloudSensor_Type = New System.Windows.Forms.ComboBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.WWW = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Def_Ftp_Server_HTML_Export_MaximDL_Camera_State = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_Telescope_State = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_CloudSensorData = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_WeatherData = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_SkyCondition_JPG = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_DomeRadar_JPG = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_DomeState_JPG = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_InternalSensors = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_HTML_Export_Dome_State = New System.Windows.Forms.CheckBox()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Def_Ftp_Enable = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_Enable_MaximDL_Photo_Export = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_Enable_Html_Export = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_Enable_Command_Proccesor = New System.Windows.Forms.CheckBox()
        Me.Def_Ftp_Server_Enable_Current_Dome_Status = New System.Windows.Forms.CheckBox()
        Me.Label201 = New System.Windows.Forms.Label()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.Label204 = New System.Windows.Forms.Label()
        Me.Label203 = New System.Windows.Forms.Label()
        Me.Label202 = New System.Windows.Forms.Label()
        Me.Label192 = New System.Windows.Forms.Label()
        Me.Label190 = New System.Windows.Forms.Label()
        Me.Label191 = New System.Windows.Forms.Label()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label158 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label189 = New System.Windows.Forms.Label()
        Me.Label_Def_Ftp_Server_Address = New System.Windows.Forms.Label()
        Me.Def_Ftp_Server_Loop_MaximDL_Photo_Export = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Loop_Html_Export = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Loop_Command_Proccesor = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Loop_Current_Dome_Status = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Password = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_MaximDL_Photo_FileName = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_HTML_Template_FileName = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Current_Dome_Status_FileName = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Command_FileName = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_UserName = New System.Windows.Forms.TextBox()
        Me.Def_Ftp_Server_Address = New System.Windows.Forms.TextBox()
        Me.Daily = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Def_Daily_Activate_Daily_Scripts = New System.Windows.Forms.CheckBox()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Planet_AZ_Label = New System.Windows.Forms.Label()
        Me.Planet_DEC_Label = New System.Windows.Forms.Label()
        Me.Planet_Set_Label = New System.Windows.Forms.Label()
        Me.Planet_ALT_Label = New System.Windows.Forms.Label()
        Me.Planet_RA_Label = New System.Windows.Forms.Label()
        Me.Planet_Rise_Label = New System.Windows.Forms.Label()
        Me.Label218 = New System.Windows.Forms.Label()
        Me.Label217 = New System.Windows.Forms.Label()
        Me.Label216 = New System.Windows.Forms.Label()
        Me.Label208 = New System.Windows.Forms.Label()
        Me.Label207 = New System.Windows.Forms.Label()
        Me.Label206 = New System.Windows.Forms.Label()
        Me.Def_Daily_Telescope_Slew_To_Object = New System.Windows.Forms.CheckBox()
        Me.Label209 = New System.Windows.Forms.Label()
        Me.Def_Daily_Object_Selector = New System.Windows.Forms.ComboBox()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Def_Daily_Day_Sunday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Saturday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Friday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Thursday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Wednesday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Tuesday = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Day_Monday = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Daily_Finish = New System.Windows.Forms.GroupBox()
        Me.Def_Daily_Finish_Script_Was_Rised = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Finish_On_Object_Set = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Finish_On_Time = New System.Windows.Forms.CheckBox()
        Me.Label210 = New System.Windows.Forms.Label()
        Me.Def_Daily_Finish_On_Object_Set_Offset = New System.Windows.Forms.MaskedTextBox()
        Me.Def_Daily_Finish_On_Time_Offset = New System.Windows.Forms.MaskedTextBox()
        Me.Label215 = New System.Windows.Forms.Label()
        Me.Label212 = New System.Windows.Forms.Label()
        Me.GroupBox_Daily_Start = New System.Windows.Forms.GroupBox()
        Me.Def_Daily_Start_On_Object_Rise = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Start_On_Time = New System.Windows.Forms.CheckBox()
        Me.Def_Daily_Start_Script_Was_Rised = New System.Windows.Forms.CheckBox()
        Me.Label211 = New System.Windows.Forms.Label()
        Me.Def_Daily_Start_On_Object_Rise_Offset = New System.Windows.Forms.MaskedTextBox()
        Me.Def_Daily_Start_On_Time_Offset = New System.Windows.Forms.MaskedTextBox()
        Me.Button_Send_Config_To_Card = New System.Windows.Forms.Button()
        Me.Button_About = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox_DomeGeometry.SuspendLayout()
        Me.GroupBox_SensorsPosition.SuspendLayout()
        Me.GroupBox_DomeMechanics.SuspendLayout()
        Me.GroupBox_ProgramFlow.SuspendLayout()
        Me.GroupBox_Shutter_Auto_Close.SuspendLayout()
        Me.ConfigTabs.SuspendLayout()
        Me.CardConfiguration.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.Dome.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_DomeRotate.SuspendLayout()
        Me.Shutter_10.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Shutter_20.SuspendLayout()
        Me.Telescope.SuspendLayout()
        Me.GroupBox_Side_Of_Pier_Diagram.SuspendLayout()
        Me.GroupBox_SiteInfo.SuspendLayout()
        Me.GroupBox_ParkSensor.SuspendLayout()
        Me.GroupBox_TelescopeSetup.SuspendLayout()
        Me.GroupBox_Side_Of_Pier.SuspendLayout()
        Me.Program.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox_Program.SuspendLayout()
        Me.GroupBox_AscomBox.SuspendLayout()
        Me.GroupBox_MapPoints.SuspendLayout()
        Me.GroupBox_ASCOMLogFiles.SuspendLayout()
        Me.GroupBox_LogFiles.SuspendLayout()
        Me.Active_Heating_Sensors.SuspendLayout()
        CType(Me.DataGridView_Thermostates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DomeHeat.SuspendLayout()
        Me.GroupBox_Mirror_2_Heater.SuspendLayout()
        Me.GroupBox_Mirror_1_Heater.SuspendLayout()
        Me.GroupBox_Heater_Motor_Box.SuspendLayout()
        Me.GroupBox_Heaters_Edit.SuspendLayout()
        Me.GroupBox_Save_Selected_Heater.SuspendLayout()
        Me.GroupBox_Select_Heater.SuspendLayout()
        Me.GroupBox_Heater_Parameters.SuspendLayout()
        Me.Weather.SuspendLayout()
        Me.Cloud_Sensor_Parameters.SuspendLayout()
        Me.Weather_Station_Parameters.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox_WeatherStation.SuspendLayout()
        Me.GroupBox_CloudSensor.SuspendLayout()
        Me.WWW.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.Daily.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox_Daily_Finish.SuspendLayout()
        Me.GroupBox_Daily_Start.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Def_DomeHomePosition
        '
        Me.Def_DomeHomePosition.Location = New System.Drawing.Point(142, 158)
        Me.Def_DomeHomePosition.Name = "Def_DomeHomePosition"
        Me.Def_DomeHomePosition.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeHomePosition.TabIndex = 0
        Me.Def_DomeHomePosition.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_DomeHomePosition, "Enter Home Sensor Position in degrees." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "More information you can fin" &
        "d in" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Home_Sensor_Adjustment.pdf in /DOC subdirectory.")
        '
        'Def_DomeParkPosition
        '
        Me.Def_DomeParkPosition.Location = New System.Drawing.Point(97, 24)
        Me.Def_DomeParkPosition.Name = "Def_DomeParkPosition"
        Me.Def_DomeParkPosition.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeParkPosition.TabIndex = 1
        Me.Def_DomeParkPosition.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_DomeParkPosition, "Enter Park Position in degrees")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 26)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Home Sensor" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Position"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Park Position "
        '
        'GroupBox_DomeGeometry
        '
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Button_Set_HomeSensor_Position)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label13)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label12)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label14)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label11)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label9)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_DomeHomePosition)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label1)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label10)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label8)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Gem_Axis)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label7)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_DomeRadius)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label4)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_Z0)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label5)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Label6)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_Y0)
        Me.GroupBox_DomeGeometry.Controls.Add(Me.Def_Scope_X0)
        Me.GroupBox_DomeGeometry.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox_DomeGeometry.Name = "GroupBox_DomeGeometry"
        Me.GroupBox_DomeGeometry.Size = New System.Drawing.Size(241, 191)
        Me.GroupBox_DomeGeometry.TabIndex = 59
        Me.GroupBox_DomeGeometry.TabStop = False
        Me.GroupBox_DomeGeometry.Text = "Dome Geometry"
        Me.ToolTip1.SetToolTip(Me.GroupBox_DomeGeometry, "Dome geometry definition" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "please read ""Dome Geometry - Additional Infor" &
        "mation.pdf""" &
        " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "into /DOC subdirectory" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "")
        Me.GroupBox_DomeGeometry.UseCompatibleTextRendering = True
        '
        'Button_Set_HomeSensor_Position
        '
        Me.Button_Set_HomeSensor_Position.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Set_HomeSensor_Position.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Set_HomeSensor_Position.Location = New System.Drawing.Point(84, 156)
        Me.Button_Set_HomeSensor_Position.Name = "Button_Set_HomeSensor_Position"
        Me.Button_Set_HomeSensor_Position.Size = New System.Drawing.Size(49, 23)
        Me.Button_Set_HomeSensor_Position.TabIndex = 17
        Me.Button_Set_HomeSensor_Position.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.Button_Set_HomeSensor_Position, "How to set Home Sensor position:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Steps:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1. Move" &
        " dome to Home Sensor Position and click ""Reset Encoder"" button" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Move dome shutter to the geographical North direction and p" &
        "ress this button")
        Me.Button_Set_HomeSensor_Position.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label13.Location = New System.Drawing.Point(198, 128)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(25, 13)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "mm"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(198, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(25, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "mm"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label14.Location = New System.Drawing.Point(198, 161)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(12, 13)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "°"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(198, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "mm"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(198, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "mm"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(198, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(25, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "mm"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 124)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "GEM Axis Offset - r"
        '
        'Def_Gem_Axis
        '
        Me.Def_Gem_Axis.Location = New System.Drawing.Point(142, 121)
        Me.Def_Gem_Axis.Name = "Def_Gem_Axis"
        Me.Def_Gem_Axis.Size = New System.Drawing.Size(50, 20)
        Me.Def_Gem_Axis.TabIndex = 14
        Me.Def_Gem_Axis.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Gem_Axis, "For help look on Dome Geometry - Additional Information.pdf into /DOC subdirector" &
        "y.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Dome Radius - R"
        '
        'Def_DomeRadius
        '
        Me.Def_DomeRadius.Location = New System.Drawing.Point(142, 95)
        Me.Def_DomeRadius.Name = "Def_DomeRadius"
        Me.Def_DomeRadius.Size = New System.Drawing.Size(50, 20)
        Me.Def_DomeRadius.TabIndex = 12
        Me.Def_DomeRadius.Text = "1500"
        Me.ToolTip1.SetToolTip(Me.Def_DomeRadius, "For help look on Dome Geometry - Additional Information.pdf into /DOC subdirector" &
        "y.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Scope Position Z (+U/-D)"
        '
        'Def_Scope_Z0
        '
        Me.Def_Scope_Z0.Location = New System.Drawing.Point(142, 71)
        Me.Def_Scope_Z0.Name = "Def_Scope_Z0"
        Me.Def_Scope_Z0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_Z0.TabIndex = 10
        Me.Def_Scope_Z0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Scope_Z0, "For help look on Dome Geometry - Additional Information.pdf into /DOC subdirector" &
        "y.")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Scope Position Y (+E/-W)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Scope Position X (+S/-N)"
        '
        'Def_Scope_Y0
        '
        Me.Def_Scope_Y0.Location = New System.Drawing.Point(142, 45)
        Me.Def_Scope_Y0.Name = "Def_Scope_Y0"
        Me.Def_Scope_Y0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_Y0.TabIndex = 7
        Me.Def_Scope_Y0.Text = "0"
        '
        'Def_Scope_X0
        '
        Me.Def_Scope_X0.Location = New System.Drawing.Point(142, 19)
        Me.Def_Scope_X0.Name = "Def_Scope_X0"
        Me.Def_Scope_X0.Size = New System.Drawing.Size(50, 20)
        Me.Def_Scope_X0.TabIndex = 6
        Me.Def_Scope_X0.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Def_Scope_X0, "For help look on Dome Geometry - Additional Information.pdf into /DOC subdirector" &
        "y.")
        '
        'Label165
        '
        Me.Label165.AutoSize = True
        Me.Label165.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label165.Location = New System.Drawing.Point(194, 57)
        Me.Label165.Name = "Label165"
        Me.Label165.Size = New System.Drawing.Size(12, 13)
        Me.Label165.TabIndex = 16
        Me.Label165.Text = "°"
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.Location = New System.Drawing.Point(7, 60)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(131, 13)
        Me.Label164.TabIndex = 15
        Me.Label164.Text = "Shutter Max Open Degree"
        '
        'Def_Shutter_1_MaxOpening_Degree
        '
        Me.Def_Shutter_1_MaxOpening_Degree.Location = New System.Drawing.Point(153, 57)
        Me.Def_Shutter_1_MaxOpening_Degree.Name = "Def_Shutter_1_MaxOpening_Degree"
        Me.Def_Shutter_1_MaxOpening_Degree.Size = New System.Drawing.Size(38, 20)
        Me.Def_Shutter_1_MaxOpening_Degree.TabIndex = 14
        Me.Def_Shutter_1_MaxOpening_Degree.Text = "180"
        Me.ToolTip1.SetToolTip(Me.Def_Shutter_1_MaxOpening_Degree, "Max degree for opened shutter. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For 3M, 4M and 55M domes set this v" &
        "alue to 90.")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label15.Location = New System.Drawing.Point(153, 27)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(12, 13)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "°"
        '
        'GroupBox_SensorsPosition
        '
        Me.GroupBox_SensorsPosition.Controls.Add(Me.ButtonSetParkPosition)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Label15)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Def_DomeParkPosition)
        Me.GroupBox_SensorsPosition.Controls.Add(Me.Label2)
        Me.GroupBox_SensorsPosition.Location = New System.Drawing.Point(6, 201)
        Me.GroupBox_SensorsPosition.Name = "GroupBox_SensorsPosition"
        Me.GroupBox_SensorsPosition.Size = New System.Drawing.Size(241, 59)
        Me.GroupBox_SensorsPosition.TabIndex = 60
        Me.GroupBox_SensorsPosition.TabStop = False
        Me.GroupBox_SensorsPosition.Text = "At Park Position"
        Me.GroupBox_SensorsPosition.UseCompatibleTextRendering = True
        '
        'ButtonSetParkPosition
        '
        Me.ButtonSetParkPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonSetParkPosition.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonSetParkPosition.Location = New System.Drawing.Point(178, 25)
        Me.ButtonSetParkPosition.Name = "ButtonSetParkPosition"
        Me.ButtonSetParkPosition.Size = New System.Drawing.Size(51, 20)
        Me.ButtonSetParkPosition.TabIndex = 18
        Me.ButtonSetParkPosition.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.ButtonSetParkPosition, "Set current dome azimuth as Park Position")
        Me.ButtonSetParkPosition.UseVisualStyleBackColor = True
        '
        'ButtonSaveSettings
        '
        Me.ButtonSaveSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonSaveSettings.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonSaveSettings.Location = New System.Drawing.Point(250, 493)
        Me.ButtonSaveSettings.Name = "ButtonSaveSettings"
        Me.ButtonSaveSettings.Size = New System.Drawing.Size(89, 42)
        Me.ButtonSaveSettings.TabIndex = 64
        Me.ButtonSaveSettings.Text = "Save" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Settings"
        Me.ToolTip1.SetToolTip(Me.ButtonSaveSettings, "Save current settings")
        Me.ButtonSaveSettings.UseVisualStyleBackColor = True
        '
        'Button_Restore_Default
        '
        Me.Button_Restore_Default.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Restore_Default.Location = New System.Drawing.Point(315, 19)
        Me.Button_Restore_Default.Name = "Button_Restore_Default"
        Me.Button_Restore_Default.Size = New System.Drawing.Size(149, 51)
        Me.Button_Restore_Default.TabIndex = 65
        Me.Button_Restore_Default.Text = "Restore" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Default"
        Me.ToolTip1.SetToolTip(Me.Button_Restore_Default, resources.GetString("Button_Restore_Default.ToolTip"))
        Me.Button_Restore_Default.UseVisualStyleBackColor = True
        '
        'Button_Exit
        '
        Me.Button_Exit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Exit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Exit.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Exit.Location = New System.Drawing.Point(453, 493)
        Me.Button_Exit.Name = "Button_Exit"
        Me.Button_Exit.Size = New System.Drawing.Size(44, 42)
        Me.Button_Exit.TabIndex = 66
        Me.Button_Exit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.Button_Exit, "Close config window")
        Me.Button_Exit.UseVisualStyleBackColor = True
        '
        'GroupBox_DomeMechanics
        '
        Me.GroupBox_DomeMechanics.Controls.Add(Me.Button_Calibrate_Engine)
        Me.GroupBox_DomeMechanics.Controls.Add(Me.ButtonCalibrate)
        Me.GroupBox_DomeMechanics.Controls.Add(Me.Button_ResetDerotateCounter)
        Me.GroupBox_DomeMechanics.Location = New System.Drawing.Point(257, 287)
        Me.GroupBox_DomeMechanics.Name = "GroupBox_DomeMechanics"
        Me.GroupBox_DomeMechanics.Size = New System.Drawing.Size(220, 104)
        Me.GroupBox_DomeMechanics.TabIndex = 61
        Me.GroupBox_DomeMechanics.TabStop = False
        Me.GroupBox_DomeMechanics.Text = "Dome Counters and encoder calib."
        Me.GroupBox_DomeMechanics.UseCompatibleTextRendering = True
        '
        'Button_Calibrate_Engine
        '
        Me.Button_Calibrate_Engine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Button_Calibrate_Engine.ForeColor = System.Drawing.Color.Maroon
        Me.Button_Calibrate_Engine.Location = New System.Drawing.Point(95, 21)
        Me.Button_Calibrate_Engine.Name = "Button_Calibrate_Engine"
        Me.Button_Calibrate_Engine.Size = New System.Drawing.Size(120, 39)
        Me.Button_Calibrate_Engine.TabIndex = 90
        Me.Button_Calibrate_Engine.Text = "Calibrate Dome " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Motor Inertia"
        Me.ToolTip1.SetToolTip(Me.Button_Calibrate_Engine, "Calibrate dome rotate motor inertia." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dome will take 120 cali" &
        "bration steps. It can take around 40 minutes.")
        Me.Button_Calibrate_Engine.UseVisualStyleBackColor = True
        '
        'ButtonCalibrate
        '
        Me.ButtonCalibrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ButtonCalibrate.ForeColor = System.Drawing.Color.Maroon
        Me.ButtonCalibrate.Location = New System.Drawing.Point(95, 60)
        Me.ButtonCalibrate.Name = "ButtonCalibrate"
        Me.ButtonCalibrate.Size = New System.Drawing.Size(120, 34)
        Me.ButtonCalibrate.TabIndex = 63
        Me.ButtonCalibrate.Text = "Calibrate Dome" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Encoder"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
