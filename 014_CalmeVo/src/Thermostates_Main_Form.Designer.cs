namespace CalmeVo
{
    partial class Thermostates_Main_Form
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.button1 = new System.Windows.Forms.Button();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.label_Trend_Internal_Long = new System.Windows.Forms.Label();
            this.label_Trend_External_Long = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label_rel = new System.Windows.Forms.Label();
            this.label_pot_off = new System.Windows.Forms.Label();
            this.label_pot_on = new System.Windows.Forms.Label();
            this.label_temp_ext = new System.Windows.Forms.Label();
            this.label_temp_in = new System.Windows.Forms.Label();
            this.comboBoxwork_mode = new System.Windows.Forms.ComboBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.comboBox_sensor_select = new System.Windows.Forms.ComboBox();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.numericUpDown_temp_on = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_temp_off = new System.Windows.Forms.NumericUpDown();
            this.label11 = new System.Windows.Forms.Label();
            this.numericUpDown_pot_on_min = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_pot_on_max = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_pot_off_max = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_pot_off_min = new System.Windows.Forms.NumericUpDown();
            this.label12 = new System.Windows.Forms.Label();
            this.checkBox_Read_Data = new System.Windows.Forms.CheckBox();
            this.comboBox_termostats = new System.Windows.Forms.ComboBox();
            this.label13 = new System.Windows.Forms.Label();
            this.textBox_Name = new System.Windows.Forms.TextBox();
            this.label14 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.button_Calculate_Offset = new System.Windows.Forms.Button();
            this.label53 = new System.Windows.Forms.Label();
            this.label52 = new System.Windows.Forms.Label();
            this.label51 = new System.Windows.Forms.Label();
            this.label18 = new System.Windows.Forms.Label();
            this.label17 = new System.Windows.Forms.Label();
            this.numericUpDown_Sensor_Offset_EXT = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_Sensor_Offset_INT = new System.Windows.Forms.NumericUpDown();
            this.groupBox_Dew_Settings = new System.Windows.Forms.GroupBox();
            this.label46 = new System.Windows.Forms.Label();
            this.label45 = new System.Windows.Forms.Label();
            this.label44 = new System.Windows.Forms.Label();
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_PID_Histeresis = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_PID_Heater_On_Time_In_Seconds = new System.Windows.Forms.NumericUpDown();
            this.label22 = new System.Windows.Forms.Label();
            this.label38 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.button_Calibrate = new System.Windows.Forms.Button();
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_PID_Calibration_Temperature = new System.Windows.Forms.NumericUpDown();
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds = new System.Windows.Forms.NumericUpDown();
            this.label35 = new System.Windows.Forms.Label();
            this.label36 = new System.Windows.Forms.Label();
            this.label32 = new System.Windows.Forms.Label();
            this.label21 = new System.Windows.Forms.Label();
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating = new System.Windows.Forms.NumericUpDown();
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.button_Default_Motors = new System.Windows.Forms.Button();
            this.button_Default_PID_Cooler = new System.Windows.Forms.Button();
            this.button_Default_PID_Heater = new System.Windows.Forms.Button();
            this.button_Default_Box = new System.Windows.Forms.Button();
            this.groupBox9 = new System.Windows.Forms.GroupBox();
            this.label23 = new System.Windows.Forms.Label();
            this.label_Firmware_Version = new System.Windows.Forms.Label();
            this.label20 = new System.Windows.Forms.Label();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.label41 = new System.Windows.Forms.Label();
            this.label40 = new System.Windows.Forms.Label();
            this.label39 = new System.Windows.Forms.Label();
            this.label43 = new System.Windows.Forms.Label();
            this.button_Relay_Off = new System.Windows.Forms.Button();
            this.button_Relay_On = new System.Windows.Forms.Button();
            this.numericUpDown_Read_Interval = new System.Windows.Forms.NumericUpDown();
            this.zg1 = new ZedGraph.ZedGraphControl();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.comboBox_Select_Thermostate_By_Name = new System.Windows.Forms.ComboBox();
            this.label30 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.groupBox_PID_State = new System.Windows.Forms.GroupBox();
            this.label_Trend_Info = new System.Windows.Forms.Label();
            this.label_PID_Info = new System.Windows.Forms.Label();
            this.button_PID_Off = new System.Windows.Forms.Button();
            this.button_PID_On = new System.Windows.Forms.Button();
            this.label_PID_State = new System.Windows.Forms.Label();
            this.numericUpDown_PID_Set_Point_Temperature_Offset = new System.Windows.Forms.NumericUpDown();
            this.label1 = new System.Windows.Forms.Label();
            this.label25 = new System.Windows.Forms.Label();
            this.numericUpDown_PID_Set_Point_Temperature = new System.Windows.Forms.NumericUpDown();
            this.groupBox_Chart = new System.Windows.Forms.GroupBox();
            this.label_Trend_Internal_Short = new System.Windows.Forms.Label();
            this.label_Trend_External_Short = new System.Windows.Forms.Label();
            this.groupBox_Display_Internal = new System.Windows.Forms.GroupBox();
            this.groupBox_Display_External = new System.Windows.Forms.GroupBox();
            this.groupBox_Relay_Display = new System.Windows.Forms.GroupBox();
            this.comboBox_PID_Mode = new System.Windows.Forms.ComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.groupBox_Pid_Def_Mode_Settings_Parameters = new System.Windows.Forms.GroupBox();
            this.label34 = new System.Windows.Forms.Label();
            this.label33 = new System.Windows.Forms.Label();
            this.groupBox_Dew_Point = new System.Windows.Forms.GroupBox();
            this.textBox_Dew_Point = new System.Windows.Forms.TextBox();
            this.label28 = new System.Windows.Forms.Label();
            this.label29 = new System.Windows.Forms.Label();
            this.label24 = new System.Windows.Forms.Label();
            this.label19 = new System.Windows.Forms.Label();
            this.numericUpDown_Dew_Humidity = new System.Windows.Forms.NumericUpDown();
            this.groupBox_Pot_Valoes = new System.Windows.Forms.GroupBox();
            this.label31 = new System.Windows.Forms.Label();
            this.label_Work_Mode = new System.Windows.Forms.Label();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.Main = new System.Windows.Forms.TabPage();
            this.Graph = new System.Windows.Forms.TabPage();
            this.PIDSettings = new System.Windows.Forms.TabPage();
            this.groupBox_PID_Calib_Results = new System.Windows.Forms.GroupBox();
            this.label50 = new System.Windows.Forms.Label();
            this.label49 = new System.Windows.Forms.Label();
            this.label48 = new System.Windows.Forms.Label();
            this.label47 = new System.Windows.Forms.Label();
            this.MainSettings = new System.Windows.Forms.TabPage();
            this.groupBox_Graph = new System.Windows.Forms.GroupBox();
            this.numericUpDown_Data_Loger = new System.Windows.Forms.NumericUpDown();
            this.label26 = new System.Windows.Forms.Label();
            this.groupBox_PC_Controll_Settings = new System.Windows.Forms.GroupBox();
            this.label42 = new System.Windows.Forms.Label();
            this.label37 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_temp_on)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_temp_off)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_on_min)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_on_max)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_off_max)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_off_min)).BeginInit();
            this.groupBox7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Sensor_Offset_EXT)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Sensor_Offset_INT)).BeginInit();
            this.groupBox_Dew_Settings.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Max_Wait_Time_For_Calibrate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Histeresis)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_On_Time_In_Seconds)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Calibration_Temperature)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_DeltaT_On_Seconds_Heating)).BeginInit();
            this.groupBox8.SuspendLayout();
            this.groupBox9.SuspendLayout();
            this.groupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Read_Interval)).BeginInit();
            this.groupBox5.SuspendLayout();
            this.groupBox_PID_State.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Set_Point_Temperature_Offset)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Set_Point_Temperature)).BeginInit();
            this.groupBox_Chart.SuspendLayout();
            this.groupBox_Display_Internal.SuspendLayout();
            this.groupBox_Display_External.SuspendLayout();
            this.groupBox_Relay_Display.SuspendLayout();
            this.groupBox_Pid_Def_Mode_Settings_Parameters.SuspendLayout();
            this.groupBox_Dew_Point.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Dew_Humidity)).BeginInit();
            this.groupBox_Pot_Valoes.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.Main.SuspendLayout();
            this.Graph.SuspendLayout();
            this.PIDSettings.SuspendLayout();
            this.groupBox_PID_Calib_Results.SuspendLayout();
            this.MainSettings.SuspendLayout();
            this.groupBox_Graph.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Data_Loger)).BeginInit();
            this.groupBox_PC_Controll_Settings.SuspendLayout();
            this.SuspendLayout();
            // 
            // button1
            // 
            this.button1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.button1.ForeColor = System.Drawing.Color.Maroon;
            this.button1.Location = new System.Drawing.Point(9, 19);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(228, 45);
            this.button1.TabIndex = 0;
            this.button1.Text = "Search All Connected Thermostates";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // timer1
            // 
            this.timer1.Interval = 1000;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // label_Trend_Internal_Long
            // 
            this.label_Trend_Internal_Long.AutoSize = true;
            this.label_Trend_Internal_Long.Location = new System.Drawing.Point(6, 17);
            this.label_Trend_Internal_Long.Name = "label_Trend_Internal_Long";
            this.label_Trend_Internal_Long.Size = new System.Drawing.Size(42, 13);
            this.label_Trend_Internal_Long.TabIndex = 1;
            this.label_Trend_Internal_Long.Text = "Internal";
            this.label_Trend_Internal_Long.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_Trend_External_Long
            // 
            this.label_Trend_External_Long.AutoSize = true;
            this.label_Trend_External_Long.Location = new System.Drawing.Point(6, 17);
            this.label_Trend_External_Long.Name = "label_Trend_External_Long";
            this.label_Trend_External_Long.Size = new System.Drawing.Size(45, 13);
            this.label_Trend_External_Long.TabIndex = 2;
            this.label_Trend_External_Long.Text = "External";
            this.label_Trend_External_Long.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(6, 53);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(52, 13);
            this.label3.TabIndex = 4;
            this.label3.Text = "Rel. OFF:";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(6, 25);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(51, 13);
            this.label4.TabIndex = 3;
            this.label4.Text = "Rel.  ON:";
            // 
            // label_rel
            // 
            this.label_rel.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F);
            this.label_rel.Location = new System.Drawing.Point(6, 15);
            this.label_rel.Name = "label_rel";
            this.label_rel.Size = new System.Drawing.Size(58, 33);
            this.label_rel.TabIndex = 10;
            this.label_rel.Text = "OFF";
            this.label_rel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_pot_off
            // 
            this.label_pot_off.Location = new System.Drawing.Point(57, 53);
            this.label_pot_off.Name = "label_pot_off";
            this.label_pot_off.Size = new System.Drawing.Size(55, 13);
            this.label_pot_off.TabIndex = 9;
            this.label_pot_off.Text = "00.00°C";
            // 
            // label_pot_on
            // 
            this.label_pot_on.Location = new System.Drawing.Point(57, 25);
            this.label_pot_on.Name = "label_pot_on";
            this.label_pot_on.Size = new System.Drawing.Size(55, 13);
            this.label_pot_on.TabIndex = 8;
            this.label_pot_on.Text = "00.00°C";
            // 
            // label_temp_ext
            // 
            this.label_temp_ext.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F);
            this.label_temp_ext.Location = new System.Drawing.Point(0, 38);
            this.label_temp_ext.Name = "label_temp_ext";
            this.label_temp_ext.Size = new System.Drawing.Size(115, 33);
            this.label_temp_ext.TabIndex = 7;
            this.label_temp_ext.Text = "00.00°C";
            this.label_temp_ext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_temp_in
            // 
            this.label_temp_in.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label_temp_in.Location = new System.Drawing.Point(2, 38);
            this.label_temp_in.Name = "label_temp_in";
            this.label_temp_in.Size = new System.Drawing.Size(114, 33);
            this.label_temp_in.TabIndex = 6;
            this.label_temp_in.Text = "00.00°C";
            this.label_temp_in.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // comboBoxwork_mode
            // 
            this.comboBoxwork_mode.DropDownHeight = 100;
            this.comboBoxwork_mode.DropDownWidth = 100;
            this.comboBoxwork_mode.FormattingEnabled = true;
            this.comboBoxwork_mode.IntegralHeight = false;
            this.comboBoxwork_mode.Items.AddRange(new object[] {
            "Automatic",
            "PCControl",
            "PCManual",
            "PID Heater",
            "PID Cooler"});
            this.comboBoxwork_mode.Location = new System.Drawing.Point(125, 127);
            this.comboBoxwork_mode.Name = "comboBoxwork_mode";
            this.comboBoxwork_mode.Size = new System.Drawing.Size(112, 21);
            this.comboBoxwork_mode.TabIndex = 11;
            this.comboBoxwork_mode.SelectedIndexChanged += new System.EventHandler(this.comboBoxwork_mode_SelectedIndexChanged);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(6, 130);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(96, 13);
            this.label6.TabIndex = 12;
            this.label6.Text = "Select Work Mode";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(6, 151);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(109, 26);
            this.label7.TabIndex = 14;
            this.label7.Text = "Select Temp. Sensor \r\nfor Relay Controll";
            // 
            // comboBox_sensor_select
            // 
            this.comboBox_sensor_select.DropDownHeight = 100;
            this.comboBox_sensor_select.DropDownWidth = 100;
            this.comboBox_sensor_select.FormattingEnabled = true;
            this.comboBox_sensor_select.IntegralHeight = false;
            this.comboBox_sensor_select.Items.AddRange(new object[] {
            "Internal",
            "External"});
            this.comboBox_sensor_select.Location = new System.Drawing.Point(125, 154);
            this.comboBox_sensor_select.Name = "comboBox_sensor_select";
            this.comboBox_sensor_select.Size = new System.Drawing.Size(112, 21);
            this.comboBox_sensor_select.TabIndex = 13;
            this.comboBox_sensor_select.SelectedIndexChanged += new System.EventHandler(this.comboBox_sensor_select_SelectedIndexChanged);
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(13, 19);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(113, 13);
            this.label8.TabIndex = 15;
            this.label8.Text = "PC Control Temp. Min.";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(13, 45);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(113, 13);
            this.label9.TabIndex = 16;
            this.label9.Text = "PC Control Temp. Max";
            // 
            // numericUpDown_temp_on
            // 
            this.numericUpDown_temp_on.DecimalPlaces = 1;
            this.numericUpDown_temp_on.Location = new System.Drawing.Point(132, 17);
            this.numericUpDown_temp_on.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_temp_on.Name = "numericUpDown_temp_on";
            this.numericUpDown_temp_on.Size = new System.Drawing.Size(60, 20);
            this.numericUpDown_temp_on.TabIndex = 17;
            this.numericUpDown_temp_on.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_temp_on.ValueChanged += new System.EventHandler(this.numericUpDown_temp_on_ValueChanged);
            // 
            // numericUpDown_temp_off
            // 
            this.numericUpDown_temp_off.DecimalPlaces = 1;
            this.numericUpDown_temp_off.Location = new System.Drawing.Point(132, 43);
            this.numericUpDown_temp_off.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_temp_off.Name = "numericUpDown_temp_off";
            this.numericUpDown_temp_off.Size = new System.Drawing.Size(60, 20);
            this.numericUpDown_temp_off.TabIndex = 18;
            this.numericUpDown_temp_off.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_temp_off.ValueChanged += new System.EventHandler(this.numericUpDown_temp_off_ValueChanged);
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(14, 25);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(41, 13);
            this.label11.TabIndex = 20;
            this.label11.Text = "On Min";
            // 
            // numericUpDown_pot_on_min
            // 
            this.numericUpDown_pot_on_min.DecimalPlaces = 1;
            this.numericUpDown_pot_on_min.Location = new System.Drawing.Point(14, 41);
            this.numericUpDown_pot_on_min.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_pot_on_min.Name = "numericUpDown_pot_on_min";
            this.numericUpDown_pot_on_min.Size = new System.Drawing.Size(56, 20);
            this.numericUpDown_pot_on_min.TabIndex = 21;
            this.numericUpDown_pot_on_min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_pot_on_min.ValueChanged += new System.EventHandler(this.numericUpDown_pot_on_min_ValueChanged);
            // 
            // numericUpDown_pot_on_max
            // 
            this.numericUpDown_pot_on_max.DecimalPlaces = 1;
            this.numericUpDown_pot_on_max.Location = new System.Drawing.Point(103, 41);
            this.numericUpDown_pot_on_max.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_pot_on_max.Name = "numericUpDown_pot_on_max";
            this.numericUpDown_pot_on_max.Size = new System.Drawing.Size(56, 20);
            this.numericUpDown_pot_on_max.TabIndex = 22;
            this.numericUpDown_pot_on_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_pot_on_max.ValueChanged += new System.EventHandler(this.numericUpDown_pot_on_max_ValueChanged);
            // 
            // numericUpDown_pot_off_max
            // 
            this.numericUpDown_pot_off_max.DecimalPlaces = 1;
            this.numericUpDown_pot_off_max.Location = new System.Drawing.Point(103, 80);
            this.numericUpDown_pot_off_max.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_pot_off_max.Name = "numericUpDown_pot_off_max";
            this.numericUpDown_pot_off_max.Size = new System.Drawing.Size(56, 20);
            this.numericUpDown_pot_off_max.TabIndex = 25;
            this.numericUpDown_pot_off_max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_pot_off_max.ValueChanged += new System.EventHandler(this.numericUpDown_pot_off_max_ValueChanged);
            // 
            // numericUpDown_pot_off_min
            // 
            this.numericUpDown_pot_off_min.DecimalPlaces = 1;
            this.numericUpDown_pot_off_min.Location = new System.Drawing.Point(14, 80);
            this.numericUpDown_pot_off_min.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_pot_off_min.Name = "numericUpDown_pot_off_min";
            this.numericUpDown_pot_off_min.Size = new System.Drawing.Size(56, 20);
            this.numericUpDown_pot_off_min.TabIndex = 24;
            this.numericUpDown_pot_off_min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.numericUpDown_pot_off_min.ValueChanged += new System.EventHandler(this.numericUpDown_pot_off_min_ValueChanged);
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(14, 64);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(41, 13);
            this.label12.TabIndex = 23;
            this.label12.Text = "Off Min";
            // 
            // checkBox_Read_Data
            // 
            this.checkBox_Read_Data.AutoSize = true;
            this.checkBox_Read_Data.Location = new System.Drawing.Point(225, 52);
            this.checkBox_Read_Data.Name = "checkBox_Read_Data";
            this.checkBox_Read_Data.Size = new System.Drawing.Size(78, 17);
            this.checkBox_Read_Data.TabIndex = 27;
            this.checkBox_Read_Data.Text = "Read Data";
            this.checkBox_Read_Data.UseVisualStyleBackColor = true;
            this.checkBox_Read_Data.CheckedChanged += new System.EventHandler(this.checkBox_Read_Data_CheckedChanged);
            // 
            // comboBox_termostats
            // 
            this.comboBox_termostats.FormattingEnabled = true;
            this.comboBox_termostats.Location = new System.Drawing.Point(125, 74);
            this.comboBox_termostats.Name = "comboBox_termostats";
            this.comboBox_termostats.Size = new System.Drawing.Size(112, 21);
            this.comboBox_termostats.TabIndex = 28;
            this.comboBox_termostats.SelectedIndexChanged += new System.EventHandler(this.comboBox_termostats_SelectedIndexChanged);
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(127, 9);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(0, 13);
            this.label13.TabIndex = 29;
            // 
            // textBox_Name
            // 
            this.textBox_Name.Location = new System.Drawing.Point(125, 101);
            this.textBox_Name.Name = "textBox_Name";
            this.textBox_Name.Size = new System.Drawing.Size(112, 20);
            this.textBox_Name.TabIndex = 30;
            this.textBox_Name.TextChanged += new System.EventHandler(this.textBox_Name_TextChanged);
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Location = new System.Drawing.Point(6, 104);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(116, 13);
            this.label14.TabIndex = 29;
            this.label14.Text = "Set Thermostate Name";
            // 
            // label15
            // 
            this.label15.AutoSize = true;
            this.label15.Location = new System.Drawing.Point(100, 25);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(44, 13);
            this.label15.TabIndex = 20;
            this.label15.Text = "On Max";
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Location = new System.Drawing.Point(103, 64);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(44, 13);
            this.label16.TabIndex = 23;
            this.label16.Text = "Off Max";
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.button_Calculate_Offset);
            this.groupBox7.Controls.Add(this.label53);
            this.groupBox7.Controls.Add(this.label52);
            this.groupBox7.Controls.Add(this.label51);
            this.groupBox7.Controls.Add(this.label18);
            this.groupBox7.Controls.Add(this.label17);
            this.groupBox7.Controls.Add(this.numericUpDown_Sensor_Offset_EXT);
            this.groupBox7.Controls.Add(this.numericUpDown_Sensor_Offset_INT);
            this.groupBox7.Location = new System.Drawing.Point(450, 3);
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.Size = new System.Drawing.Size(172, 149);
            this.groupBox7.TabIndex = 33;
            this.groupBox7.TabStop = false;
            this.groupBox7.Text = "Sensor Temperature  Offset";
            // 
            // button_Calculate_Offset
            // 
            this.button_Calculate_Offset.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.button_Calculate_Offset.ForeColor = System.Drawing.Color.Maroon;
            this.button_Calculate_Offset.Location = new System.Drawing.Point(9, 19);
            this.button_Calculate_Offset.Name = "button_Calculate_Offset";
            this.button_Calculate_Offset.Size = new System.Drawing.Size(157, 23);
            this.button_Calculate_Offset.TabIndex = 2;
            this.button_Calculate_Offset.Text = "Calculate Sensor Offset";
            this.button_Calculate_Offset.UseVisualStyleBackColor = true;
            this.button_Calculate_Offset.Click += new System.EventHandler(this.button_Calculate_Offset_Click);
            // 
            // label53
            // 
            this.label53.AutoSize = true;
            this.label53.Location = new System.Drawing.Point(148, 79);
            this.label53.Name = "label53";
            this.label53.Size = new System.Drawing.Size(18, 13);
            this.label53.TabIndex = 27;
            this.label53.Text = "°C";
            // 
            // label52
            // 
            this.label52.AutoSize = true;
            this.label52.Location = new System.Drawing.Point(148, 78);
            this.label52.Name = "label52";
            this.label52.Size = new System.Drawing.Size(18, 13);
            this.label52.TabIndex = 27;
            this.label52.Text = "°C";
            // 
            // label51
            // 
            this.label51.AutoSize = true;
            this.label51.Location = new System.Drawing.Point(148, 51);
            this.label51.Name = "label51";
            this.label51.Size = new System.Drawing.Size(18, 13);
            this.label51.TabIndex = 27;
            this.label51.Text = "°C";
            // 
            // label18
            // 
            this.label18.AutoSize = true;
            this.label18.Location = new System.Drawing.Point(6, 80);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(48, 13);
            this.label18.TabIndex = 1;
            this.label18.Text = "External:";
            // 
            // label17
            // 
            this.label17.AutoSize = true;
            this.label17.Location = new System.Drawing.Point(6, 51);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(45, 13);
            this.label17.TabIndex = 1;
            this.label17.Text = "Internal:";
            // 
            // numericUpDown_Sensor_Offset_EXT
            // 
            this.numericUpDown_Sensor_Offset_EXT.DecimalPlaces = 1;
            this.numericUpDown_Sensor_Offset_EXT.Location = new System.Drawing.Point(73, 78);
            this.numericUpDown_Sensor_Offset_EXT.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_Sensor_Offset_EXT.Name = "numericUpDown_Sensor_Offset_EXT";
            this.numericUpDown_Sensor_Offset_EXT.Size = new System.Drawing.Size(72, 20);
            this.numericUpDown_Sensor_Offset_EXT.TabIndex = 0;
            this.numericUpDown_Sensor_Offset_EXT.ValueChanged += new System.EventHandler(this.numericUpDown_Sensor_Offset_EXT_ValueChanged);
            // 
            // numericUpDown_Sensor_Offset_INT
            // 
            this.numericUpDown_Sensor_Offset_INT.DecimalPlaces = 1;
            this.numericUpDown_Sensor_Offset_INT.Location = new System.Drawing.Point(73, 49);
            this.numericUpDown_Sensor_Offset_INT.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_Sensor_Offset_INT.Name = "numericUpDown_Sensor_Offset_INT";
            this.numericUpDown_Sensor_Offset_INT.Size = new System.Drawing.Size(72, 20);
            this.numericUpDown_Sensor_Offset_INT.TabIndex = 0;
            this.numericUpDown_Sensor_Offset_INT.ValueChanged += new System.EventHandler(this.numericUpDown_Sensor_Offset_INT_ValueChanged);
            // 
            // groupBox_Dew_Settings
            // 
            this.groupBox_Dew_Settings.Controls.Add(this.label46);
            this.groupBox_Dew_Settings.Controls.Add(this.label45);
            this.groupBox_Dew_Settings.Controls.Add(this.label44);
            this.groupBox_Dew_Settings.Controls.Add(this.numericUpDown_PID_Max_Wait_Time_For_Calibrate);
            this.groupBox_Dew_Settings.Controls.Add(this.numericUpDown_PID_Histeresis);
            this.groupBox_Dew_Settings.Controls.Add(this.numericUpDown_PID_Heater_On_Time_In_Seconds);
            this.groupBox_Dew_Settings.Controls.Add(this.label22);
            this.groupBox_Dew_Settings.Controls.Add(this.label38);
            this.groupBox_Dew_Settings.Controls.Add(this.label2);
            this.groupBox_Dew_Settings.Controls.Add(this.button_Calibrate);
            this.groupBox_Dew_Settings.Location = new System.Drawing.Point(3, 3);
            this.groupBox_Dew_Settings.Name = "groupBox_Dew_Settings";
            this.groupBox_Dew_Settings.Size = new System.Drawing.Size(229, 149);
            this.groupBox_Dew_Settings.TabIndex = 39;
            this.groupBox_Dew_Settings.TabStop = false;
            this.groupBox_Dew_Settings.Text = "PID Calibrate Parameters";
            // 
            // label46
            // 
            this.label46.AutoSize = true;
            this.label46.Location = new System.Drawing.Point(169, 106);
            this.label46.Name = "label46";
            this.label46.Size = new System.Drawing.Size(12, 13);
            this.label46.TabIndex = 27;
            this.label46.Text = "s";
            // 
            // label45
            // 
            this.label45.AutoSize = true;
            this.label45.Location = new System.Drawing.Point(169, 78);
            this.label45.Name = "label45";
            this.label45.Size = new System.Drawing.Size(18, 13);
            this.label45.TabIndex = 27;
            this.label45.Text = "°C";
            // 
            // label44
            // 
            this.label44.AutoSize = true;
            this.label44.Location = new System.Drawing.Point(169, 51);
            this.label44.Name = "label44";
            this.label44.Size = new System.Drawing.Size(12, 13);
            this.label44.TabIndex = 27;
            this.label44.Text = "s";
            // 
            // numericUpDown_PID_Max_Wait_Time_For_Calibrate
            // 
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.DecimalPlaces = 2;
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Increment = new decimal(new int[] {
            25,
            0,
            0,
            196608});
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Location = new System.Drawing.Point(92, 117);
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Maximum = new decimal(new int[] {
            6000,
            0,
            0,
            0});
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Name = "numericUpDown_PID_Max_Wait_Time_For_Calibrate";
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.TabIndex = 6;
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericUpDown_PID_Max_Wait_Time_For_Calibrate.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Max_Wait_Time_For_Calibrate_ValueChanged);
            // 
            // numericUpDown_PID_Histeresis
            // 
            this.numericUpDown_PID_Histeresis.DecimalPlaces = 2;
            this.numericUpDown_PID_Histeresis.Increment = new decimal(new int[] {
            25,
            0,
            0,
            196608});
            this.numericUpDown_PID_Histeresis.Location = new System.Drawing.Point(92, 80);
            this.numericUpDown_PID_Histeresis.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Histeresis.Name = "numericUpDown_PID_Histeresis";
            this.numericUpDown_PID_Histeresis.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_Histeresis.TabIndex = 6;
            this.numericUpDown_PID_Histeresis.ValueChanged += new System.EventHandler(this.numericUpDown_Hysteresis_ValueChanged);
            // 
            // numericUpDown_PID_Heater_On_Time_In_Seconds
            // 
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.DecimalPlaces = 2;
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Location = new System.Drawing.Point(92, 47);
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Name = "numericUpDown_PID_Heater_On_Time_In_Seconds";
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.TabIndex = 5;
            this.numericUpDown_PID_Heater_On_Time_In_Seconds.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Heater_On_Time_In_Seconds_ValueChanged);
            // 
            // label22
            // 
            this.label22.AutoSize = true;
            this.label22.Location = new System.Drawing.Point(6, 51);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(84, 13);
            this.label22.TabIndex = 4;
            this.label22.Text = "Heater ON Time";
            // 
            // label38
            // 
            this.label38.AutoSize = true;
            this.label38.Location = new System.Drawing.Point(6, 114);
            this.label38.Name = "label38";
            this.label38.Size = new System.Drawing.Size(81, 26);
            this.label38.TabIndex = 4;
            this.label38.Text = "Max Wait Time \r\nfor Calibrate";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(6, 82);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(55, 13);
            this.label2.TabIndex = 4;
            this.label2.Text = "Hysteresis";
            // 
            // button_Calibrate
            // 
            this.button_Calibrate.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.button_Calibrate.ForeColor = System.Drawing.Color.Maroon;
            this.button_Calibrate.Location = new System.Drawing.Point(6, 19);
            this.button_Calibrate.Name = "button_Calibrate";
            this.button_Calibrate.Size = new System.Drawing.Size(157, 23);
            this.button_Calibrate.TabIndex = 3;
            this.button_Calibrate.Text = "Calibrate";
            this.button_Calibrate.UseVisualStyleBackColor = true;
            this.button_Calibrate.Click += new System.EventHandler(this.button_Calibrate_Click);
            // 
            // numericUpDown_PID_Heater_Inertia_Time_In_Seconds
            // 
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.DecimalPlaces = 2;
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Location = new System.Drawing.Point(92, 47);
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Name = "numericUpDown_PID_Heater_Inertia_Time_In_Seconds";
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Size = new System.Drawing.Size(70, 20);
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.TabIndex = 8;
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value = new decimal(new int[] {
            10,
            0,
            0,
            0});
            this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds_ValueChanged);
            // 
            // numericUpDown_PID_Calibration_Temperature
            // 
            this.numericUpDown_PID_Calibration_Temperature.DecimalPlaces = 2;
            this.numericUpDown_PID_Calibration_Temperature.Location = new System.Drawing.Point(92, 117);
            this.numericUpDown_PID_Calibration_Temperature.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDown_PID_Calibration_Temperature.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Calibration_Temperature.Name = "numericUpDown_PID_Calibration_Temperature";
            this.numericUpDown_PID_Calibration_Temperature.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_Calibration_Temperature.TabIndex = 7;
            this.numericUpDown_PID_Calibration_Temperature.Value = new decimal(new int[] {
            23,
            0,
            0,
            0});
            this.numericUpDown_PID_Calibration_Temperature.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Calibration_Temperature_ValueChanged);
            // 
            // numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds
            // 
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.DecimalPlaces = 2;
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Location = new System.Drawing.Point(92, 80);
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Name = "numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds";
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.TabIndex = 7;
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value = new decimal(new int[] {
            50,
            0,
            0,
            0});
            this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds_ValueChanged);
            // 
            // label35
            // 
            this.label35.AutoSize = true;
            this.label35.Location = new System.Drawing.Point(6, 44);
            this.label35.Name = "label35";
            this.label35.Size = new System.Drawing.Size(67, 26);
            this.label35.TabIndex = 4;
            this.label35.Text = "Temperature\r\nInertia Time";
            // 
            // label36
            // 
            this.label36.AutoSize = true;
            this.label36.Location = new System.Drawing.Point(4, 114);
            this.label36.Name = "label36";
            this.label36.Size = new System.Drawing.Size(82, 26);
            this.label36.TabIndex = 4;
            this.label36.Text = "Temperature at \r\nCalibration Start";
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Location = new System.Drawing.Point(6, 77);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(77, 26);
            this.label32.TabIndex = 4;
            this.label32.Text = "Temperature\r\nAsceding Time";
            // 
            // label21
            // 
            this.label21.AutoSize = true;
            this.label21.Location = new System.Drawing.Point(6, 24);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(42, 13);
            this.label21.TabIndex = 4;
            this.label21.Text = "Delta T";
            // 
            // numericUpDown_PID_DeltaT_On_Seconds_Heating
            // 
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.DecimalPlaces = 3;
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Location = new System.Drawing.Point(92, 18);
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Maximum = new decimal(new int[] {
            5000,
            0,
            0,
            0});
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Minimum = new decimal(new int[] {
            5000,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Name = "numericUpDown_PID_DeltaT_On_Seconds_Heating";
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Size = new System.Drawing.Size(71, 20);
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.TabIndex = 2;
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.Value = new decimal(new int[] {
            3,
            0,
            0,
            0});
            this.numericUpDown_PID_DeltaT_On_Seconds_Heating.ValueChanged += new System.EventHandler(this.numericUpDown_DeltaT_Per_Seconds_ValueChanged);
            // 
            // groupBox8
            // 
            this.groupBox8.Controls.Add(this.button_Default_Motors);
            this.groupBox8.Controls.Add(this.button_Default_PID_Cooler);
            this.groupBox8.Controls.Add(this.button_Default_PID_Heater);
            this.groupBox8.Controls.Add(this.button_Default_Box);
            this.groupBox8.Location = new System.Drawing.Point(478, 4);
            this.groupBox8.Name = "groupBox8";
            this.groupBox8.Size = new System.Drawing.Size(156, 73);
            this.groupBox8.TabIndex = 38;
            this.groupBox8.TabStop = false;
            this.groupBox8.Text = "Set Default Settings for:";
            // 
            // button_Default_Motors
            // 
            this.button_Default_Motors.Location = new System.Drawing.Point(80, 19);
            this.button_Default_Motors.Name = "button_Default_Motors";
            this.button_Default_Motors.Size = new System.Drawing.Size(70, 21);
            this.button_Default_Motors.TabIndex = 26;
            this.button_Default_Motors.Text = "Motors";
            this.button_Default_Motors.UseVisualStyleBackColor = true;
            this.button_Default_Motors.Click += new System.EventHandler(this.button_Default_Motors_Click);
            // 
            // button_Default_PID_Cooler
            // 
            this.button_Default_PID_Cooler.Location = new System.Drawing.Point(80, 42);
            this.button_Default_PID_Cooler.Name = "button_Default_PID_Cooler";
            this.button_Default_PID_Cooler.Size = new System.Drawing.Size(70, 21);
            this.button_Default_PID_Cooler.TabIndex = 26;
            this.button_Default_PID_Cooler.Text = "PID Cooler";
            this.button_Default_PID_Cooler.UseVisualStyleBackColor = true;
            this.button_Default_PID_Cooler.Click += new System.EventHandler(this.button_Default_PID_Cooler_Click);
            // 
            // button_Default_PID_Heater
            // 
            this.button_Default_PID_Heater.Location = new System.Drawing.Point(9, 42);
            this.button_Default_PID_Heater.Name = "button_Default_PID_Heater";
            this.button_Default_PID_Heater.Size = new System.Drawing.Size(70, 21);
            this.button_Default_PID_Heater.TabIndex = 26;
            this.button_Default_PID_Heater.Text = "PID Heater";
            this.button_Default_PID_Heater.UseVisualStyleBackColor = true;
            this.button_Default_PID_Heater.Click += new System.EventHandler(this.button_Default_PID_Heater_Click);
            // 
            // button_Default_Box
            // 
            this.button_Default_Box.Location = new System.Drawing.Point(9, 18);
            this.button_Default_Box.Name = "button_Default_Box";
            this.button_Default_Box.Size = new System.Drawing.Size(70, 21);
            this.button_Default_Box.TabIndex = 26;
            this.button_Default_Box.Text = "Box";
            this.button_Default_Box.UseVisualStyleBackColor = true;
            this.button_Default_Box.Click += new System.EventHandler(this.button_Default_Box_Click);
            // 
            // groupBox9
            // 
            this.groupBox9.Controls.Add(this.button1);
            this.groupBox9.Controls.Add(this.comboBox_termostats);
            this.groupBox9.Controls.Add(this.comboBox_sensor_select);
            this.groupBox9.Controls.Add(this.label23);
            this.groupBox9.Controls.Add(this.label7);
            this.groupBox9.Controls.Add(this.comboBoxwork_mode);
            this.groupBox9.Controls.Add(this.label6);
            this.groupBox9.Controls.Add(this.textBox_Name);
            this.groupBox9.Controls.Add(this.label14);
            this.groupBox9.Location = new System.Drawing.Point(3, 4);
            this.groupBox9.Name = "groupBox9";
            this.groupBox9.Size = new System.Drawing.Size(245, 187);
            this.groupBox9.TabIndex = 40;
            this.groupBox9.TabStop = false;
            this.groupBox9.Text = "Basic thermostate parameters";
            // 
            // label23
            // 
            this.label23.AutoSize = true;
            this.label23.Location = new System.Drawing.Point(6, 69);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(104, 26);
            this.label23.TabIndex = 42;
            this.label23.Text = "Select Thermostate\r\nby COM port number";
            // 
            // label_Firmware_Version
            // 
            this.label_Firmware_Version.AutoSize = true;
            this.label_Firmware_Version.Location = new System.Drawing.Point(125, 201);
            this.label_Firmware_Version.Name = "label_Firmware_Version";
            this.label_Firmware_Version.Size = new System.Drawing.Size(43, 13);
            this.label_Firmware_Version.TabIndex = 41;
            this.label_Firmware_Version.Text = "xxx_xxx";
            // 
            // label20
            // 
            this.label20.AutoSize = true;
            this.label20.Location = new System.Drawing.Point(9, 201);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(70, 13);
            this.label20.TabIndex = 40;
            this.label20.Text = "Firmware ver:";
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.label41);
            this.groupBox3.Controls.Add(this.label40);
            this.groupBox3.Controls.Add(this.label39);
            this.groupBox3.Controls.Add(this.label43);
            this.groupBox3.Controls.Add(this.numericUpDown_pot_on_min);
            this.groupBox3.Controls.Add(this.label11);
            this.groupBox3.Controls.Add(this.label15);
            this.groupBox3.Controls.Add(this.numericUpDown_pot_on_max);
            this.groupBox3.Controls.Add(this.label12);
            this.groupBox3.Controls.Add(this.label16);
            this.groupBox3.Controls.Add(this.numericUpDown_pot_off_max);
            this.groupBox3.Controls.Add(this.numericUpDown_pot_off_min);
            this.groupBox3.Location = new System.Drawing.Point(254, 80);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(218, 111);
            this.groupBox3.TabIndex = 31;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Pot range values";
            // 
            // label41
            // 
            this.label41.AutoSize = true;
            this.label41.Location = new System.Drawing.Point(76, 43);
            this.label41.Name = "label41";
            this.label41.Size = new System.Drawing.Size(18, 13);
            this.label41.TabIndex = 26;
            this.label41.Text = "°C";
            // 
            // label40
            // 
            this.label40.AutoSize = true;
            this.label40.Location = new System.Drawing.Point(76, 83);
            this.label40.Name = "label40";
            this.label40.Size = new System.Drawing.Size(18, 13);
            this.label40.TabIndex = 26;
            this.label40.Text = "°C";
            // 
            // label39
            // 
            this.label39.AutoSize = true;
            this.label39.Location = new System.Drawing.Point(165, 82);
            this.label39.Name = "label39";
            this.label39.Size = new System.Drawing.Size(18, 13);
            this.label39.TabIndex = 26;
            this.label39.Text = "°C";
            // 
            // label43
            // 
            this.label43.AutoSize = true;
            this.label43.Location = new System.Drawing.Point(165, 43);
            this.label43.Name = "label43";
            this.label43.Size = new System.Drawing.Size(18, 13);
            this.label43.TabIndex = 26;
            this.label43.Text = "°C";
            // 
            // button_Relay_Off
            // 
            this.button_Relay_Off.Location = new System.Drawing.Point(6, 70);
            this.button_Relay_Off.Name = "button_Relay_Off";
            this.button_Relay_Off.Size = new System.Drawing.Size(54, 23);
            this.button_Relay_Off.TabIndex = 0;
            this.button_Relay_Off.Text = "OFF";
            this.button_Relay_Off.UseVisualStyleBackColor = true;
            this.button_Relay_Off.Click += new System.EventHandler(this.button_Relay_Off_Click);
            // 
            // button_Relay_On
            // 
            this.button_Relay_On.Location = new System.Drawing.Point(6, 45);
            this.button_Relay_On.Name = "button_Relay_On";
            this.button_Relay_On.Size = new System.Drawing.Size(54, 23);
            this.button_Relay_On.TabIndex = 0;
            this.button_Relay_On.Text = "ON";
            this.button_Relay_On.UseVisualStyleBackColor = true;
            this.button_Relay_On.Click += new System.EventHandler(this.button_Relay_On_Click);
            // 
            // numericUpDown_Read_Interval
            // 
            this.numericUpDown_Read_Interval.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
            this.numericUpDown_Read_Interval.Location = new System.Drawing.Point(115, 51);
            this.numericUpDown_Read_Interval.Maximum = new decimal(new int[] {
            60000,
            0,
            0,
            0});
            this.numericUpDown_Read_Interval.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericUpDown_Read_Interval.Name = "numericUpDown_Read_Interval";
            this.numericUpDown_Read_Interval.Size = new System.Drawing.Size(97, 20);
            this.numericUpDown_Read_Interval.TabIndex = 33;
            this.numericUpDown_Read_Interval.Value = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericUpDown_Read_Interval.ValueChanged += new System.EventHandler(this.numericUpDown_Read_Interval_ValueChanged);
            // 
            // zg1
            // 
            this.zg1.BackColor = System.Drawing.Color.White;
            this.zg1.Location = new System.Drawing.Point(6, 19);
            this.zg1.Name = "zg1";
            this.zg1.ScrollGrace = 0D;
            this.zg1.ScrollMaxX = 0D;
            this.zg1.ScrollMaxY = 0D;
            this.zg1.ScrollMaxY2 = 0D;
            this.zg1.ScrollMinX = 0D;
            this.zg1.ScrollMinY = 0D;
            this.zg1.ScrollMinY2 = 0D;
            this.zg1.Size = new System.Drawing.Size(623, 197);
            this.zg1.TabIndex = 35;
            // 
            // groupBox5
            // 
            this.groupBox5.Controls.Add(this.checkBox_Read_Data);
            this.groupBox5.Controls.Add(this.comboBox_Select_Thermostate_By_Name);
            this.groupBox5.Controls.Add(this.numericUpDown_Read_Interval);
            this.groupBox5.Controls.Add(this.label13);
            this.groupBox5.Controls.Add(this.label30);
            this.groupBox5.Controls.Add(this.label10);
            this.groupBox5.Location = new System.Drawing.Point(6, 111);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(309, 100);
            this.groupBox5.TabIndex = 36;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "Select Thermostate";
            // 
            // comboBox_Select_Thermostate_By_Name
            // 
            this.comboBox_Select_Thermostate_By_Name.FormattingEnabled = true;
            this.comboBox_Select_Thermostate_By_Name.Location = new System.Drawing.Point(115, 21);
            this.comboBox_Select_Thermostate_By_Name.Name = "comboBox_Select_Thermostate_By_Name";
            this.comboBox_Select_Thermostate_By_Name.Size = new System.Drawing.Size(188, 21);
            this.comboBox_Select_Thermostate_By_Name.TabIndex = 28;
            this.comboBox_Select_Thermostate_By_Name.SelectedIndexChanged += new System.EventHandler(this.comboBox_Select_Thermostate_By_Name_SelectedIndexChanged);
            // 
            // label30
            // 
            this.label30.AutoSize = true;
            this.label30.Location = new System.Drawing.Point(6, 25);
            this.label30.Name = "label30";
            this.label30.Size = new System.Drawing.Size(100, 13);
            this.label30.TabIndex = 12;
            this.label30.Text = "Thermostate Name:";
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(6, 53);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(90, 13);
            this.label10.TabIndex = 12;
            this.label10.Text = "Sample Time (ms)";
            // 
            // groupBox_PID_State
            // 
            this.groupBox_PID_State.Controls.Add(this.label_Trend_Info);
            this.groupBox_PID_State.Controls.Add(this.label_PID_Info);
            this.groupBox_PID_State.Controls.Add(this.button_PID_Off);
            this.groupBox_PID_State.Controls.Add(this.button_PID_On);
            this.groupBox_PID_State.Controls.Add(this.label_PID_State);
            this.groupBox_PID_State.Location = new System.Drawing.Point(324, 6);
            this.groupBox_PID_State.Name = "groupBox_PID_State";
            this.groupBox_PID_State.Size = new System.Drawing.Size(156, 100);
            this.groupBox_PID_State.TabIndex = 37;
            this.groupBox_PID_State.TabStop = false;
            this.groupBox_PID_State.Text = "PID Controller";
            // 
            // label_Trend_Info
            // 
            this.label_Trend_Info.AutoSize = true;
            this.label_Trend_Info.Location = new System.Drawing.Point(68, 52);
            this.label_Trend_Info.Name = "label_Trend_Info";
            this.label_Trend_Info.Size = new System.Drawing.Size(59, 13);
            this.label_Trend_Info.TabIndex = 4;
            this.label_Trend_Info.Text = "Trend_Info";
            // 
            // label_PID_Info
            // 
            this.label_PID_Info.AutoSize = true;
            this.label_PID_Info.Location = new System.Drawing.Point(68, 27);
            this.label_PID_Info.Name = "label_PID_Info";
            this.label_PID_Info.Size = new System.Drawing.Size(49, 13);
            this.label_PID_Info.TabIndex = 4;
            this.label_PID_Info.Text = "PID_Info";
            // 
            // button_PID_Off
            // 
            this.button_PID_Off.Location = new System.Drawing.Point(6, 71);
            this.button_PID_Off.Name = "button_PID_Off";
            this.button_PID_Off.Size = new System.Drawing.Size(53, 23);
            this.button_PID_Off.TabIndex = 0;
            this.button_PID_Off.Text = "OFF";
            this.button_PID_Off.UseVisualStyleBackColor = true;
            this.button_PID_Off.Click += new System.EventHandler(this.button_PID_Off_Click);
            // 
            // button_PID_On
            // 
            this.button_PID_On.Location = new System.Drawing.Point(6, 46);
            this.button_PID_On.Name = "button_PID_On";
            this.button_PID_On.Size = new System.Drawing.Size(53, 23);
            this.button_PID_On.TabIndex = 0;
            this.button_PID_On.Text = "ON";
            this.button_PID_On.UseVisualStyleBackColor = true;
            this.button_PID_On.Click += new System.EventHandler(this.button_Dew_On_Click);
            // 
            // label_PID_State
            // 
            this.label_PID_State.Font = new System.Drawing.Font("Microsoft Sans Serif", 16F);
            this.label_PID_State.Location = new System.Drawing.Point(4, 15);
            this.label_PID_State.Name = "label_PID_State";
            this.label_PID_State.Size = new System.Drawing.Size(58, 33);
            this.label_PID_State.TabIndex = 10;
            this.label_PID_State.Text = "OFF";
            this.label_PID_State.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericUpDown_PID_Set_Point_Temperature_Offset
            // 
            this.numericUpDown_PID_Set_Point_Temperature_Offset.DecimalPlaces = 2;
            this.numericUpDown_PID_Set_Point_Temperature_Offset.Location = new System.Drawing.Point(65, 75);
            this.numericUpDown_PID_Set_Point_Temperature_Offset.Minimum = new decimal(new int[] {
            100,
            0,
            0,
            -2147483648});
            this.numericUpDown_PID_Set_Point_Temperature_Offset.Name = "numericUpDown_PID_Set_Point_Temperature_Offset";
            this.numericUpDown_PID_Set_Point_Temperature_Offset.Size = new System.Drawing.Size(66, 20);
            this.numericUpDown_PID_Set_Point_Temperature_Offset.TabIndex = 6;
            this.numericUpDown_PID_Set_Point_Temperature_Offset.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Set_Point_Offset_ValueChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(9, 53);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(53, 13);
            this.label1.TabIndex = 5;
            this.label1.Text = "Set Point:";
            // 
            // label25
            // 
            this.label25.AutoSize = true;
            this.label25.Location = new System.Drawing.Point(9, 77);
            this.label25.Name = "label25";
            this.label25.Size = new System.Drawing.Size(38, 13);
            this.label25.TabIndex = 5;
            this.label25.Text = "Offset:";
            // 
            // numericUpDown_PID_Set_Point_Temperature
            // 
            this.numericUpDown_PID_Set_Point_Temperature.DecimalPlaces = 2;
            this.numericUpDown_PID_Set_Point_Temperature.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
            this.numericUpDown_PID_Set_Point_Temperature.Location = new System.Drawing.Point(65, 51);
            this.numericUpDown_PID_Set_Point_Temperature.Name = "numericUpDown_PID_Set_Point_Temperature";
            this.numericUpDown_PID_Set_Point_Temperature.Size = new System.Drawing.Size(66, 20);
            this.numericUpDown_PID_Set_Point_Temperature.TabIndex = 1;
            this.numericUpDown_PID_Set_Point_Temperature.Value = new decimal(new int[] {
            25,
            0,
            0,
            0});
            this.numericUpDown_PID_Set_Point_Temperature.ValueChanged += new System.EventHandler(this.numericUpDown_PID_Set_Point_ValueChanged);
            // 
            // groupBox_Chart
            // 
            this.groupBox_Chart.Controls.Add(this.zg1);
            this.groupBox_Chart.Location = new System.Drawing.Point(6, 6);
            this.groupBox_Chart.Name = "groupBox_Chart";
            this.groupBox_Chart.Size = new System.Drawing.Size(642, 216);
            this.groupBox_Chart.TabIndex = 38;
            this.groupBox_Chart.TabStop = false;
            this.groupBox_Chart.Text = "groupBox_Chart";
            // 
            // label_Trend_Internal_Short
            // 
            this.label_Trend_Internal_Short.AutoSize = true;
            this.label_Trend_Internal_Short.Location = new System.Drawing.Point(6, 78);
            this.label_Trend_Internal_Short.Name = "label_Trend_Internal_Short";
            this.label_Trend_Internal_Short.Size = new System.Drawing.Size(50, 13);
            this.label_Trend_Internal_Short.TabIndex = 11;
            this.label_Trend_Internal_Short.Text = "constans";
            this.label_Trend_Internal_Short.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_Trend_External_Short
            // 
            this.label_Trend_External_Short.AutoSize = true;
            this.label_Trend_External_Short.Location = new System.Drawing.Point(6, 78);
            this.label_Trend_External_Short.Name = "label_Trend_External_Short";
            this.label_Trend_External_Short.Size = new System.Drawing.Size(50, 13);
            this.label_Trend_External_Short.TabIndex = 11;
            this.label_Trend_External_Short.Text = "constans";
            this.label_Trend_External_Short.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // groupBox_Display_Internal
            // 
            this.groupBox_Display_Internal.Controls.Add(this.label_Trend_Internal_Short);
            this.groupBox_Display_Internal.Controls.Add(this.label_temp_in);
            this.groupBox_Display_Internal.Controls.Add(this.label_Trend_Internal_Long);
            this.groupBox_Display_Internal.Location = new System.Drawing.Point(78, 6);
            this.groupBox_Display_Internal.Name = "groupBox_Display_Internal";
            this.groupBox_Display_Internal.Size = new System.Drawing.Size(116, 100);
            this.groupBox_Display_Internal.TabIndex = 41;
            this.groupBox_Display_Internal.TabStop = false;
            this.groupBox_Display_Internal.Text = "Internal";
            // 
            // groupBox_Display_External
            // 
            this.groupBox_Display_External.Controls.Add(this.label_temp_ext);
            this.groupBox_Display_External.Controls.Add(this.label_Trend_External_Short);
            this.groupBox_Display_External.Controls.Add(this.label_Trend_External_Long);
            this.groupBox_Display_External.Location = new System.Drawing.Point(200, 6);
            this.groupBox_Display_External.Name = "groupBox_Display_External";
            this.groupBox_Display_External.Size = new System.Drawing.Size(115, 99);
            this.groupBox_Display_External.TabIndex = 42;
            this.groupBox_Display_External.TabStop = false;
            this.groupBox_Display_External.Text = "External";
            // 
            // groupBox_Relay_Display
            // 
            this.groupBox_Relay_Display.Controls.Add(this.button_Relay_Off);
            this.groupBox_Relay_Display.Controls.Add(this.button_Relay_On);
            this.groupBox_Relay_Display.Controls.Add(this.label_rel);
            this.groupBox_Relay_Display.Location = new System.Drawing.Point(6, 6);
            this.groupBox_Relay_Display.Name = "groupBox_Relay_Display";
            this.groupBox_Relay_Display.Size = new System.Drawing.Size(66, 99);
            this.groupBox_Relay_Display.TabIndex = 43;
            this.groupBox_Relay_Display.TabStop = false;
            this.groupBox_Relay_Display.Text = "Relay";
            // 
            // comboBox_PID_Mode
            // 
            this.comboBox_PID_Mode.FormattingEnabled = true;
            this.comboBox_PID_Mode.Items.AddRange(new object[] {
            "Set Point",
            "Internal Sensor",
            "External Sensor",
            "Dew Point"});
            this.comboBox_PID_Mode.Location = new System.Drawing.Point(65, 22);
            this.comboBox_PID_Mode.Name = "comboBox_PID_Mode";
            this.comboBox_PID_Mode.Size = new System.Drawing.Size(85, 21);
            this.comboBox_PID_Mode.TabIndex = 9;
            this.comboBox_PID_Mode.Text = "Set Point";
            this.comboBox_PID_Mode.SelectedIndexChanged += new System.EventHandler(this.comboBox_PID_Mode_SelectedIndexChanged);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(9, 25);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(37, 13);
            this.label5.TabIndex = 5;
            this.label5.Text = "Mode:";
            // 
            // groupBox_Pid_Def_Mode_Settings_Parameters
            // 
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.numericUpDown_PID_Set_Point_Temperature_Offset);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.label5);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.comboBox_PID_Mode);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.label34);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.label33);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.numericUpDown_PID_Set_Point_Temperature);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.label25);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Controls.Add(this.label1);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Location = new System.Drawing.Point(324, 111);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Name = "groupBox_Pid_Def_Mode_Settings_Parameters";
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Size = new System.Drawing.Size(156, 100);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.TabIndex = 41;
            this.groupBox_Pid_Def_Mode_Settings_Parameters.TabStop = false;
            this.groupBox_Pid_Def_Mode_Settings_Parameters.Text = "PID Settings";
            // 
            // label34
            // 
            this.label34.AutoSize = true;
            this.label34.Location = new System.Drawing.Point(132, 77);
            this.label34.Name = "label34";
            this.label34.Size = new System.Drawing.Size(18, 13);
            this.label34.TabIndex = 1;
            this.label34.Text = "°C";
            // 
            // label33
            // 
            this.label33.AutoSize = true;
            this.label33.Location = new System.Drawing.Point(132, 53);
            this.label33.Name = "label33";
            this.label33.Size = new System.Drawing.Size(18, 13);
            this.label33.TabIndex = 1;
            this.label33.Text = "°C";
            // 
            // groupBox_Dew_Point
            // 
            this.groupBox_Dew_Point.Controls.Add(this.textBox_Dew_Point);
            this.groupBox_Dew_Point.Controls.Add(this.label28);
            this.groupBox_Dew_Point.Controls.Add(this.label29);
            this.groupBox_Dew_Point.Controls.Add(this.label24);
            this.groupBox_Dew_Point.Controls.Add(this.label19);
            this.groupBox_Dew_Point.Controls.Add(this.numericUpDown_Dew_Humidity);
            this.groupBox_Dew_Point.Location = new System.Drawing.Point(486, 6);
            this.groupBox_Dew_Point.Name = "groupBox_Dew_Point";
            this.groupBox_Dew_Point.Size = new System.Drawing.Size(146, 99);
            this.groupBox_Dew_Point.TabIndex = 44;
            this.groupBox_Dew_Point.TabStop = false;
            this.groupBox_Dew_Point.Text = "Dew Point";
            // 
            // textBox_Dew_Point
            // 
            this.textBox_Dew_Point.Location = new System.Drawing.Point(62, 73);
            this.textBox_Dew_Point.Name = "textBox_Dew_Point";
            this.textBox_Dew_Point.Size = new System.Drawing.Size(53, 20);
            this.textBox_Dew_Point.TabIndex = 3;
            this.textBox_Dew_Point.Text = "0";
            // 
            // label28
            // 
            this.label28.AutoSize = true;
            this.label28.Location = new System.Drawing.Point(6, 76);
            this.label28.Name = "label28";
            this.label28.Size = new System.Drawing.Size(58, 13);
            this.label28.TabIndex = 2;
            this.label28.Text = "Dew point:";
            // 
            // label29
            // 
            this.label29.AutoSize = true;
            this.label29.Location = new System.Drawing.Point(120, 76);
            this.label29.Name = "label29";
            this.label29.Size = new System.Drawing.Size(18, 13);
            this.label29.TabIndex = 1;
            this.label29.Text = "°C";
            // 
            // label24
            // 
            this.label24.AutoSize = true;
            this.label24.Location = new System.Drawing.Point(6, 25);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(50, 13);
            this.label24.TabIndex = 2;
            this.label24.Text = "Humidity:";
            // 
            // label19
            // 
            this.label19.AutoSize = true;
            this.label19.Location = new System.Drawing.Point(118, 25);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(15, 13);
            this.label19.TabIndex = 1;
            this.label19.Text = "%";
            // 
            // numericUpDown_Dew_Humidity
            // 
            this.numericUpDown_Dew_Humidity.DecimalPlaces = 1;
            this.numericUpDown_Dew_Humidity.Increment = new decimal(new int[] {
            1,
            0,
            0,
            65536});
            this.numericUpDown_Dew_Humidity.Location = new System.Drawing.Point(62, 22);
            this.numericUpDown_Dew_Humidity.Name = "numericUpDown_Dew_Humidity";
            this.numericUpDown_Dew_Humidity.Size = new System.Drawing.Size(53, 20);
            this.numericUpDown_Dew_Humidity.TabIndex = 0;
            this.numericUpDown_Dew_Humidity.ValueChanged += new System.EventHandler(this.numericUpDown_Dew_Humidity_ValueChanged);
            // 
            // groupBox_Pot_Valoes
            // 
            this.groupBox_Pot_Valoes.Controls.Add(this.label31);
            this.groupBox_Pot_Valoes.Controls.Add(this.label4);
            this.groupBox_Pot_Valoes.Controls.Add(this.label3);
            this.groupBox_Pot_Valoes.Controls.Add(this.label_pot_on);
            this.groupBox_Pot_Valoes.Controls.Add(this.label_Work_Mode);
            this.groupBox_Pot_Valoes.Controls.Add(this.label_pot_off);
            this.groupBox_Pot_Valoes.Location = new System.Drawing.Point(486, 111);
            this.groupBox_Pot_Valoes.Name = "groupBox_Pot_Valoes";
            this.groupBox_Pot_Valoes.Size = new System.Drawing.Size(146, 100);
            this.groupBox_Pot_Valoes.TabIndex = 45;
            this.groupBox_Pot_Valoes.TabStop = false;
            this.groupBox_Pot_Valoes.Text = "Automatic Mode Values";
            // 
            // label31
            // 
            this.label31.AutoSize = true;
            this.label31.Location = new System.Drawing.Point(6, 77);
            this.label31.Name = "label31";
            this.label31.Size = new System.Drawing.Size(37, 13);
            this.label31.TabIndex = 10;
            this.label31.Text = "Mode:";
            // 
            // label_Work_Mode
            // 
            this.label_Work_Mode.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(238)));
            this.label_Work_Mode.Location = new System.Drawing.Point(57, 77);
            this.label_Work_Mode.Name = "label_Work_Mode";
            this.label_Work_Mode.Size = new System.Drawing.Size(80, 13);
            this.label_Work_Mode.TabIndex = 9;
            this.label_Work_Mode.Text = "WorkMode";
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.Main);
            this.tabControl1.Controls.Add(this.Graph);
            this.tabControl1.Controls.Add(this.PIDSettings);
            this.tabControl1.Controls.Add(this.MainSettings);
            this.tabControl1.Location = new System.Drawing.Point(3, 4);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(646, 251);
            this.tabControl1.TabIndex = 47;
            // 
            // Main
            // 
            this.Main.Controls.Add(this.groupBox_Pot_Valoes);
            this.Main.Controls.Add(this.groupBox_PID_State);
            this.Main.Controls.Add(this.groupBox_Relay_Display);
            this.Main.Controls.Add(this.groupBox_Dew_Point);
            this.Main.Controls.Add(this.groupBox_Pid_Def_Mode_Settings_Parameters);
            this.Main.Controls.Add(this.groupBox_Display_Internal);
            this.Main.Controls.Add(this.groupBox_Display_External);
            this.Main.Controls.Add(this.groupBox5);
            this.Main.Location = new System.Drawing.Point(4, 22);
            this.Main.Name = "Main";
            this.Main.Padding = new System.Windows.Forms.Padding(3);
            this.Main.Size = new System.Drawing.Size(638, 225);
            this.Main.TabIndex = 0;
            this.Main.Text = "Main";
            this.Main.UseVisualStyleBackColor = true;
            // 
            // Graph
            // 
            this.Graph.Controls.Add(this.groupBox_Chart);
            this.Graph.Location = new System.Drawing.Point(4, 22);
            this.Graph.Name = "Graph";
            this.Graph.Padding = new System.Windows.Forms.Padding(3);
            this.Graph.Size = new System.Drawing.Size(638, 225);
            this.Graph.TabIndex = 1;
            this.Graph.Text = "Graph";
            this.Graph.UseVisualStyleBackColor = true;
            // 
            // PIDSettings
            // 
            this.PIDSettings.Controls.Add(this.groupBox_PID_Calib_Results);
            this.PIDSettings.Controls.Add(this.groupBox7);
            this.PIDSettings.Controls.Add(this.groupBox_Dew_Settings);
            this.PIDSettings.Location = new System.Drawing.Point(4, 22);
            this.PIDSettings.Name = "PIDSettings";
            this.PIDSettings.Size = new System.Drawing.Size(638, 225);
            this.PIDSettings.TabIndex = 4;
            this.PIDSettings.Text = "PID Settings";
            this.PIDSettings.UseVisualStyleBackColor = true;
            // 
            // groupBox_PID_Calib_Results
            // 
            this.groupBox_PID_Calib_Results.Controls.Add(this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label50);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label21);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label49);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label48);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label47);
            this.groupBox_PID_Calib_Results.Controls.Add(this.numericUpDown_PID_Calibration_Temperature);
            this.groupBox_PID_Calib_Results.Controls.Add(this.numericUpDown_PID_DeltaT_On_Seconds_Heating);
            this.groupBox_PID_Calib_Results.Controls.Add(this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label32);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label36);
            this.groupBox_PID_Calib_Results.Controls.Add(this.label35);
            this.groupBox_PID_Calib_Results.Location = new System.Drawing.Point(243, 3);
            this.groupBox_PID_Calib_Results.Name = "groupBox_PID_Calib_Results";
            this.groupBox_PID_Calib_Results.Size = new System.Drawing.Size(201, 149);
            this.groupBox_PID_Calib_Results.TabIndex = 40;
            this.groupBox_PID_Calib_Results.TabStop = false;
            this.groupBox_PID_Calib_Results.Text = "Calibration Results";
            // 
            // label50
            // 
            this.label50.AutoSize = true;
            this.label50.Location = new System.Drawing.Point(167, 119);
            this.label50.Name = "label50";
            this.label50.Size = new System.Drawing.Size(18, 13);
            this.label50.TabIndex = 27;
            this.label50.Text = "°C";
            // 
            // label49
            // 
            this.label49.AutoSize = true;
            this.label49.Location = new System.Drawing.Point(167, 86);
            this.label49.Name = "label49";
            this.label49.Size = new System.Drawing.Size(12, 13);
            this.label49.TabIndex = 27;
            this.label49.Text = "s";
            // 
            // label48
            // 
            this.label48.AutoSize = true;
            this.label48.Location = new System.Drawing.Point(168, 53);
            this.label48.Name = "label48";
            this.label48.Size = new System.Drawing.Size(12, 13);
            this.label48.TabIndex = 27;
            this.label48.Text = "s";
            // 
            // label47
            // 
            this.label47.AutoSize = true;
            this.label47.Location = new System.Drawing.Point(167, 20);
            this.label47.Name = "label47";
            this.label47.Size = new System.Drawing.Size(28, 13);
            this.label47.TabIndex = 27;
            this.label47.Text = "°C/s";
            // 
            // MainSettings
            // 
            this.MainSettings.Controls.Add(this.groupBox_Graph);
            this.MainSettings.Controls.Add(this.groupBox_PC_Controll_Settings);
            this.MainSettings.Controls.Add(this.groupBox8);
            this.MainSettings.Controls.Add(this.groupBox9);
            this.MainSettings.Controls.Add(this.groupBox3);
            this.MainSettings.Controls.Add(this.label20);
            this.MainSettings.Controls.Add(this.label_Firmware_Version);
            this.MainSettings.Location = new System.Drawing.Point(4, 22);
            this.MainSettings.Name = "MainSettings";
            this.MainSettings.Size = new System.Drawing.Size(638, 225);
            this.MainSettings.TabIndex = 3;
            this.MainSettings.Text = "Main Settings";
            this.MainSettings.UseVisualStyleBackColor = true;
            // 
            // groupBox_Graph
            // 
            this.groupBox_Graph.Controls.Add(this.numericUpDown_Data_Loger);
            this.groupBox_Graph.Controls.Add(this.label26);
            this.groupBox_Graph.Location = new System.Drawing.Point(479, 80);
            this.groupBox_Graph.Name = "groupBox_Graph";
            this.groupBox_Graph.Size = new System.Drawing.Size(154, 111);
            this.groupBox_Graph.TabIndex = 43;
            this.groupBox_Graph.TabStop = false;
            this.groupBox_Graph.Text = "Graph";
            // 
            // numericUpDown_Data_Loger
            // 
            this.numericUpDown_Data_Loger.Increment = new decimal(new int[] {
            100,
            0,
            0,
            0});
            this.numericUpDown_Data_Loger.Location = new System.Drawing.Point(6, 41);
            this.numericUpDown_Data_Loger.Maximum = new decimal(new int[] {
            100000,
            0,
            0,
            0});
            this.numericUpDown_Data_Loger.Name = "numericUpDown_Data_Loger";
            this.numericUpDown_Data_Loger.Size = new System.Drawing.Size(120, 20);
            this.numericUpDown_Data_Loger.TabIndex = 0;
            this.numericUpDown_Data_Loger.ValueChanged += new System.EventHandler(this.numericUpDown_Data_Loger_ValueChanged);
            // 
            // label26
            // 
            this.label26.AutoSize = true;
            this.label26.Location = new System.Drawing.Point(6, 25);
            this.label26.Name = "label26";
            this.label26.Size = new System.Drawing.Size(59, 13);
            this.label26.TabIndex = 20;
            this.label26.Text = "Max Points";
            // 
            // groupBox_PC_Controll_Settings
            // 
            this.groupBox_PC_Controll_Settings.Controls.Add(this.numericUpDown_temp_off);
            this.groupBox_PC_Controll_Settings.Controls.Add(this.numericUpDown_temp_on);
            this.groupBox_PC_Controll_Settings.Controls.Add(this.label8);
            this.groupBox_PC_Controll_Settings.Controls.Add(this.label42);
            this.groupBox_PC_Controll_Settings.Controls.Add(this.label37);
            this.groupBox_PC_Controll_Settings.Controls.Add(this.label9);
            this.groupBox_PC_Controll_Settings.Location = new System.Drawing.Point(255, 4);
            this.groupBox_PC_Controll_Settings.Name = "groupBox_PC_Controll_Settings";
            this.groupBox_PC_Controll_Settings.Size = new System.Drawing.Size(217, 73);
            this.groupBox_PC_Controll_Settings.TabIndex = 42;
            this.groupBox_PC_Controll_Settings.TabStop = false;
            this.groupBox_PC_Controll_Settings.Text = "PC Controll Settings";
            // 
            // label42
            // 
            this.label42.AutoSize = true;
            this.label42.Location = new System.Drawing.Point(193, 45);
            this.label42.Name = "label42";
            this.label42.Size = new System.Drawing.Size(18, 13);
            this.label42.TabIndex = 26;
            this.label42.Text = "°C";
            // 
            // label37
            // 
            this.label37.AutoSize = true;
            this.label37.Location = new System.Drawing.Point(193, 19);
            this.label37.Name = "label37";
            this.label37.Size = new System.Drawing.Size(18, 13);
            this.label37.TabIndex = 26;
            this.label37.Text = "°C";
            // 
            // Thermostates_Main_Form
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.WhiteSmoke;
            this.ClientSize = new System.Drawing.Size(654, 256);
            this.Controls.Add(this.tabControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Name = "Thermostates_Main_Form";
            this.Text = "MiveVia Thermostat";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.Form_Closing);
            this.Load += new System.EventHandler(this.MiveVia_USB_Thermostate_Tester_Load);
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_temp_on)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_temp_off)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_on_min)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_on_max)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_off_max)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_pot_off_min)).EndInit();
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Sensor_Offset_EXT)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Sensor_Offset_INT)).EndInit();
            this.groupBox_Dew_Settings.ResumeLayout(false);
            this.groupBox_Dew_Settings.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Max_Wait_Time_For_Calibrate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Histeresis)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_On_Time_In_Seconds)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_Inertia_Time_In_Seconds)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Calibration_Temperature)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_DeltaT_On_Seconds_Heating)).EndInit();
            this.groupBox8.ResumeLayout(false);
            this.groupBox9.ResumeLayout(false);
            this.groupBox9.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Read_Interval)).EndInit();
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.groupBox_PID_State.ResumeLayout(false);
            this.groupBox_PID_State.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Set_Point_Temperature_Offset)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_PID_Set_Point_Temperature)).EndInit();
            this.groupBox_Chart.ResumeLayout(false);
            this.groupBox_Display_Internal.ResumeLayout(false);
            this.groupBox_Display_Internal.PerformLayout();
            this.groupBox_Display_External.ResumeLayout(false);
            this.groupBox_Display_External.PerformLayout();
            this.groupBox_Relay_Display.ResumeLayout(false);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.ResumeLayout(false);
            this.groupBox_Pid_Def_Mode_Settings_Parameters.PerformLayout();
            this.groupBox_Dew_Point.ResumeLayout(false);
            this.groupBox_Dew_Point.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Dew_Humidity)).EndInit();
            this.groupBox_Pot_Valoes.ResumeLayout(false);
            this.groupBox_Pot_Valoes.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.Main.ResumeLayout(false);
            this.Graph.ResumeLayout(false);
            this.PIDSettings.ResumeLayout(false);
            this.groupBox_PID_Calib_Results.ResumeLayout(false);
            this.groupBox_PID_Calib_Results.PerformLayout();
            this.MainSettings.ResumeLayout(false);
            this.MainSettings.PerformLayout();
            this.groupBox_Graph.ResumeLayout(false);
            this.groupBox_Graph.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_Data_Loger)).EndInit();
            this.groupBox_PC_Controll_Settings.ResumeLayout(false);
            this.groupBox_PC_Controll_Settings.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.Label label_Trend_Internal_Long;
        private System.Windows.Forms.Label label_Trend_External_Long;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label_rel;
        private System.Windows.Forms.Label label_pot_off;
        private System.Windows.Forms.Label label_pot_on;
        private System.Windows.Forms.Label label_temp_ext;
        private System.Windows.Forms.Label label_temp_in;
        private System.Windows.Forms.ComboBox comboBoxwork_mode;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.ComboBox comboBox_sensor_select;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.NumericUpDown numericUpDown_temp_on;
        private System.Windows.Forms.NumericUpDown numericUpDown_temp_off;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.NumericUpDown numericUpDown_pot_on_min;
        private System.Windows.Forms.NumericUpDown numericUpDown_pot_on_max;
        private System.Windows.Forms.NumericUpDown numericUpDown_pot_off_max;
        private System.Windows.Forms.NumericUpDown numericUpDown_pot_off_min;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.CheckBox checkBox_Read_Data;
        private System.Windows.Forms.ComboBox comboBox_termostats;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.TextBox textBox_Name;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Button button_Default_Motors;
        private System.Windows.Forms.Button button_Default_Box;
        private System.Windows.Forms.NumericUpDown numericUpDown_Read_Interval;
        private ZedGraph.ZedGraphControl zg1;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.GroupBox groupBox_PID_State;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Set_Point_Temperature;
        private System.Windows.Forms.Button button_PID_On;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_DeltaT_On_Seconds_Heating;
        private System.Windows.Forms.Button button_Calibrate;
        private System.Windows.Forms.Label label_PID_Info;
        private System.Windows.Forms.Button button_Relay_Off;
        private System.Windows.Forms.Button button_Relay_On;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.NumericUpDown numericUpDown_Sensor_Offset_EXT;
        private System.Windows.Forms.NumericUpDown numericUpDown_Sensor_Offset_INT;
        private System.Windows.Forms.GroupBox groupBox8;
        private System.Windows.Forms.Button button_Default_PID_Heater;
        private System.Windows.Forms.GroupBox groupBox_Chart;
        private System.Windows.Forms.Label label_Firmware_Version;
        private System.Windows.Forms.Label label20;
        private System.Windows.Forms.GroupBox groupBox_Dew_Settings;
        private System.Windows.Forms.Label label_Trend_External_Short;
        private System.Windows.Forms.Label label_Trend_Internal_Short;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Heater_On_Time_In_Seconds;
        private System.Windows.Forms.Label label22;
        private System.Windows.Forms.Label label21;
        private System.Windows.Forms.Label label23;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Set_Point_Temperature_Offset;
        private System.Windows.Forms.Label label25;
        private System.Windows.Forms.GroupBox groupBox9;
        private System.Windows.Forms.ComboBox comboBox_Select_Thermostate_By_Name;
        private System.Windows.Forms.GroupBox groupBox_Display_Internal;
        private System.Windows.Forms.GroupBox groupBox_Display_External;
        private System.Windows.Forms.GroupBox groupBox_Relay_Display;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Histeresis;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ComboBox comboBox_PID_Mode;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.GroupBox groupBox_Pid_Def_Mode_Settings_Parameters;
        private System.Windows.Forms.GroupBox groupBox_Dew_Point;
        private System.Windows.Forms.TextBox textBox_Dew_Point;
        private System.Windows.Forms.Label label28;
        private System.Windows.Forms.Label label29;
        private System.Windows.Forms.Label label24;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.NumericUpDown numericUpDown_Dew_Humidity;
        private System.Windows.Forms.GroupBox groupBox_Pot_Valoes;
        private System.Windows.Forms.Label label30;
        private System.Windows.Forms.Button button_PID_Off;
        private System.Windows.Forms.Label label_PID_State;
        private System.Windows.Forms.Label label34;
        private System.Windows.Forms.Label label33;
        private System.Windows.Forms.Label label31;
        private System.Windows.Forms.Label label_Work_Mode;
        private System.Windows.Forms.Button button_Calculate_Offset;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds;
        private System.Windows.Forms.Label label32;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Heater_Inertia_Time_In_Seconds;
        private System.Windows.Forms.Label label35;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Calibration_Temperature;
        private System.Windows.Forms.Label label36;
        private System.Windows.Forms.Label label_Trend_Info;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage Main;
        private System.Windows.Forms.TabPage Graph;
        private System.Windows.Forms.TabPage MainSettings;
        private System.Windows.Forms.TabPage PIDSettings;
        private System.Windows.Forms.NumericUpDown numericUpDown_PID_Max_Wait_Time_For_Calibrate;
        private System.Windows.Forms.Label label38;
        private System.Windows.Forms.GroupBox groupBox_PID_Calib_Results;
        private System.Windows.Forms.GroupBox groupBox_PC_Controll_Settings;
        private System.Windows.Forms.Label label53;
        private System.Windows.Forms.Label label52;
        private System.Windows.Forms.Label label51;
        private System.Windows.Forms.Label label46;
        private System.Windows.Forms.Label label45;
        private System.Windows.Forms.Label label44;
        private System.Windows.Forms.Label label41;
        private System.Windows.Forms.Label label40;
        private System.Windows.Forms.Label label39;
        private System.Windows.Forms.Label label43;
        private System.Windows.Forms.Label label50;
        private System.Windows.Forms.Label label49;
        private System.Windows.Forms.Label label48;
        private System.Windows.Forms.Label label47;
        private System.Windows.Forms.Label label42;
        private System.Windows.Forms.Label label37;
        private System.Windows.Forms.GroupBox groupBox_Graph;
        private System.Windows.Forms.NumericUpDown numericUpDown_Data_Loger;
        private System.Windows.Forms.Label label26;
        private System.Windows.Forms.Button button_Default_PID_Cooler;
    }
}
