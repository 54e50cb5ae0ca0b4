// Stand-ins for the two ASCOM ObservingConditions drivers Weather.vb makes: ASCOM.Simulator.ObservingConditions
// (the Observing Conditions Hub's simulator) and ASCOM.OpenWeatherMap.ObservingConditions (a web weather service).
// Readings drift slowly and deterministically with the clock (daily and multi-day cycles), each station with its own phase.
using System;
using System.Runtime.InteropServices;

namespace ASCOM.Simulator
{
    public abstract class WeatherStandIn
    {
        readonly double phase;
        bool connected;

        protected WeatherStandIn(double phase) { this.phase = phase; }

        public bool Connected { get => connected; set => connected = value; }

        double Cycle(double periodHours)
        {
            if (!connected) throw new NotConnectedException("The observing conditions device is not connected.");
            double hours = (DateTime.UtcNow - new DateTime(2000, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalHours + phase;
            return Math.Sin(2 * Math.PI * hours / periodHours);
        }

        /// <summary>Local time of day in hours (0..24).</summary>
        static double HourOfDay => DateTime.Now.TimeOfDay.TotalHours;

        /// <summary>Daylight factor: 0 at night, up to 1 at midday.</summary>
        static double Daylight => Math.Max(0.0, Math.Sin(Math.PI * (HourOfDay - 6.0) / 12.0));

        public double Temperature => 10.0 + 6.0 * Math.Sin(Math.PI * (HourOfDay - 9.0) / 12.0) + 3.0 * Cycle(89.0);
        public double Humidity => Math.Max(5.0, Math.Min(100.0, 70.0 - 2.5 * (Temperature - 10.0) + 10.0 * Cycle(55.0)));
        public double Pressure => 1013.0 + 8.0 * Cycle(98.0);
        public double CloudCover => Math.Max(0.0, Math.Min(100.0, 50.0 + 60.0 * Cycle(41.0)));
        public double RainRate => CloudCover > 95.0 ? (CloudCover - 95.0) * 0.4 : 0.0;
        public double WindSpeed => Math.Max(0.0, 3.0 + 2.5 * Cycle(5.0) + 1.0 * Cycle(0.8));
        public double WindGust => WindSpeed * 1.4 + 0.5;
        public double WindDirection => ((200.0 + 150.0 * Cycle(31.0)) % 360.0 + 360.0) % 360.0;

        /// <summary>Magnus formula from temperature and humidity.</summary>
        public double DewPoint
        {
            get
            {
                double t = Temperature, g = Math.Log(Humidity / 100.0) + 17.62 * t / (243.12 + t);
                return 243.12 * g / (17.62 - g);
            }
        }

        /// <summary>Lux: daylight dimmed by clouds, starlight at night.</summary>
        public double SkyBrightness => Daylight * 100000.0 * (1.0 - 0.7 * CloudCover / 100.0) + 0.001;

        /// <summary>Magnitudes per square arcsecond: darker sky, higher value.</summary>
        public double SkyQuality => 21.8 - 2.5 * Math.Log10(1.0 + SkyBrightness * 1000.0) - 2.0 * CloudCover / 100.0;
    }

    [ProgId("ASCOM.Simulator.ObservingConditions")]
    public class ObservingConditions : WeatherStandIn
    {
        public ObservingConditions() : base(0.0) { }
    }
}

namespace ASCOM.OpenWeatherMap
{
    [ProgId("ASCOM.OpenWeatherMap.ObservingConditions")]
    public class ObservingConditions : Simulator.WeatherStandIn
    {
        public ObservingConditions() : base(7.3) { }
    }
}
