/*
 * Windows Forms front end for USB thermostats held by ThermostatesClass. It lists them in two
 * combo boxes, one by COM port and one by name, and binds the chosen ThermostatClass to selT. Each
 * settings control pushes its edits straight into that object through its change handler.
 * SelectThermostate copies the device settings into the controls, then a timer keeps copying live
 * readings, relay state and PID state into labels and rebuilds the ZedGraph chart from the device
 * logs. Any programmatic write to a control also runs its handler and writes back into selT, so
 * selT must be assigned before controls change.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using CalmeVo.Properties;
using Thermostates;
using ZedGraph;
using System.Globalization;

namespace CalmeVo
{
    public partial class Thermostates_Main_Form: Form
    {
        /// <summary>
        /// The thermostat every handler reads and writes. It stays null until SelectThermostate
        /// runs with a valid index, which needs at least one entry in ThermostatsList.
        /// </summary>
        public Thermostates.ThermostatesClass.ThermostatClass selT;

        //Chart
        private ThermostatesClass.TrendEnum Trend_Short_Int = ThermostatesClass.TrendEnum.trFilingDown;
        /// <summary>
        /// These four fields hold the last trends copied from selT on a tick and feed only the
        /// trend labels. They stay trFilingDown until a sensor reading arrives.
        /// </summary>
        private ThermostatesClass.TrendEnum Trend_Long_Int = ThermostatesClass.TrendEnum.trFilingDown;
        private ThermostatesClass.TrendEnum Trend_Short_Ext = ThermostatesClass.TrendEnum.trFilingDown;
        private ThermostatesClass.TrendEnum Trend_Long_Ext = ThermostatesClass.TrendEnum.trFilingDown;
        /// <summary>
        /// Chart series buffers. CreateGraph passes these same instances to AddCurve, so
        /// Create_Points_For_Chart can clear and refill them on each tick and the curves show the
        /// new data without being added again.
        /// </summary>
        private PointPairList list_Temperature_Int = new PointPairList();
        private PointPairList list_Temperature_Ext = new PointPairList();
        private PointPairList list_Relay = new PointPairList();

        /// <summary>
        /// Owns ThermostatsList, the source for both selection combo boxes. Index i in either combo
        /// box stands for ThermostatsList[i].
        /// </summary>
        ThermostatesClass t = new ThermostatesClass();

        /// <summary>
        /// -1 until a thermostat is chosen, otherwise the index of selT in ThermostatsList.
        /// </summary>
        Int32 SelectedTermostat = -1;

        /// <summary>
        /// These colours are shared by the value labels and the chart curves, so each label matches
        /// its curve.
        /// </summary>
        System.Drawing.Color Color_Temperature_Int = System.Drawing.Color.MediumSeaGreen;
        System.Drawing.Color Color_Temperature_Ext = System.Drawing.Color.IndianRed;
        System.Drawing.Color Color_Relay = System.Drawing.Color.DarkGray;

        public Thermostates_Main_Form()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Switches the PID off on the selected thermostat before the form closes. The empty catch
        /// lets closing go ahead if selT is still null or the write throws.
        /// </summary>
        private void Form_Closing(object sender, FormClosingEventArgs e)
        {
            try
            {
                selT.PID_State_ON_OFF = 0;
            }
            catch { }
        }

        /// <summary>
        /// Search_Termostate fills the combo boxes and selects item 0 when anything was found,
        /// which sets selT. CreateGraph reads selT, so it runs only for a non-empty list; with no
        /// thermostat the chart is never built and selT stays null.
        /// </summary>
        private void MiveVia_USB_Thermostate_Tester_Load(object sender, EventArgs e)
        {
            label_temp_in.ForeColor = Color_Temperature_Int;
            label_temp_ext.ForeColor = Color_Temperature_Ext;
            label_rel.ForeColor = Color_Relay;
            label_PID_State.ForeColor = Color_Relay;

            Search_Termostate();

            if (t.ThermostatsList.Count != 0)
            {
                SelectedTermostat = 0;
                CreateGraph(zg1);
            }
        }

        private void timer1_Tick(object sender, EventArgs e)
        {
            // Disabling the timer first and enabling it last makes the Interval count from the end
            // of this refresh, so a slow tick is not followed at once by another.
            timer1.Enabled = false;

            // While disconnected nothing is updated, but the timer is still re-enabled below, so
            // the display picks up again once Connected turns true.
            if (selT.Connected)
            {
                label_pot_off.Text = selT.Pot_Off_Value.ToString("00.00", System.Globalization.CultureInfo.CurrentCulture) + " °C";
                label_pot_on.Text = selT.Pot_On_Value.ToString("00.00", System.Globalization.CultureInfo.CurrentCulture) + " °C";

                label_rel.Text = On_Off(selT.Relay_State);

                label_Work_Mode.Text = selT.Sensor_Work_Mode.ToString();
                label_PID_Info.Text = selT.PID_Current_State_Info;
                label_Trend_Info.Text = selT.Wait_For_Trand_Info;
                // Assigning Value raises ValueChanged only when the value differs, and the handler
                // then writes the same number back into selT. Each value must lie within the
                // control's Minimum and Maximum, or the assignment throws
                // ArgumentOutOfRangeException.
                numericUpDown_PID_DeltaT_On_Seconds_Heating.Value = Convert.ToDecimal(selT.PID_DeltaT_On_Seconds_Heating);
                numericUpDown_PID_Histeresis.Value = Convert.ToDecimal(selT.PID_Histeresis);
                numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value = Convert.ToDecimal(selT.PID_Heater_Inertia_Time_In_Seconds);
                numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value = Convert.ToDecimal(selT.PID_Heater_Temperature_Asceding_Time_In_Seconds);
                numericUpDown_PID_Calibration_Temperature.Value = Convert.ToDecimal(selT.PID_Calibration_Temperature);

                textBox_Dew_Point.Text = selT.PID_Dew_Point.ToString("00.00", System.Globalization.CultureInfo.CurrentCulture);

                // Double.PositiveInfinity marks an absent reading. The group box is hidden and its
                // labels keep their last text.
                if (selT.Temperature_Internal_Sensor != Double.PositiveInfinity)
                {
                    groupBox_Display_Internal.Visible = true;
                    label_temp_in.Text = selT.Temperature_Internal_Sensor.ToString("00.00", System.Globalization.CultureInfo.CurrentCulture) + "°C";
                    Trend_Short_Int = selT.Trend_Short_Internal;
                    Trend_Long_Int = selT.Trend_Long_Internal;

                    // Shows the first five characters of the trend enum name plus the average. For
                    // example, trFilingDown with an average of 21.5 gives "trFil. avg: 21.50",
                    // with the decimal separator taken from CurrentCulture.
                    label_Trend_Internal_Long.Text = Convert.ToString(Trend_Long_Int).Substring(0, 5) + ". avg: " +
                        selT.Avg_Long_Temperature_Internal_Sensor.ToString("00.00",
                        System.Globalization.CultureInfo.CurrentCulture);
                    label_Trend_Internal_Short.Text = Convert.ToString(Trend_Short_Int).Substring(0, 5) + ". avg: " +
                        selT.Avg_Short_Temperature_Internal_Sensor.ToString("00.00",
                        System.Globalization.CultureInfo.CurrentCulture);

                    // The PID state label is updated only in this internal-sensor branch, so it
                    // keeps its old text while the internal reading is infinity.
                    label_PID_State.Text = On_Off(selT.PID_State_ON_OFF);
                }
                else
                {
                    if (groupBox_Display_Internal.Visible == true)
                        groupBox_Display_Internal.Visible = false;
                }

                if (selT.Temperature_External_Sensor != Double.PositiveInfinity)
                {
                    groupBox_Display_External.Visible = true;
                    label_temp_ext.Text = selT.Temperature_External_Sensor.ToString("00.00", System.Globalization.CultureInfo.CurrentCulture) + "°C";
                    Trend_Short_Ext = selT.Trend_Short_External;
                    Trend_Long_Ext = selT.Trend_Long_External;

                    label_Trend_External_Long.Text = Convert.ToString(Trend_Long_Ext).Substring(0, 5) + ". avg: " +
                        selT.Avg_Long_Temperature_External_Sensor.ToString("00.00",
                        System.Globalization.CultureInfo.CurrentCulture);
                    label_Trend_External_Short.Text = Convert.ToString(Trend_Short_Ext).Substring(0, 5) + ". avg: " +
                        selT.Avg_Short_Temperature_External_Sensor.ToString("00.00",
                        System.Globalization.CultureInfo.CurrentCulture);
                }
                else
                {
                    if (groupBox_Display_External.Visible == true)
                        groupBox_Display_External.Visible = false;
                }

                // The series are rebuilt from the logs, then AxisChange recomputes the axis ranges
                // before the redraw, since the data range may have moved.
                Create_Points_For_Chart();

                zg1.AxisChange();
                zg1.Refresh();
            }

            timer1.Enabled = true;
        }

        /// <summary>
        /// Clearing the items sets SelectedIndex to -1 while the list is being rebuilt; should a
        /// change handler pass that on, SelectThermostate ignores it.
        /// </summary>
        private void Search_Termostate()
        {
            comboBox_termostats.Items.Clear();
            comboBox_Select_Thermostate_By_Name.Items.Clear();

            // Both combo boxes are filled in the same order, keeping their indexes aligned with
            // ThermostatsList.
            foreach (ThermostatesClass.ThermostatClass tl in t.ThermostatsList)
            {
                comboBox_termostats.Items.Add(tl.Com_Port_Name);
                comboBox_Select_Thermostate_By_Name.Items.Add(tl.Thermostate_Name);
            }

            if (t.ThermostatsList.Count > 0)
            {
                SelectedTermostat = 0;
                // Setting Text to an item's text selects that item, which raises
                // SelectedIndexChanged and runs SelectThermostate. That must happen before the
                // check box below is set, because its handler writes to selT.
                comboBox_termostats.Text = comboBox_termostats.Items[0].ToString();
                comboBox_Select_Thermostate_By_Name.Text = comboBox_Select_Thermostate_By_Name.Items[0].ToString();
                checkBox_Read_Data.Checked = true;
            }
            else
                comboBox_Select_Thermostate_By_Name.Text = "No thermostat found";

        }

        private void SelectThermostate(int ThermostateIndex)
        {
            // The index comes straight from a combo box, where -1 means no item is selected.
            if (ThermostateIndex < 0)
                return;
            // Stopping the timer keeps a tick from refreshing the form while the controls are
            // reloaded from the newly selected thermostat.
            timer1.Enabled = false;
            SelectedTermostat = ThermostateIndex;
            selT = t.ThermostatsList[SelectedTermostat];
            // Keeps the name box in step when the selection came from the COM port box. When the
            // index is already equal, no new event fires, so the two handlers do not call each
            // other in a loop.
            comboBox_Select_Thermostate_By_Name.SelectedIndex = SelectedTermostat;

            textBox_Name.Text = selT.Thermostate_Name;

            zg1.GraphPane.Title.Text = "Thermostat: " + selT.Thermostate_Name;
            label_Firmware_Version.Text = selT.Firmware_Version;
            this.Text = " Thermostat: " + selT.Thermostate_Name;
            comboBox_sensor_select.Text = selT.Active_Sensor.ToString();
            comboBoxwork_mode.Text = selT.Sensor_Work_Mode.ToString();
            // Each assignment below fires its control's change handler, which writes the same
            // value back into selT, so the order here is also the order of those writes.
            numericUpDown_Read_Interval.Value = selT.Thermostate_Timer_Interval;
            numericUpDown_temp_off.Value = Convert.ToDecimal(selT.PC_Off_Value);
            numericUpDown_temp_on.Value = Convert.ToDecimal(selT.PC_On_Value);
            numericUpDown_pot_on_min.Value = Convert.ToDecimal(selT.Pot_On_Min_Value);
            numericUpDown_pot_on_max.Value = Convert.ToDecimal(selT.Pot_On_Max_Value);
            numericUpDown_pot_off_min.Value = Convert.ToDecimal(selT.Pot_Off_Min_Value);
            numericUpDown_pot_off_max.Value = Convert.ToDecimal(selT.Pot_Off_Max_Value);
            numericUpDown_Sensor_Offset_EXT.Value = Convert.ToDecimal(selT.Sensor_Offset_EXT);
            numericUpDown_Sensor_Offset_INT.Value = Convert.ToDecimal(selT.Sensor_Offset_INT);
            numericUpDown_PID_Heater_On_Time_In_Seconds.Value = Convert.ToDecimal(selT.PID_Heater_On_Time_In_Seconds);
            numericUpDown_PID_Histeresis.Value = Convert.ToDecimal(selT.PID_Histeresis);
            numericUpDown_PID_DeltaT_On_Seconds_Heating.Value = Convert.ToDecimal(selT.PID_DeltaT_On_Seconds_Heating);
            numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value = Convert.ToDecimal(selT.PID_Heater_Inertia_Time_In_Seconds);
            numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value = Convert.ToDecimal(selT.PID_Heater_Temperature_Asceding_Time_In_Seconds);
            numericUpDown_PID_Calibration_Temperature.Value = Convert.ToDecimal(selT.PID_Calibration_Temperature);
            // The numeric value of PID_Mode is one above the combo index. A PID_Mode of value 1
            // selects item 0, "Set Point", and 4 selects "Dew Point".
            comboBox_PID_Mode.SelectedIndex = Convert.ToInt32(selT.PID_Mode) - 1;
            numericUpDown_PID_Set_Point_Temperature.Value = Convert.ToDecimal(selT.PID_Set_Point_Temperature);
            numericUpDown_PID_Set_Point_Temperature_Offset.Value = Convert.ToDecimal(selT.PID_Set_Point_Temperature_Offset);
            numericUpDown_PID_Max_Wait_Time_For_Calibrate.Value = Convert.ToDecimal(selT.PID_Max_Wait_Time_For_Calibrate_In_Seconds);
            // PID_Humidity is a fraction while the control shows percent, so 0.455 is displayed as
            // 45.5. numericUpDown_Dew_Humidity_ValueChanged divides by 100 on the way back.
            numericUpDown_Dew_Humidity.Value = 100 * Convert.ToDecimal(selT.PID_Humidity);
            // The dew point is computed here from the humidity and the internal sensor and shown
            // unformatted. The timer tick later overwrites it with PID_Dew_Point formatted as
            // 00.00.
            textBox_Dew_Point.Text = Convert.ToString(selT.Dew_Point(selT.PID_Humidity, ThermostatesClass.Sensor.Internal));
            numericUpDown_Data_Loger.Value = selT.DataLoger_Max_Length;
            timer1.Enabled = true;
        }

        /// <summary>
        /// Both selectors lead to SelectThermostate, which ignores the -1 index raised while a list
        /// is cleared.
        /// </summary>
        private void comboBox_termostats_SelectedIndexChanged(object sender, EventArgs e)
        {
            SelectThermostate(comboBox_termostats.SelectedIndex);
        }

        private void comboBox_Select_Thermostate_By_Name_SelectedIndexChanged(object sender, EventArgs e)
        {
            SelectThermostate(comboBox_Select_Thermostate_By_Name.SelectedIndex);
        }

        /// <summary>
        /// Rebuilds both combo boxes from the current ThermostatsList and reselects the first
        /// entry.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            Search_Termostate();
        }

        private void numericUpDown_pot_on_min_ValueChanged(object sender, EventArgs e)
        {
            // The pot range handlers copy the control value into selT as a double. The controls
            // already limit input to -100..100 with one decimal place.
            selT.Pot_On_Min_Value = (double)numericUpDown_pot_on_min.Value;
        }

        private void numericUpDown_pot_on_max_ValueChanged(object sender, EventArgs e)
        {
            selT.Pot_On_Max_Value = (double)numericUpDown_pot_on_max.Value;
        }

        private void numericUpDown_pot_off_min_ValueChanged(object sender, EventArgs e)
        {
            selT.Pot_Off_Min_Value = (double)numericUpDown_pot_off_min.Value;
        }

        private void numericUpDown_pot_off_max_ValueChanged(object sender, EventArgs e)
        {
            selT.Pot_Off_Max_Value = (double)numericUpDown_pot_off_max.Value;
        }

        private void comboBox_sensor_select_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Index 0 is Internal and 1 is External, matching the combo box item order. A -1 index
            // (nothing selected) leaves Active_Sensor unchanged.
            switch (comboBox_sensor_select.SelectedIndex)
            {
                case 0:
                    selT.Active_Sensor = ThermostatesClass.Sensor.Internal; break;
                case 1:
                    selT.Active_Sensor = ThermostatesClass.Sensor.External; break;
            }
        }

        private void comboBoxwork_mode_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The index follows the list order Automatic, PCControl, PCManual, PID Heater, PID
            // Cooler. Get_Work_Mode_From_Index maps it, and the label echoes the result.
            selT.Sensor_Work_Mode = selT.Get_Work_Mode_From_Index(comboBoxwork_mode.SelectedIndex);
            label_Work_Mode.Text = selT.Sensor_Work_Mode.ToString();
        }

        private void numericUpDown_temp_on_ValueChanged(object sender, EventArgs e)
        {
            selT.PC_On_Value = (double)numericUpDown_temp_on.Value;
        }

        private void numericUpDown_temp_off_ValueChanged(object sender, EventArgs e)
        {
            selT.PC_Off_Value = (double)numericUpDown_temp_off.Value;
        }

        private void checkBox_Read_Data_CheckedChanged(object sender, EventArgs e)
        {
            // Turns the thermostat's own reading timer on or off. The form's timer1 keeps running
            // either way.
            selT.Thermostate_Timer_Enabled = checkBox_Read_Data.Checked;
        }

        private void button5_Click(object sender, EventArgs e)
        {
            selT.Thermostate_Name = textBox_Name.Text;
        }

        /// <summary>
        /// Writes the shared defaults into the controls. Every assignment fires its handler, so the
        /// values reach selT without further code, and the -99 values lie inside the controls' -100
        /// minimum.
        /// </summary>
        private void set_Default_Values()
        {
            textBox_Name.Text = "MiveVia Thermostate";
            numericUpDown_temp_on.Value = -99;
            numericUpDown_temp_off.Value = 10;
            numericUpDown_pot_on_min.Value = -99;
            numericUpDown_pot_on_max.Value = 30;
            numericUpDown_pot_off_min.Value = -99;
            numericUpDown_pot_off_max.Value = 30;
        }

        /// <summary>
        /// Box preset: PCControl work mode (index 1) on the Internal sensor (index 0). Setting
        /// textBox_Name already fires TextChanged, which stores the name.
        /// </summary>
        private void button_Default_Box_Click(object sender, EventArgs e)
        {
            set_Default_Values();

            textBox_Name.Text = "BOX";
            selT.Thermostate_Name = textBox_Name.Text;

            comboBoxwork_mode.SelectedIndex = 1;
            comboBox_sensor_select.SelectedIndex = 0;
        }

        /// <summary>
        /// Motors preset: PCControl work mode (index 1) on the External sensor (index 1).
        /// </summary>
        private void button_Default_Motors_Click(object sender, EventArgs e)
        {
            set_Default_Values();

            textBox_Name.Text = "MOTOR";
            selT.Thermostate_Name = textBox_Name.Text;

            comboBoxwork_mode.SelectedIndex = 1;
            comboBox_sensor_select.SelectedIndex = 1;
        }

        /// <summary>
        /// PID Heater preset. It also loads the calibration-result controls, which their handlers
        /// push into selT, then selects work mode index 3, "PID Heater", on the External sensor.
        /// </summary>
        private void button_Default_PID_Heater_Click(object sender, EventArgs e)
        {
            set_Default_Values();

            textBox_Name.Text = "PID Heater";
            selT.Thermostate_Name = textBox_Name.Text;

            numericUpDown_PID_Calibration_Temperature.Value = 23;
            numericUpDown_PID_DeltaT_On_Seconds_Heating.Value = 3;
            numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value = 10;
            numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value = 25;

            comboBoxwork_mode.SelectedIndex = 3;
            comboBox_sensor_select.SelectedIndex = 1;
        }

        /// <summary>
        /// Same calibration values as the heater preset, but with work mode index 4, "PID Cooler".
        /// </summary>
        private void button_Default_PID_Cooler_Click(object sender, EventArgs e)
        {
            set_Default_Values();

            textBox_Name.Text = "PID Cooler";
            selT.Thermostate_Name = textBox_Name.Text;

            numericUpDown_PID_Calibration_Temperature.Value = 23;
            numericUpDown_PID_DeltaT_On_Seconds_Heating.Value = 3;
            numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value = 10;
            numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value = 25;

            comboBoxwork_mode.SelectedIndex = 4;
            comboBox_sensor_select.SelectedIndex = 1;
        }

        private void numericUpDown_Read_Interval_ValueChanged(object sender, EventArgs e)
        {
            // The value is in milliseconds, 1 to 60000 by the control's range. It sets both the
            // thermostat's interval and the form's refresh timer, so both run at the same rate.
            selT.Thermostate_Timer_Interval = Convert.ToInt32(numericUpDown_Read_Interval.Value);
            timer1.Interval = Convert.ToInt32(numericUpDown_Read_Interval.Value);
        }

        private void button_Calibrate_Click(object sender, EventArgs e)
        {
            // The PID is on only while PID_Calibration runs on the External sensor with the
            // configured maximum wait, and is switched off again once the call returns.
            selT.PID_State_ON_OFF = 1;
            selT.PID_Calibration(ThermostatesClass.Sensor.External, selT.PID_Max_Wait_Time_For_Calibrate_In_Seconds);
            selT.PID_State_ON_OFF = 0;
        }

        private void numericUpDown_DeltaT_Per_Seconds_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_DeltaT_On_Seconds_Heating = Convert.ToDouble(numericUpDown_PID_DeltaT_On_Seconds_Heating.Value);
        }

        private void button_Relay_On_Click(object sender, EventArgs e)
        {
            selT.Relay_State = true;
        }

        private void button_Relay_Off_Click(object sender, EventArgs e)
        {
            selT.Relay_State = false;
        }

        private void textBox_Name_TextChanged(object sender, EventArgs e)
        {
            selT.Thermostate_Name = textBox_Name.Text;
        }

        /// <summary>
        /// The bool overload serves relay states.
        /// </summary>
        private string On_Off(bool RelayState)
        {
            if (RelayState == true)
            { return "ON"; }
            else
            { return "OFF"; }
        }

        /// <summary>
        /// The Int32 overload serves PID_State_ON_OFF. Only 1 counts as ON, and every other value
        /// shows OFF.
        /// </summary>
        private string On_Off(Int32 RelayState)
        {
            if (RelayState == 1)
            { return "ON"; }
            else
            { return "OFF"; }
        }

        private void button_Dew_On_Click(object sender, EventArgs e)
        {
            // A zero PID_DeltaT_On_Seconds_Heating marks a thermostat that has not been
            // calibrated, so the PID is refused. Otherwise the work mode is forced to PID_Heater,
            // the state is set to 1 and PID_Main_PID_Heater is started.
            if (selT.PID_DeltaT_On_Seconds_Heating == 0)
            {
                MessageBox.Show("Please do Calibrate at first from PID Settings", "PID", System.Windows.Forms.MessageBoxButtons.OK,
                                System.Windows.Forms.MessageBoxIcon.Hand);
            }
            else
            {
                selT.Sensor_Work_Mode = ThermostatesClass.WorkMode.PID_Heater;
                selT.PID_State_ON_OFF = 1;
                selT.PID_Main_PID_Heater();
            }
        }

        private void button_Calculate_Offset_Click(object sender, EventArgs e)
        {
            // Both offsets are cleared first so the readings taken after Pause(5000) are raw. The
            // internal offset then becomes external minus internal: 22.4 − 21.9 = 0.5. Writing the
            // controls fires their handlers, and Settings.Default.Save stores the application
            // settings.
            selT.Sensor_Offset_INT = 0;
            selT.Sensor_Offset_EXT = 0;
            selT.Pause(5000);
            selT.Sensor_Offset_INT = selT.Temperature_External_Sensor - selT.Temperature_Internal_Sensor;
            numericUpDown_Sensor_Offset_EXT.Value = Convert.ToDecimal(selT.Sensor_Offset_EXT);
            numericUpDown_Sensor_Offset_INT.Value = Convert.ToDecimal(selT.Sensor_Offset_INT);
            Settings.Default.Save();
        }

        private void button_PID_Off_Click(object sender, EventArgs e)
        {
            selT.PID_State_ON_OFF = 0;
        }

        private void numericUpDown_Sensor_Offset_INT_ValueChanged(object sender, EventArgs e)
        {
            selT.Sensor_Offset_INT = Convert.ToDouble(numericUpDown_Sensor_Offset_INT.Value);
        }

        private void numericUpDown_Sensor_Offset_EXT_ValueChanged(object sender, EventArgs e)
        {
            selT.Sensor_Offset_EXT = Convert.ToDouble(numericUpDown_Sensor_Offset_EXT.Value);
        }

        private void numericUpDown_Hysteresis_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Histeresis = Convert.ToDouble(numericUpDown_PID_Histeresis.Value);
        }

        private void numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Heater_Temperature_Asceding_Time_In_Seconds = Convert.ToDouble(numericUpDown_PID_Heater_Temperature_Asceding_Time_In_Seconds.Value);
        }

        private void numericUpDown_PID_Heater_Inertia_Time_In_Seconds_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Heater_Inertia_Time_In_Seconds = Convert.ToDouble(numericUpDown_PID_Heater_Inertia_Time_In_Seconds.Value);
        }

        private void numericUpDown_PID_Set_Point_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Set_Point_Temperature = Convert.ToDouble(numericUpDown_PID_Set_Point_Temperature.Value);
        }

        private void numericUpDown_PID_Set_Point_Offset_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Set_Point_Temperature_Offset = Convert.ToDouble(numericUpDown_PID_Set_Point_Temperature_Offset.Value);
        }

        private void numericUpDown_PID_Heater_On_Time_In_Seconds_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Heater_On_Time_In_Seconds = Convert.ToDouble(numericUpDown_PID_Heater_On_Time_In_Seconds.Value);
        }

        private void comboBox_PID_Mode_SelectedIndexChanged(object sender, EventArgs e)
        {
            selT.PID_Mode = selT.Get_PID_Mode_From_Index(comboBox_PID_Mode.SelectedIndex);
        }

        private void numericUpDown_PID_Calibration_Temperature_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Calibration_Temperature = Convert.ToDouble(numericUpDown_PID_Calibration_Temperature.Value);
        }

        private void numericUpDown_PID_Max_Wait_Time_For_Calibrate_ValueChanged(object sender, EventArgs e)
        {
            selT.PID_Max_Wait_Time_For_Calibrate_In_Seconds = Convert.ToDouble(numericUpDown_PID_Max_Wait_Time_For_Calibrate.Value);
        }

        private void numericUpDown_Dew_Humidity_ValueChanged(object sender, EventArgs e)
        {
            // Converts the percent shown into the stored fraction: 45.5 becomes 0.455.
            selT.PID_Humidity = Convert.ToDouble(numericUpDown_Dew_Humidity.Value) / 100;
        }

        private void numericUpDown_Data_Loger_ValueChanged(object sender, EventArgs e)
        {
            // Maximum number of log entries kept, 0 to 100000 by the control's range.
            selT.DataLoger_Max_Length = Convert.ToInt32(numericUpDown_Data_Loger.Value);
        }

        /// <summary>
        /// Rebuilds all three series from scratch on each tick. X values are OLE Automation dates
        /// because the X axis uses the Date type, and the internal and external points of one log
        /// entry share its timestamp.
        /// </summary>
        private void Create_Points_For_Chart()
        {
            list_Temperature_Int.Clear();
            list_Temperature_Ext.Clear();
            list_Relay.Clear();

            foreach (ThermostatesClass.ThemperatureItem ti in selT.Log_Themperature)
            {
                list_Temperature_Int.Add(ti.data.ToOADate(), ti.Temperature_Int);
                list_Temperature_Ext.Add(ti.data.ToOADate(), ti.Temperature_Ext);
            }

            foreach (ThermostatesClass.RelayItem ri in selT.Log_Relay)
            {
                // The relay state is plotted on the Y2 axis as 0 or 1.
                list_Relay.Add(ri.data.ToOADate(), Convert.ToDouble(ri.Relay_State));
            }
        }

        /// <summary>
        /// Sets up the pane and attaches the three curves to the shared point lists. CurveList is
        /// cleared first, so a second call does not stack duplicate curves.
        /// </summary>
        private void CreateGraph(ZedGraphControl zgc)
        {
            GraphPane myPane = zgc.GraphPane;
            groupBox_Chart.Text = "Thermostat: " + selT.Thermostate_Name;
            zg1.GraphPane.CurveList.Clear();

            // Set the Titles
            myPane.Border.Color = Color.White;
            myPane.Fill.Color = Color.White;
            myPane.Border.IsVisible = false;
            myPane.Title.IsVisible = false;
            myPane.XAxis.Title.Text = "Time";
            myPane.XAxis.Type = AxisType.Date;
            myPane.YAxis.Title.Text = "Celsius";
            myPane.Legend.Fill.Color = Color.Transparent;
            myPane.Legend.Border.Color = Color.Transparent;
            zg1.GraphPane.YAxis.Type = AxisType.Linear;
            zg1.GraphPane.YAxis.MajorGrid.Color = Color.DarkGray;
            zg1.GraphPane.YAxis.IsVisible = true;
            zg1.GraphPane.YAxis.MajorGrid.IsVisible = true;

            myPane.Y2Axis.Title.Text = "Relay On/Off";
            myPane.Y2Axis.Title.FontSpec.FontColor = Color_Relay;
            myPane.Y2Axis.IsVisible = true;
            myPane.Y2Axis.MajorGrid.IsZeroLine = false;
            myPane.Y2Axis.MajorTic.IsAllTics = false;
            myPane.Y2Axis.MinorTic.IsAllTics = false;
            // Y2 runs from -0.5 to 1.5 so relay points at 0 and 1 sit inside the plot with a
            // margin. Its scale labels are hidden.
            myPane.Y2Axis.Scale.Min = -0.5;
            myPane.Y2Axis.Scale.Max = 1.5;
            myPane.Y2Axis.Scale.IsVisible = false;
            myPane.Y2Axis.Type = AxisType.Linear;

            LineItem li_Temperature_Int = myPane.AddCurve("Temp. Int", list_Temperature_Int, Color_Temperature_Int, SymbolType.Circle);
            li_Temperature_Int.Symbol.Fill = new Fill(Color_Temperature_Int);

            LineItem li_Temperature_Ext = myPane.AddCurve("Temp. Ext", list_Temperature_Ext, Color_Temperature_Ext, SymbolType.Circle);
            li_Temperature_Ext.Symbol.Fill = new Fill(Color_Temperature_Ext);

            myPane.AddY2Axis("Relay");
            LineItem li_Relay = myPane.AddCurve("Relay", list_Relay, Color_Relay, SymbolType.Circle);

            li_Relay.Symbol.Fill = new Fill(Color_Relay);
            // Plotting the relay on Y2 keeps its 0/1 values from squeezing the Celsius scale.
            li_Relay.IsY2Axis = true;

            // Fill the axis background with a gradient
            myPane.Chart.Fill = new Fill(Color.White, Color.LightGoldenrodYellow, 45.0f);

            // Tell ZedGraph to refigure the
            // axes since the data have changed
            zgc.AxisChange();
            zgc.Refresh();
        }
    }
}
