// Stand-in for the ASCOM Platform's ASCOM.Utilities.Util and Units: time (Julian dates, time zone), sexagesimal
// conversions, unit conversion and a message-pumping wait.
using System;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;

namespace ASCOM.Utilities
{
    /// <summary>
    /// The Platform's Units also has pressure and rain-rate units; only speed and temperature exist
    /// here. ConvertUnits tells a temperature from a speed by its position, so temperature members
    /// must stay last.
    /// </summary>
    public enum Units
    {
        metresPerSecond, milesPerHour, knots,
        degreesCelsius, degreesFarenheit, degreesKelvin
    }

    public class Util : IDisposable
    {
        const double OADateToJulian = 2415018.5;

        /// <summary>Julian date (UTC) of this moment.</summary>
        public double JulianDate => DateUTCToJulian(DateTime.UtcNow);

        public double DateUTCToJulian(DateTime utc) => utc.ToOADate() + OADateToJulian;

        public double DateLocalToJulian(DateTime local)
        {
            if (local.Kind != DateTimeKind.Utc) local = DateTime.SpecifyKind(local, DateTimeKind.Local).ToUniversalTime();
            return DateUTCToJulian(local);
        }

        /// <summary>Hours to add to local time to get UTC (positive west of Greenwich).</summary>
        public double TimeZoneOffset => -TimeZoneInfo.Local.GetUtcOffset(DateTime.Now).TotalHours;

        public double HMSToHours(string HMS) => Sexagesimal(HMS);

        public double DMSToDegrees(string DMS) => Sexagesimal(DMS);

        public string DegreesToDMS(double Degrees, string DegDelim = "\u00b0", string MinDelim = "'", string SecDelim = "\"", short SecDecimalDigits = 0)
        {
            string sign = Degrees < 0 ? "-" : "";
            double scale = Math.Pow(10, SecDecimalDigits);
            double totalSec = Math.Round(Math.Abs(Degrees) * 3600.0 * scale) / scale;
            int deg = (int)Math.Floor(totalSec / 3600.0);
            totalSec -= deg * 3600.0;
            int min = (int)Math.Floor(totalSec / 60.0);
            double sec = totalSec - min * 60.0;
            string secFmt = SecDecimalDigits > 0 ? "00." + new string('0', SecDecimalDigits) : "00";
            return sign + deg.ToString("00", CultureInfo.InvariantCulture) + DegDelim + min.ToString("00", CultureInfo.InvariantCulture) + MinDelim
                + sec.ToString(secFmt, CultureInfo.InvariantCulture) + SecDelim;
        }

        public double ConvertUnits(double InputValue, Units FromUnits, Units ToUnits)
        {
            bool fromTemp = FromUnits >= Units.degreesCelsius, toTemp = ToUnits >= Units.degreesCelsius;
            if (fromTemp != toTemp) throw new InvalidOperationException("Cannot convert " + FromUnits + " to " + ToUnits + ".");
            if (fromTemp)
            {
                double c = FromUnits == Units.degreesFarenheit ? (InputValue - 32.0) * 5.0 / 9.0
                         : FromUnits == Units.degreesKelvin ? InputValue - 273.15 : InputValue;
                return ToUnits == Units.degreesFarenheit ? c * 9.0 / 5.0 + 32.0
                     : ToUnits == Units.degreesKelvin ? c + 273.15 : c;
            }
            return InputValue * MetresPerSecond(FromUnits) / MetresPerSecond(ToUnits);
        }

        static double MetresPerSecond(Units u) => u == Units.milesPerHour ? 1609.344 / 3600.0 : u == Units.knots ? 1852.0 / 3600.0 : 1.0;

        /// <summary>Waits, keeping window messages flowing when called on the thread of the program's windows.</summary>
        public void WaitForMilliseconds(int Milliseconds)
        {
            var end = DateTime.UtcNow.AddMilliseconds(Milliseconds);
            bool uiThread = Application.OpenForms.Count > 0 && !Application.OpenForms[0].InvokeRequired;
            while (DateTime.UtcNow < end)
            {
                if (uiThread) Application.DoEvents();
                Thread.Sleep((int)Math.Max(0, Math.Min(10, (end - DateTime.UtcNow).TotalMilliseconds)));
            }
        }

        public void Dispose() { }

        /// <summary>Reads "[+-]D:M:S" (any separators, fewer fields, decimal point or comma) as a signed decimal value.</summary>
        internal static double Sexagesimal(string text)
        {
            if (text == null) throw new InvalidValueException("Sexagesimal", "", "a number such as DD:MM:SS");
            var parts = Regex.Matches(text, @"\d+(?:[.,]\d*)?");
            if (parts.Count == 0) throw new InvalidValueException("Sexagesimal", text, "a number such as DD:MM:SS");
            double value = 0, unit = 1;
            for (int i = 0; i < parts.Count && i < 3; i++, unit /= 60.0)
                value += double.Parse(parts[i].Value.Replace(',', '.'), CultureInfo.InvariantCulture) * unit;
            return text.Trim().StartsWith("-") ? -value : value;
        }
    }
}
