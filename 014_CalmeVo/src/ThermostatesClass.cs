/*
 * Finds the thermostats on the serial ports and wraps each one as an object that caches its
 * settings and polls it on a thread-pool timer. Each poll reads both sensors, the knob
 * temperatures and the relay, appends them to bounded logs and recomputes short and long moving
 * averages and least-squares trends. The PID heater runs on a separate background thread. It reads
 * the sensor directly, switches the relay through the same cached properties, and waits on the
 * trends that the timer keeps updating. A generation counter lets a newer PID start take over from
 * an older loop without both driving the relay.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using USBtermostate;

namespace Thermostates
{
    /// <summary>
    /// The thermostats found on the serial ports. Each one is read on its own timer into a temperature
    /// and relay log with moving averages and regression trends, and can run a PID heater from the PC.
    /// </summary>
    public class ThermostatesClass
    {
        /// <summary>
        /// WorkMode 1 to 3 and both Sensor values are cast by number to and from the device's own
        /// enums, so those numbers must stay in step with it. PID_Heater and PID_Cooler exist only
        /// on the PC side.
        /// </summary>
        public enum TrendEnum { trRising, trFilingDown, trConstant }
        public enum Sensor { Internal = 1, External = 2 }
        public enum WorkMode { Automatic = 1, PCControl = 2, PCManual = 3, PID_Heater = 4, PID_Cooler = 5 }
        public enum PIDModeEnum { Set_Point = 1, Internal_Sensor = 2, External_Sensor = 3, Dew_Point = 4 }

        /// <summary>
        /// One logged sample. Both temperatures already include the sensor offsets in force when it
        /// was logged, and either can be PositiveInfinity.
        /// </summary>
        public class ThemperatureItem
        {
            public DateTime data;
            public double Temperature_Int;
            public double Temperature_Ext;
        }

        public class RelayItem
        {
            public DateTime data;
            public bool Relay_State;
        }

        /// <summary>
        /// Filled once, in the constructor. Every entry starts polling its device as soon as it is
        /// created.
        /// </summary>
        public List<ThermostatClass> ThermostatsList = new List<ThermostatClass>();

        /// <summary>
        /// Scans every serial port and keeps the thermostats that answer.
        /// </summary>
        public ThermostatesClass()
        {
            // The search has to finish before TermostatsList is read. Each device it found gets a
            // wrapper whose constructor talks to the device straight away.
            USBtermostateClass usb = new USBtermostateClass();
            usb.Search();
            foreach (USBtermostateClass.TermostatClass tc in usb.TermostatsList)
            {
                ThermostatsList.Add(new ThermostatClass(tc));
            }
        }

        public class ThermostatClass
        {
            // Samples in the short and long moving average and trend, and the slope in °C per second
            // under which a trend counts as constant.
            const int Short_Samples = 10, Long_Samples = 60;
            const double Trend_Limit = 0.002;

            // Every exchange with the device is made under lock (dev): the read timer, the PID thread
            // and the window share the port.
            readonly USBtermostateClass.TermostatClass dev;
            readonly Timer timer;
            readonly List<ThemperatureItem> log_Temperature = new List<ThemperatureItem>();
            readonly List<RelayItem> log_Relay = new List<RelayItem>();
            int reading;
            int interval = 1000;
            bool timer_Enabled;
            /// <summary>
            /// Stays PositiveInfinity until the first successful read. Readings built from it are
            /// infinite, and the averaging skips infinite samples.
            /// </summary>
            double raw_Int = double.PositiveInfinity, raw_Ext = double.PositiveInfinity;
            string name = "";
            /// <summary>
            /// Cached copies of the device's settings. The getters return the cache, and the
            /// setters update the cache and then write to the device.
            /// </summary>
            double pot_On_Min, pot_On_Max, pot_Off_Min, pot_Off_Max, pc_On, pc_Off;
            bool relay;
            WorkMode work_Mode = WorkMode.Automatic;
            Sensor active_Sensor = Sensor.Internal;
            /// <summary>
            /// 1 means the PID (or a calibration) may run. Any other value stops it.
            /// </summary>
            int pid_State;
            /// <summary>
            /// Generation number for PID loops. Only the loop whose number equals this may keep
            /// running, or switch the relay off after its on-time.
            /// </summary>
            int pid_Run;

            public ThermostatClass(USBtermostateClass.TermostatClass termostat)
            {
                dev = termostat;
                string s = "";
                dev.GetPortName(ref s);
                Com_Port_Name = s;
                s = "";
                dev.GetFirmwareVer(ref s);
                Firmware_Version = s;
                // The ID is read straight into the field behind Thermostate_Name, so its setter is
                // not called and nothing is written back.
                dev.GetID(ref name);
                USBtermostateClass.TermostatClass.WorkMode wm = USBtermostateClass.TermostatClass.WorkMode.Automatic;
                // If the read fails, the field keeps its Automatic default. The cast is valid only
                // because the enums share numbers.
                if (dev.GetWorkMode(ref wm)) work_Mode = (WorkMode)(int)wm;
                USBtermostateClass.TermostatClass.Sensor sensor = USBtermostateClass.TermostatClass.Sensor.Internal;
                if (dev.GetSensor(ref sensor)) active_Sensor = (Sensor)(int)sensor;
                dev.GetPotOnMin(ref pot_On_Min);
                dev.GetPotOnMax(ref pot_On_Max);
                dev.GetPotOffMin(ref pot_Off_Min);
                dev.GetPotOffMax(ref pot_Off_Max);
                dev.GetTempOn_PC_Controll(ref pc_On);
                dev.GetTempOff_PC_Controll(ref pc_Off);
                // A timer built with only a callback has no due time, so it does not fire until
                // Thermostate_Timer_Enabled sets one.
                timer = new Timer(o => Read_Data());
                // The first read runs synchronously, so readings, averages and Connected are
                // filled before the constructor returns. After that, polling starts at the 1000 ms
                // default.
                Read_Data();
                Thermostate_Timer_Enabled = true;
            }

            public bool Connected { get; private set; }
            public string Com_Port_Name { get; private set; }
            public string Firmware_Version { get; private set; }

            public string Thermostate_Name
            {
                get { return name; }
                // The cached value changes before the device write, and it changes whatever the
                // write returns. The same holds for every setter below.
                set { name = value; lock (dev) dev.SetID(value); }
            }

            public double Pot_On_Min_Value
            {
                get { return pot_On_Min; }
                set { pot_On_Min = value; lock (dev) dev.SetPotOnMin(value); }
            }

            public double Pot_On_Max_Value
            {
                get { return pot_On_Max; }
                set { pot_On_Max = value; lock (dev) dev.SetPotOnMax(value); }
            }

            public double Pot_Off_Min_Value
            {
                get { return pot_Off_Min; }
                set { pot_Off_Min = value; lock (dev) dev.SetPotOffMin(value); }
            }

            public double Pot_Off_Max_Value
            {
                get { return pot_Off_Max; }
                set { pot_Off_Max = value; lock (dev) dev.SetPotOffMax(value); }
            }

            /// <summary>Temperatures the thermostat's own knobs are set to, as last read.</summary>
            public double Pot_On_Value { get; private set; }
            public double Pot_Off_Value { get; private set; }

            /// <summary>Switching temperatures for PCControl mode.</summary>
            public double PC_On_Value
            {
                get { return pc_On; }
                set { pc_On = value; lock (dev) dev.SetTempOn(value); }
            }

            public double PC_Off_Value
            {
                get { return pc_Off; }
                set { pc_Off = value; lock (dev) dev.SetTempOff(value); }
            }

            public bool Relay_State
            {
                get { return relay; }
                set { relay = value; lock (dev) dev.SetRel(value); }
            }

            /// <summary>
            /// The PID modes run on the PC, which switches the relay itself: the device is put in PCManual.
            /// </summary>
            public WorkMode Sensor_Work_Mode
            {
                get { return work_Mode; }
                set
                {
                    // Undefined values are dropped without any device call.
                    if (!Enum.IsDefined(typeof(WorkMode), value)) return;
                    work_Mode = value;
                    // The device only knows modes 1 to 3. PID_Heater (4) and PID_Cooler (5) are
                    // both sent as PCManual (3), which hands relay switching to the PC.
                    int device_Mode = Math.Min((int)value, (int)WorkMode.PCManual);
                    lock (dev) dev.SetWorkMode((USBtermostateClass.TermostatClass.WorkMode)device_Mode);
                }
            }

            public Sensor Active_Sensor
            {
                get { return active_Sensor; }
                set { active_Sensor = value; lock (dev) dev.SetSensor((USBtermostateClass.TermostatClass.Sensor)(int)value); }
            }

            public WorkMode Get_Work_Mode_From_Index(int index)
            {
                // Maps a zero-based position to the enum: 0 gives Automatic, 3 gives PID_Heater.
                return (WorkMode)(index + 1);
            }

            public PIDModeEnum Get_PID_Mode_From_Index(int index)
            {
                return (PIDModeEnum)(index + 1);
            }

            // Readings: the raw value plus the sensor's offset; PositiveInfinity when the sensor has none.
            public double Sensor_Offset_INT { get; set; }
            public double Sensor_Offset_EXT { get; set; }
            /// <summary>
            /// Uses the offset as it is now, so changing Sensor_Offset_INT shifts this reading at
            /// once. Logged samples keep the offset they were taken with.
            /// </summary>
            public double Temperature_Internal_Sensor { get { return raw_Int + Sensor_Offset_INT; } }
            public double Temperature_External_Sensor { get { return raw_Ext + Sensor_Offset_EXT; } }

            public double Avg_Short_Temperature_Internal_Sensor { get; private set; }
            public double Avg_Long_Temperature_Internal_Sensor { get; private set; }
            public double Avg_Short_Temperature_External_Sensor { get; private set; }
            public double Avg_Long_Temperature_External_Sensor { get; private set; }
            public TrendEnum Trend_Short_Internal { get; private set; } = TrendEnum.trConstant;
            public TrendEnum Trend_Long_Internal { get; private set; } = TrendEnum.trConstant;
            public TrendEnum Trend_Short_External { get; private set; } = TrendEnum.trConstant;
            public TrendEnum Trend_Long_External { get; private set; } = TrendEnum.trConstant;

            /// <summary>Most samples kept in each log.</summary>
            public int DataLoger_Max_Length { get; set; } = 3600;

            public ThemperatureItem[] Log_Themperature
            {
                // Returns a copy taken under the lock, so callers can enumerate it while the timer
                // keeps logging.
                get { lock (log_Temperature) return log_Temperature.ToArray(); }
            }

            public RelayItem[] Log_Relay
            {
                // Takes the log_Temperature lock on purpose: Read_Data adds to and trims both logs
                // together under that one lock.
                get { lock (log_Temperature) return log_Relay.ToArray(); }
            }

            /// <summary>Read interval in milliseconds; each thermostat is read from the start.</summary>
            public int Thermostate_Timer_Interval
            {
                get { return interval; }
                // Re-applying the enabled state reschedules a running timer with the new period. A
                // stopped timer stays stopped.
                set { interval = value; Thermostate_Timer_Enabled = timer_Enabled; }
            }

            public bool Thermostate_Timer_Enabled
            {
                get { return timer_Enabled; }
                set
                {
                    timer_Enabled = value;
                    // The first tick comes one full interval after this call, not at once.
                    if (value) timer.Change(interval, interval);
                    else timer.Change(Timeout.Infinite, Timeout.Infinite);
                }
            }

            public void Pause(int milliseconds)
            {
                Thread.Sleep(milliseconds);
            }

            /// <summary>
            /// Reads temperatures, knob values and relay, logs them and works out averages and trends.
            /// A tick that comes while the previous one still reads is skipped.
            /// </summary>
            void Read_Data()
            {
                // Sets the flag to 1 and returns its old value. If the old value was 1, another
                // tick is still reading, so this one returns without touching the device. The
                // finally block always clears the flag, including on the early return below.
                if (Interlocked.Exchange(ref reading, 1) == 1) return;
                try
                {
                    // Knob temperatures and relay start from their last values before they are
                    // passed to the device calls.
                    double t_Int = 0, t_Ext = 0, on = Pot_On_Value, off = Pot_Off_Value;
                    bool rel = relay;
                    lock (dev)
                    {
                        // Because of &&, the external sensor is read only if the internal read
                        // succeeded. Both must succeed for the device to count as connected.
                        Connected = dev.GetTempIn(ref t_Int) && dev.GetTempExt(ref t_Ext);
                        if (!Connected) return;
                        dev.GetTempOn(ref on);
                        dev.GetTempOff(ref off);
                        dev.GetRel(ref rel);
                    }
                    raw_Int = t_Int;
                    raw_Ext = t_Ext;
                    Pot_On_Value = on;
                    Pot_Off_Value = off;
                    relay = rel;

                    // Logging, trimming and all four averages happen under one lock. Readers of
                    // the logs and Average_And_Trend therefore never see a half-updated window.
                    lock (log_Temperature)
                    {
                        // Both logs get the same timestamp, so entry i of one matches entry i of
                        // the other until trimming removes from the front.
                        DateTime now = DateTime.Now;
                        log_Temperature.Add(new ThemperatureItem { data = now, Temperature_Int = Temperature_Internal_Sensor, Temperature_Ext = Temperature_External_Sensor });
                        log_Relay.Add(new RelayItem { data = now, Relay_State = rel });
                        while (log_Temperature.Count > DataLoger_Max_Length) log_Temperature.RemoveAt(0);
                        while (log_Relay.Count > DataLoger_Max_Length) log_Relay.RemoveAt(0);

                        TrendEnum trend;
                        // The short window covers the last 10 samples. At the default 1000 ms
                        // interval, that is about 10 s.
                        Avg_Short_Temperature_Internal_Sensor = Average_And_Trend(Short_Samples, i => i.Temperature_Int, out trend);
                        Trend_Short_Internal = trend;
                        Avg_Long_Temperature_Internal_Sensor = Average_And_Trend(Long_Samples, i => i.Temperature_Int, out trend);
                        Trend_Long_Internal = trend;
                        Avg_Short_Temperature_External_Sensor = Average_And_Trend(Short_Samples, i => i.Temperature_Ext, out trend);
                        Trend_Short_External = trend;
                        Avg_Long_Temperature_External_Sensor = Average_And_Trend(Long_Samples, i => i.Temperature_Ext, out trend);
                        Trend_Long_External = trend;
                    }
                }
                catch { Connected = false; }
                finally { reading = 0; }
            }

            /// <summary>
            /// Moving average of the last samples, and the trend from the slope of their least-squares line.
            /// </summary>
            double Average_And_Trend(int samples, Func<ThemperatureItem, double> value, out TrendEnum trend)
            {
                // Takes at most the last samples entries, fewer while the log is still short. It
                // then drops infinite values, so the window can shrink further.
                List<ThemperatureItem> last = log_Temperature.Skip(Math.Max(0, log_Temperature.Count - samples))
                    .Where(i => !double.IsInfinity(value(i))).ToList();
                trend = TrendEnum.trConstant;
                // With no usable sample, the average is NaN and the trend stays constant.
                if (last.Count == 0) return double.NaN;

                // Times are measured in seconds from the window's first sample, which keeps the
                // sums small.
                double x_Avg = last.Average(i => (i.data - last[0].data).TotalSeconds);
                double y_Avg = last.Average(value);
                double sxy = 0, sxx = 0;
                foreach (ThemperatureItem i in last)
                {
                    double dx = (i.data - last[0].data).TotalSeconds - x_Avg;
                    sxy += dx * (value(i) - y_Avg);
                    sxx += dx * dx;
                }
                // Slope is sxy/sxx. For samples at 0, 1 and 2 s reading 20.00, 20.01 and 20.02:
                // x_Avg is 1, y_Avg is 20.01, sxy is 0.02 and sxx is 2. The slope is 0.01 °C/s,
                // above 0.002, so the trend is rising. A single sample gives sxx of 0, slope 0 and
                // a constant trend.
                double slope = sxx > 0 ? sxy / sxx : 0;
                if (slope > Trend_Limit) trend = TrendEnum.trRising;
                else if (slope < -Trend_Limit) trend = TrendEnum.trFilingDown;
                return y_Avg;
            }

            /// <summary>
            /// Reads the sensor fresh from the device, without using the timer's cache, and adds
            /// the current offset. Nothing here is logged.
            /// </summary>
            double Read_Sensor(Sensor sensor)
            {
                double t = double.PositiveInfinity;
                lock (dev)
                {
                    if (sensor == Sensor.Internal) dev.GetTempIn(ref t);
                    else dev.GetTempExt(ref t);
                }
                return t + (sensor == Sensor.Internal ? Sensor_Offset_INT : Sensor_Offset_EXT);
            }

            /// <summary>Relative humidity as a fraction (0.65 is 65 %).</summary>
            public double PID_Humidity { get; set; } = 0.65;

            /// <summary>
            /// Dew point by the Magnus formula (b = 17.62, c = 243.12 °C) for the humidity and the sensor's temperature.
            /// </summary>
            public double Dew_Point(double humidity, Sensor sensor)
            {
                double t = sensor == Sensor.Internal ? Temperature_Internal_Sensor : Temperature_External_Sensor;
                // Magnus formula, worked example: at 20 °C and humidity 0.65, gamma = ln 0.65 +
                // 17.62·20/263.12 ≈ -0.431 + 1.339 = 0.909. The dew point is 243.12·0.909/(17.62 -
                // 0.909) ≈ 13.2 °C.
                double gamma = Math.Log(humidity) + 17.62 * t / (243.12 + t);
                return 243.12 * gamma / (17.62 - gamma);
            }

            /// <summary>
            /// Always uses the internal sensor, whatever Active_Sensor is set to.
            /// </summary>
            public double PID_Dew_Point { get { return Dew_Point(PID_Humidity, Sensor.Internal); } }

            // PID settings. Calibration measures the heater's inertia (dead time) and DeltaT, the rise
            // in °C per second of heating; a DeltaT of 0 means not calibrated.
            public PIDModeEnum PID_Mode { get; set; } = PIDModeEnum.Set_Point;
            public double PID_Set_Point_Temperature { get; set; } = 25;
            public double PID_Set_Point_Temperature_Offset { get; set; }
            public double PID_Histeresis { get; set; } = 0.1;
            public double PID_DeltaT_On_Seconds_Heating { get; set; }
            public double PID_Heater_Inertia_Time_In_Seconds { get; set; } = 10;
            /// <summary>
            /// Length of one PID cycle. The relay's on-time is a fraction of this.
            /// </summary>
            public double PID_Heater_Temperature_Asceding_Time_In_Seconds { get; set; } = 50;
            public double PID_Heater_On_Time_In_Seconds { get; set; }
            public double PID_Calibration_Temperature { get; set; } = 23;
            public double PID_Max_Wait_Time_For_Calibrate_In_Seconds { get; set; } = 60;
            public string PID_Current_State_Info { get; private set; } = "PID off";
            public string Wait_For_Trand_Info { get; private set; } = "";

            /// <summary>1 runs the PID (and calibration), 0 stops it; stopping switches the relay off.</summary>
            public int PID_State_ON_OFF
            {
                get { return pid_State; }
                set
                {
                    bool was_On = pid_State == 1;
                    pid_State = value;
                    // Only a change from 1 to 0 switches the relay off here. Other changes leave
                    // the relay as it is.
                    if (was_On && value == 0) Relay_State = false;
                }
            }

            /// <summary>
            /// Step response: heats from the start temperature, takes the time until the sensor has risen
            /// by the hysteresis as the inertia time and the rise per second after that as DeltaT.
            /// Ends after Max_Wait_In_Seconds or when the PID is switched off.
            /// </summary>
            public void PID_Calibration(Sensor sensor, double Max_Wait_In_Seconds)
            {
                // Runs on the caller's thread and blocks it until calibration ends. If
                // PID_State_ON_OFF is not 1, the loop is skipped, the relay is switched on and
                // straight off again, and DeltaT becomes 0.
                DateTime start = DateTime.Now;
                double t0 = Read_Sensor(sensor), t = t0, t_Rise = t0, rise_Seconds = -1, elapsed = 0;
                PID_Calibration_Temperature = t0;
                Relay_State = true;
                while (PID_State_ON_OFF == 1 && elapsed < Max_Wait_In_Seconds)
                {
                    // Sleeps one read interval, but never past the remaining time, and always at
                    // least 1 ms.
                    Thread.Sleep((int)Math.Max(1, Math.Min(interval, (Max_Wait_In_Seconds - elapsed) * 1000)));
                    t = Read_Sensor(sensor);
                    elapsed = (DateTime.Now - start).TotalSeconds;
                    // Only the first reading above t0 + hysteresis is kept. Example: t0 is 22.00
                    // and the hysteresis is 0.1. If 22.12 is seen at 12 s and 23.00 is the reading
                    // when 60 s is reached, the inertia time becomes 12 s and DeltaT becomes
                    // (23.00 - 22.12)/48 ≈ 0.018 °C/s.
                    if (rise_Seconds < 0 && t > t0 + PID_Histeresis)
                    {
                        rise_Seconds = elapsed;
                        t_Rise = t;
                    }
                    PID_Current_State_Info = string.Format("Calibr. {0:0} s {1:0.00}°C", elapsed, t);
                }
                Relay_State = false;
                // If the sensor never rose by the hysteresis, the previous inertia time is kept
                // and DeltaT is set to 0.
                if (rise_Seconds >= 0) PID_Heater_Inertia_Time_In_Seconds = rise_Seconds;
                PID_DeltaT_On_Seconds_Heating = rise_Seconds >= 0 && elapsed > rise_Seconds && !double.IsInfinity(t)
                    ? (t - t_Rise) / (elapsed - rise_Seconds) : 0;
                PID_Current_State_Info = "Calibrated";
            }

            double PID_Target_Temperature()
            {
                double t;
                switch (PID_Mode)
                {
                    case PIDModeEnum.Internal_Sensor: t = Temperature_Internal_Sensor; break;
                    case PIDModeEnum.External_Sensor: t = Temperature_External_Sensor; break;
                    case PIDModeEnum.Dew_Point: t = PID_Dew_Point; break;
                    default: t = PID_Set_Point_Temperature; break;
                }
                // The offset applies in every mode. For example, Internal_Sensor with an offset of
                // 2 targets the present internal reading plus 2 °C.
                return t + PID_Set_Point_Temperature_Offset;
            }

            /// <summary>
            /// Starts the PID heater loop on its own thread; it runs while PID_State_ON_OFF is 1 and
            /// until the next start.
            /// </summary>
            public void PID_Main_PID_Heater()
            {
                // Raising the generation makes any older loop's PID_Running false. The old loop
                // then stops within about 100 ms and leaves the relay to this run.
                int run = ++pid_Run;
                new Thread(() => PID_Heater_Loop(run)) { IsBackground = true }.Start();
            }

            bool PID_Running(int run)
            {
                return PID_State_ON_OFF == 1 && run == pid_Run;
            }

            /// <summary>
            /// One cycle per ascending time: the PID output (Ziegler-Nichols from the calibration:
            /// Kp = 1.2 / (DeltaT * L), Ti = 2 L, Td = L / 2, L the inertia time) is the part of the cycle
            /// the relay is on. After the cycle it waits, at most the inertia time, while the sensor still rises.
            /// </summary>
            void PID_Heater_Loop(int run)
            {
                double integral = 0, e_Prev = double.NaN;
                DateTime t_Prev = DateTime.Now;
                // The loop also ends as soon as the work mode is changed away from PID_Heater.
                while (PID_Running(run) && Sensor_Work_Mode == WorkMode.PID_Heater)
                {
                    double L = Math.Max(PID_Heater_Inertia_Time_In_Seconds, 1);
                    double cycle = Math.Max(PID_Heater_Temperature_Asceding_Time_In_Seconds, 1);
                    double target = PID_Target_Temperature();
                    double e = target - Read_Sensor(Active_Sensor);
                    double dt = Math.Max((DateTime.Now - t_Prev).TotalSeconds, 0.001);
                    t_Prev = DateTime.Now;
                    double u = 0;
                    // The PID acts only while the sensor is at most one hysteresis above the
                    // target. Above that, the integral is cleared and this cycle gets no heat.
                    if (e >= -PID_Histeresis && !double.IsInfinity(e))
                    {
                        integral += e * dt;
                        double derivative = double.IsNaN(e_Prev) ? 0 : (e - e_Prev) / dt;
                        // Worked example: DeltaT 0.02 and L 10 give kp = 1.2/0.2 = 6. With e = 0.1
                        // and no integral or derivative, u = 0.6, so the relay is on for 30 s of a
                        // 50 s cycle. With DeltaT 0, kp is infinite: any positive term drives u to
                        // 1, and a zero error gives NaN.
                        double kp = 1.2 / (PID_DeltaT_On_Seconds_Heating * L);
                        u = Math.Max(0, Math.Min(1, kp * (e + integral / (2 * L) + L / 2 * derivative)));
                    }
                    else integral = 0;
                    e_Prev = e;

                    // A NaN output counts as no heating.
                    double on = double.IsNaN(u) ? 0 : u * cycle;
                    PID_Heater_On_Time_In_Seconds = on;
                    PID_Current_State_Info = string.Format("{0:0.0} s to {1:0.0}°C", on, target);
                    if (on > 0)
                    {
                        Relay_State = true;
                        PID_Wait(run, on);
                        if (run == pid_Run) Relay_State = false; // a newer run owns the relay now
                    }
                    // Rest of the cycle with the relay off. If u is 1 this is zero, and PID_Wait
                    // returns at once.
                    PID_Wait(run, cycle - on);

                    DateTime wait_Start = DateTime.Now;
                    // After each cycle the loop waits, checking every second, while the short
                    // trend that the read timer computes still shows a rise. The wait is capped at
                    // the inertia time L.
                    while (PID_Running(run) && (DateTime.Now - wait_Start).TotalSeconds < L &&
                           (Active_Sensor == Sensor.Internal ? Trend_Short_Internal : Trend_Short_External) == TrendEnum.trRising)
                    {
                        Wait_For_Trand_Info = string.Format("Rising, wait {0:0} s", (DateTime.Now - wait_Start).TotalSeconds);
                        PID_Wait(run, 1);
                    }
                    Wait_For_Trand_Info = "";
                }
                // A loop replaced by a newer start returns here and leaves the relay and state
                // text to the newer run.
                if (run != pid_Run) return;
                // If the loop ended because the mode changed, the relay is switched off here. When
                // PID_State_ON_OFF went to 0, its setter has already done that.
                if (PID_State_ON_OFF == 1) Relay_State = false;
                PID_Current_State_Info = "PID off";
            }

            void PID_Wait(int run, double seconds)
            {
                // Polls every 100 ms, so a stop or a newer run ends the wait quickly. A zero or
                // negative duration returns at once.
                DateTime end = DateTime.Now.AddSeconds(seconds);
                while (PID_Running(run) && DateTime.Now < end) Thread.Sleep(100);
            }
        }
    }
}
