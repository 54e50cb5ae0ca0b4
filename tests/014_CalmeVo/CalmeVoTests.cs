using System;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using CalmeVo;
using Thermostates;
using ThermostatStandIn;
using Xunit;

/// <summary>Three stand-in thermostats for the tests, their links removed afterwards.</summary>
public class StandIns : IDisposable
{
    /// <summary>
    /// Each Start creates its pseudo-terminal link when the fixture is built, before the test class
    /// constructor loads the form and lists the ports.
    /// </summary>
    public readonly StandInThermostat A = Start("/dev/ttyUSB80"), B = Start("/dev/ttyUSB81"), C = Start("/dev/ttyUSB82");
    static StandInThermostat Start(string link) { var t = new StandInThermostat(link); t.Start(); return t; }
    /// <summary>
    /// Stop only removes the links.
    /// </summary>
    public void Dispose() { A.Stop(); B.Stop(); C.Stop(); }
}

public class CalmeVoTests : IClassFixture<StandIns>
{
    /// <summary>
    /// These are static because xUnit creates a new test class instance for each test, while the
    /// form must outlive them.
    /// </summary>
    static StandInThermostat A, B;
    static Thermostates_Main_Form form;

    /// <summary>
    /// Reads a private instance field of the form by name; a wrong name makes GetField return null,
    /// and the call then throws.
    /// </summary>
    static T C<T>(string name) => (T)typeof(Thermostates_Main_Form).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
    /// <summary>
    /// Calls a private handler with a null sender. Form_Closing needs FormClosingEventArgs, and
    /// every other handler gets EventArgs.Empty.
    /// </summary>
    static void Do(string handler) => typeof(Thermostates_Main_Form).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance)
        .Invoke(form, new object[] { null, handler == "Form_Closing" ? new FormClosingEventArgs(CloseReason.UserClosing, false) : EventArgs.Empty });

    public CalmeVoTests(StandIns s)
    {
        A = s.A; B = s.B;
        // The form is never shown, so CreateControl creates its handles and the Load handler is
        // called by hand, once for all tests.
        if (form == null) { form = new Thermostates_Main_Form(); form.CreateControl(); Do("MiveVia_USB_Thermostate_Tester_Load"); }
        var ports = C<ComboBox>("comboBox_termostats");
        // Selecting A's link makes A the selected thermostat, so the tests that assert on A see
        // the form's changes.
        ports.SelectedIndex = ports.Items.IndexOf(A.Link);
    }

    /// <summary>
    /// Checks ok every 100 ms for up to seconds × 10 tries, then checks once more for the result.
    /// </summary>
    static bool Until(Func<bool> ok, int seconds = 20) { for (int i = 0; i < seconds * 10 && !ok(); i++) Thread.Sleep(100); return ok(); }

    [Fact]
    public void Lists_both_and_selects_by_port_and_name()
    {
        var ports = C<ComboBox>("comboBox_termostats");
        Assert.Contains(B.Link, ports.Items.Cast<object>());
        ports.SelectedIndex = ports.Items.IndexOf(B.Link);
        Assert.Equal(B.Link, form.selT.Com_Port_Name);
        Assert.Equal(" Thermostat: " + B.Id, form.Text);
        // The name list is indexed with the position from the port list, so this test relies on
        // the two lists keeping the same order.
        C<ComboBox>("comboBox_Select_Thermostate_By_Name").SelectedIndex = ports.Items.IndexOf(A.Link);
        Assert.Equal(A.Link, form.selT.Com_Port_Name);
    }

    [Fact]
    public void Selecting_by_port_keeps_a_thermostat_that_shares_another_ones_name()
    {
        var ports = C<ComboBox>("comboBox_termostats");
        var list = C<ThermostatesClass>("t").ThermostatsList;
        ports.SelectedIndex = 2;
        C<TextBox>("textBox_Name").Text = list[1].Thermostate_Name;
        Do("button1_Click");
        ports.SelectedIndex = 2;
        Assert.Same(list[2], form.selT);
    }

    [Fact]
    public void A_thermostat_whose_port_is_not_open_answers_false()
    {
        var unplugged = new USBtermostate.USBtermostateClass.TermostatClass();
        Assert.False(unplugged.Connect("/dev/ttyUSB89"));
        double temp = 0;
        Assert.False(unplugged.GetTempIn(ref temp));
    }

    [Fact]
    public void Display_shows_readings_until_reading_is_stopped()
    {
        Assert.True(Until(() => form.selT.Log_Themperature.Length > 1));
        C<NumericUpDown>("numericUpDown_Read_Interval").Value = 500;
        C<CheckBox>("checkBox_Read_Data").Checked = false;
        // The first sleep lets a read already under way finish. After that, the log length must
        // stay the same for 1.2 s while reading is off.
        Thread.Sleep(600);
        int n = form.selT.Log_Themperature.Length;
        Thread.Sleep(1200);
        Assert.Equal(n, form.selT.Log_Themperature.Length);
        Do("timer1_Tick");
        Assert.Equal(form.selT.Temperature_External_Sensor.ToString("00.00") + "°C", C<Label>("label_temp_ext").Text);
        // A manual tick refreshes the label and the graph from the stored values, and the graph
        // holds one point per logged reading.
        Assert.Equal(n, C<ZedGraph.PointPairList>("list_Temperature_Ext").Count);
        // Restores reading and the interval, because the form is shared with the later tests.
        C<CheckBox>("checkBox_Read_Data").Checked = true;
        C<NumericUpDown>("numericUpDown_Read_Interval").Value = 1000;
    }

    [Fact]
    public void Settings_reach_the_thermostat()
    {
        C<NumericUpDown>("numericUpDown_pot_on_min").Value = -20;
        C<NumericUpDown>("numericUpDown_pot_off_max").Value = 25;
        C<NumericUpDown>("numericUpDown_temp_on").Value = 5;
        C<NumericUpDown>("numericUpDown_temp_off").Value = 7.5m;
        C<ComboBox>("comboBox_sensor_select").SelectedIndex = 1;
        C<ComboBox>("comboBoxwork_mode").SelectedIndex = 1;
        C<TextBox>("textBox_Name").Text = "Dome";
        Assert.Equal((-20.0, 25.0, 5.0, 7.5), (A.PotOnMin, A.PotOffMax, A.PcOn, A.PcOff));
        Assert.Equal((2, 2, "Dome"), (A.Sensor, A.WorkMode, A.Id));
    }

    [Fact]
    public void Presets_set_name_mode_and_sensor()
    {
        Do("button_Default_PID_Heater_Click");
        Assert.Equal(ThermostatesClass.WorkMode.PID_Heater, form.selT.Sensor_Work_Mode);
        Assert.Equal(("PID Heater", 3, 2), (A.Id, A.WorkMode, A.Sensor));
        Do("button_Default_Box_Click");
        Assert.Equal(("BOX", 2, 1, -99.0, 10.0), (A.Id, A.WorkMode, A.Sensor, A.PotOnMin, A.PcOff));
        Do("button_Default_Motors_Click");
        Assert.Equal(("MOTOR", 2, 2), (A.Id, A.WorkMode, A.Sensor));
        Do("button_Default_PID_Cooler_Click");
        Assert.Equal(ThermostatesClass.WorkMode.PID_Cooler, form.selT.Sensor_Work_Mode);
    }

    [Fact]
    public void Relay_buttons_switch_the_relay_and_the_trend_follows()
    {
        C<ComboBox>("comboBoxwork_mode").SelectedIndex = 2;
        Do("button_Relay_On_Click");
        Assert.True(A.Relay);
        Assert.True(Until(() => form.selT.Trend_Short_External == ThermostatesClass.TrendEnum.trRising, 10));
        Do("button_Relay_Off_Click");
        Assert.False(A.Relay);
    }

    [Fact]
    public void Calibration_measures_the_heater_and_the_PID_drives_it_until_off_or_close()
    {
        Do("button_Default_PID_Heater_Click");
        C<NumericUpDown>("numericUpDown_PID_Max_Wait_Time_For_Calibrate").Value = 3;
        C<NumericUpDown>("numericUpDown_PID_Histeresis").Value = 0.05m;
        Do("button_Calibrate_Click");
        Assert.InRange(form.selT.PID_DeltaT_On_Seconds_Heating, 0.05, 0.5); // the stand-in heats about 0.2 °C/s
        Assert.False(A.Relay);
        C<NumericUpDown>("numericUpDown_PID_Set_Point_Temperature").Value = 90;
        Do("button_Dew_On_Click");
        Assert.True(Until(() => A.Relay));
        Do("button_PID_Off_Click");
        Assert.False(A.Relay);
        Do("button_Dew_On_Click");
        Assert.True(Until(() => A.Relay));
        // Closing the form must switch the relay off, just as PID Off does.
        Do("Form_Closing");
        Assert.False(A.Relay);
    }

    [Fact]
    public void Offset_aligns_internal_sensor_with_external()
    {
        Do("button_Calculate_Offset_Click");
        // After the offset is calculated, the internal reading must lie within 0.3 of the external
        // one, and the control must show the stored offset.
        Assert.InRange(form.selT.Temperature_Internal_Sensor - form.selT.Temperature_External_Sensor, -0.3, 0.3);
        Assert.Equal((decimal)form.selT.Sensor_Offset_INT, C<NumericUpDown>("numericUpDown_Sensor_Offset_INT").Value);
    }

}
