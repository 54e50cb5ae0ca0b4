// Stand-in for the TheSky6 / TheSkyX planetarium automation objects (TheSky6Library, THESKYXADAPTORLib and the
// ProgID "TheSkyX.Sky6RASCOMTele"), as 005's Scope_TheSky6.vb and Telescope_TheSkyX.vb call them. The planetarium is a
// host program that is not rebuilt: this is a plain telescope link that keeps the mount's state (connection, position,
// slewing, tracking, park) and the chart's site, so the calling code runs. Only the members the callers use are here.
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;

namespace TheSky6Library
{
    public enum SkDocumentProperty { skDocProp_Latitude, skDocProp_Longitude, skDocProp_ElevationInMeters }

    public enum SkObjectInformationProperty { skObjInfoProp_NAME1 }

    /// <summary>The open star chart: one document per planetarium, so every StarChart sees the same site.
    /// Longitude is positive to the west, as the callers negate it.</summary>
    public class StarChart
    {
        internal static readonly Dictionary<SkDocumentProperty, object> Document = new Dictionary<SkDocumentProperty, object>
        {
            { SkDocumentProperty.skDocProp_Latitude, 0.0 },
            { SkDocumentProperty.skDocProp_Longitude, 0.0 },
            { SkDocumentProperty.skDocProp_ElevationInMeters, 0.0 },
        };

        internal static double Get(SkDocumentProperty p) { lock (Document) return Convert.ToDouble(Document[p]); }

        public object this[SkDocumentProperty p]
        {
            get { lock (Document) return Document[p]; }
            set { lock (Document) Document[p] = Convert.ToDouble(value); }
        }
    }

    /// <summary>The chart's selected object: the one the telescope was last sent to.</summary>
    public class ObjectInformation
    {
        internal static string SelectedName = "";

        public object this[SkObjectInformationProperty p] => SelectedName;
    }

    /// <summary>Telescope link of the planetarium. All link objects drive the one mount.</summary>
    public class TheSkyRASCOMTele
    {
        const double SlewRateDegPerSec = 5.0;
        static readonly object Sync = new object();
        static bool connected, parked, tracking, slewing;
        static double ra0, dec0, raRate, decRate;               // position (h, deg) at t0 and custom rates (arcsec/s)
        static DateTime t0 = DateTime.UtcNow;
        static double slewRa, slewDec, slewToRa, slewToDec;     // slew from / to
        static DateTime slewStart, slewEnd;
        static int sideOfPier = -1;
        static TimeSpan clockOffset = TimeSpan.Zero;

        public double dRA, dDec, dAlt, dAz;
        public int Asynchronous;

        public int IsConnected { get { lock (Sync) return connected ? 1 : 0; } }

        public int IsSlewComplete { get { lock (Sync) { Update(); return slewing ? 0 : 1; } } }

        /// <summary>0 while the mount tracks: the callers read it so (Tracking = IsTracking = 0).</summary>
        public int IsTracking { get { lock (Sync) return tracking ? 0 : 1; } }

        public DateTime UTCDate
        {
            get => DateTime.UtcNow + clockOffset;
            set => clockOffset = value.ToUniversalTime() - DateTime.UtcNow;
        }

        /// <summary>Connects the mount; also takes it out of park.</summary>
        public void Connect() { lock (Sync) { connected = true; parked = false; } }

        public void Disconnect() { lock (Sync) connected = false; }

        public void GetRaDec() { lock (Sync) { Check(); Current(out dRA, out dDec); } }

        public void GetAzAlt()
        {
            lock (Sync) { Check(); Current(out var ra, out var dec); ToAltAz(ra, dec, out dAlt, out dAz); }
        }

        public void SlewToRaDec(double ra, double dec, string name) => Slew(ra, dec, name);

        public void SlewToAzAlt(double az, double alt, string name)
        {
            double lat = Rad(StarChart.Get(SkDocumentProperty.skDocProp_Latitude)), a = Rad(alt), z = Rad(az);
            double sinDec = Math.Sin(lat) * Math.Sin(a) + Math.Cos(lat) * Math.Cos(a) * Math.Cos(z);
            double dec = Math.Asin(sinDec);
            double ha = Math.Atan2(-Math.Sin(z) * Math.Cos(a), Math.Cos(lat) * Math.Sin(a) - Math.Sin(lat) * Math.Cos(a) * Math.Cos(z));
            Slew(Lst() - ha * 12 / Math.PI, dec * 180 / Math.PI, name);
        }

        /// <summary>Park: to the pole at the meridian, then tracking off.</summary>
        public void Park()
        {
            lock (Sync) tracking = false;
            Slew(Lst(), 90, "", true);
            lock (Sync) parked = true;
        }

        /// <summary>Home: the pole at the meridian.</summary>
        public void FindHome() => Slew(Lst(), 90, "", true);

        /// <summary>lOn: tracking on/off; with lIgnoreRates 0 the rates (arcsec per second) are added to sidereal.</summary>
        public void SetTracking(int lOn, int lIgnoreRates, double dRaRate, double dDecRate)
        {
            lock (Sync)
            {
                Update();
                if (!slewing) { Current(out ra0, out dec0); t0 = DateTime.UtcNow; }
                tracking = lOn != 0;
                if (lIgnoreRates == 0) { raRate = dRaRate; decRate = dDecRate; } else { raRate = 0; decRate = 0; }
            }
        }

        /// <summary>The planetarium has no settings for this link.</summary>
        public void SetupDialog() { }

        protected object Command(int command)
        {
            if (command != 11) throw new NotImplementedException("DoCommand " + command);
            lock (Sync) { Check(); Update(); return sideOfPier; }
        }

        void Check() { if (!connected) throw new InvalidOperationException("Telescope not connected"); }

        void Slew(double ra, double dec, string name, bool wait = false)
        {
            lock (Sync)
            {
                Check();
                Update();
                Current(out slewRa, out slewDec);
                slewToRa = Wrap(ra);
                slewToDec = Math.Max(-90, Math.Min(90, dec));
                double dRa = (Wrap(slewToRa - slewRa + 12) - 12) * 15, dDec = slewToDec - slewDec;
                slewStart = DateTime.UtcNow;
                slewEnd = slewStart.AddSeconds(Math.Max(Math.Abs(dRa), Math.Abs(dDec)) / SlewRateDegPerSec);
                slewing = true;
                parked = false;
                // A German mount looks west of the meridian from the east side of the pier (0), east from the west side (1).
                sideOfPier = Wrap(Lst() - slewToRa) < 12 ? 0 : 1;
                ObjectInformation.SelectedName = name ?? "";
            }
            if (wait || Asynchronous == 0)
                while (IsSlewComplete == 0) Thread.Sleep(50);
        }

        static void Update()
        {
            if (slewing && DateTime.UtcNow >= slewEnd)
            {
                slewing = false;
                ra0 = slewToRa; dec0 = slewToDec; t0 = slewEnd;
            }
        }

        static void Current(out double ra, out double dec)
        {
            Update();
            var now = DateTime.UtcNow;
            if (slewing)
            {
                double f = (now - slewStart).TotalSeconds / (slewEnd - slewStart).TotalSeconds;
                ra = Wrap(slewRa + f * (Wrap(slewToRa - slewRa + 12) - 12));
                dec = slewDec + f * (slewToDec - slewDec);
                return;
            }
            double dt = (now - t0).TotalSeconds;
            if (tracking) { ra = Wrap(ra0 + raRate * dt / 54000); dec = Math.Max(-90, Math.Min(90, dec0 + decRate * dt / 3600)); }
            else { ra = Wrap(ra0 + dt / 3600 * 1.00273790935); dec = dec0; }  // the sky turns under a still mount
        }

        static void ToAltAz(double ra, double dec, out double alt, out double az)
        {
            double lat = Rad(StarChart.Get(SkDocumentProperty.skDocProp_Latitude));
            double ha = (Lst() - ra) * Math.PI / 12, d = Rad(dec);
            double sinAlt = Math.Sin(lat) * Math.Sin(d) + Math.Cos(lat) * Math.Cos(d) * Math.Cos(ha);
            alt = Math.Asin(sinAlt) * 180 / Math.PI;
            az = Math.Atan2(-Math.Cos(d) * Math.Sin(ha), Math.Sin(d) * Math.Cos(lat) - Math.Cos(d) * Math.Cos(ha) * Math.Sin(lat)) * 180 / Math.PI;
            if (az < 0) az += 360;
        }

        /// <summary>Local mean sidereal time in hours at the chart's site (longitude positive west).</summary>
        static double Lst()
        {
            double jd = DateTime.UtcNow.ToOADate() + 2415018.5;
            double gmst = 18.697374558 + 24.06570982441908 * (jd - 2451545.0);
            return Wrap(gmst - StarChart.Get(SkDocumentProperty.skDocProp_Longitude) / 15);
        }

        static double Wrap(double h) => ((h % 24) + 24) % 24;
        static double Rad(double deg) => deg * Math.PI / 180;
    }
}

namespace THESKYXADAPTORLib
{
    using TheSky6Library;

    /// <summary>TheSkyX's star chart: the same document as TheSky6Library.StarChart.</summary>
    public class StarChart6
    {
        readonly StarChart chart = new StarChart();

        [IndexerName("DocumentProperty")]
        public object this[SkDocumentProperty p] { get => chart[p]; set => chart[p] = value; }
    }

    public class ObjectInformation6
    {
        [IndexerName("Property")]
        public object this[SkObjectInformationProperty p] => new ObjectInformation()[p];
    }

    /// <summary>TheSkyX's telescope link, made by ProgID; DoCommand(11, "") gives the side of pier.</summary>
    [ComVisible(true), ProgId("TheSkyX.Sky6RASCOMTele")]
    public class Sky6RASCOMTele : TheSkyRASCOMTele
    {
        public object DoCommand(int lCommand, string sArg) => Command(lCommand);
    }
}
