// Stand-in for the ASCOM telescope drivers 005's back-ends name (POTH.Telescope, HUB.Telescope,
// ASCOM.DeviceHub.Telescope, ASCOM.Simulator.Telescope): one simulated German-equatorial mount shared by all of them.
// Slews move the position over time (computed on read), Slewing is true while moving; park, tracking and site are state.
using System;
using System.Runtime.InteropServices;
using System.Threading;
using ASCOM.DeviceInterface;

namespace ASCOM.Simulator
{
    /// <summary>The mount: a resting place (RA/Dec while tracking, else Alt/Az) and the slew in progress.</summary>
    internal class Mount
    {
        public const double SlewRate = 8.0; // degrees per second on each axis

        public readonly object Sync = new object();
        readonly Astrometry.Transform.Transform transform = new Astrometry.Transform.Transform();
        public double Latitude = 50.0, Longitude = 20.0, Elevation = 200.0;
        public double RaRate, DecRate;
        public TimeSpan ClockOffset;
        public bool Tracking, Parked;

        // resting place
        bool restEquatorial;
        double restA, restB; // RA/Dec (hours/degrees) or Az/Alt (degrees)

        // slew in progress
        bool slewing, targetEquatorial, parkWhenDone;
        double startAz, startAlt, targetA, targetB;
        DateTime slewStart;

        public Mount()
        {
            ParkPosition(out restA, out restB);
            Parked = true;
        }

        public DateTime UtcNow => DateTime.UtcNow + ClockOffset;

        public void ParkPosition(out double az, out double alt)
        {
            // pointing at the celestial pole
            az = Latitude >= 0 ? 0.0 : 180.0;
            alt = Math.Abs(Latitude);
        }

        public void HomePosition(out double az, out double alt)
        {
            // counterweight down: the celestial equator on the meridian
            az = Latitude >= 0 ? 180.0 : 0.0;
            alt = 90.0 - Math.Abs(Latitude);
        }

        double Jd => UtcNow.ToOADate() + 2415018.5;

        void SetSite()
        {
            transform.SiteLatitude = Latitude;
            transform.SiteLongitude = Longitude;
            transform.SiteElevation = Elevation;
            transform.JulianDateUTC = Jd;
        }

        public void ToAltAz(double ra, double dec, out double az, out double alt)
        {
            lock (Sync) ToAltAzLocked(ra, dec, out az, out alt);
        }

        void ToAltAzLocked(double ra, double dec, out double az, out double alt)
        {
            SetSite();
            transform.SetTopocentric(ra, dec);
            az = transform.AzimuthTopocentric;
            alt = transform.ElevationTopocentric;
        }

        public void ToRaDec(double az, double alt, out double ra, out double dec)
        {
            lock (Sync) ToRaDecLocked(az, alt, out ra, out dec);
        }

        void ToRaDecLocked(double az, double alt, out double ra, out double dec)
        {
            SetSite();
            transform.SetAzimuthElevation(az, alt);
            ra = transform.RATopocentric;
            dec = transform.DECTopocentric;
        }

        void Target(out double az, out double alt)
        {
            if (targetEquatorial) ToAltAz(targetA, targetB, out az, out alt);
            else { az = targetA; alt = targetB; }
        }

        /// <summary>The current pointing; finishes the slew once its time is up.</summary>
        public void Position(out double az, out double alt)
        {
            lock (Sync)
            {
                if (slewing)
                {
                    Target(out double taz, out double talt);
                    double daz = ((taz - startAz) % 360.0 + 540.0) % 360.0 - 180.0, dalt = talt - startAlt;
                    double duration = Math.Max(Math.Abs(daz), Math.Abs(dalt)) / SlewRate;
                    double elapsed = (DateTime.UtcNow - slewStart).TotalSeconds;
                    if (elapsed < duration)
                    {
                        double f = elapsed / duration;
                        az = ((startAz + f * daz) % 360.0 + 360.0) % 360.0;
                        alt = startAlt + f * dalt;
                        return;
                    }
                    slewing = false;
                    if (parkWhenDone) { Parked = true; Tracking = false; parkWhenDone = false; }
                    Rest(taz, talt);
                }
                if (restEquatorial && Tracking) ToAltAz(restA, restB, out az, out alt);
                else if (restEquatorial) { ToAltAz(restA, restB, out az, out alt); Rest(az, alt); }
                else { az = restA; alt = restB; }
            }
        }

        /// <summary>Comes to rest at az/alt: fixed on the sky while tracking, fixed on the ground otherwise.</summary>
        void Rest(double az, double alt)
        {
            if (Tracking)
            {
                ToRaDec(az, alt, out restA, out restB);
                restEquatorial = true;
            }
            else
            {
                restA = az; restB = alt;
                restEquatorial = false;
            }
        }

        public bool Slewing
        {
            get { Position(out _, out _); return slewing; }
        }

        public void SetTracking(bool on)
        {
            lock (Sync)
            {
                Position(out double az, out double alt);
                if (on && Parked) throw new InvalidOperationException("The telescope is parked.");
                Tracking = on;
                if (!slewing) Rest(az, alt);
            }
        }

        public void StartSlew(bool equatorial, double a, double b, bool park = false)
        {
            lock (Sync)
            {
                if (Parked) throw new InvalidOperationException("The telescope is parked.");
                Position(out startAz, out startAlt);
                targetEquatorial = equatorial;
                targetA = a; targetB = b;
                parkWhenDone = park;
                slewStart = DateTime.UtcNow;
                slewing = true;
            }
        }

        public void WaitForSlew()
        {
            while (Slewing) Thread.Sleep(50);
        }
    }

    /// <summary>The driver class the ProgIDs make; every instance drives the one mount.</summary>
    public abstract class TelescopeStandIn
    {
        static readonly Mount mount = new Mount();
        bool connected;

        public bool Connected { get => connected; set => connected = value; }

        void Check()
        {
            if (!connected) throw new NotConnectedException("The telescope is not connected.");
        }

        public double Altitude { get { Check(); mount.Position(out _, out double alt); return alt; } }
        public double Azimuth { get { Check(); mount.Position(out double az, out _); return az; } }
        public double RightAscension { get { Check(); mount.Position(out double az, out double alt); mount.ToRaDec(az, alt, out double ra, out _); return ra; } }
        public double Declination { get { Check(); mount.Position(out double az, out double alt); mount.ToRaDec(az, alt, out _, out double dec); return dec; } }

        /// <summary>Pointing west of the meridian (hour angle 0..12 h) is the normal state, pierEast.</summary>
        public PierSide SideOfPier
        {
            get
            {
                Check();
                mount.Position(out double az, out double alt);
                mount.ToRaDec(az, alt, out double ra, out _);
                mount.ToRaDec(0.0, 90.0, out double lst, out _); // the zenith's RA is the sidereal time
                double ha = ((lst - ra) % 24.0 + 24.0) % 24.0;
                return ha < 12.0 ? PierSide.pierEast : PierSide.pierWest;
            }
        }

        public bool Slewing { get { Check(); return mount.Slewing; } }
        public bool Tracking { get { Check(); return mount.Tracking; } set { Check(); mount.SetTracking(value); } }
        public bool AtPark { get { Check(); mount.Position(out _, out _); return mount.Parked; } }

        public bool CanSlew => true;
        public bool CanSlewAsync => true;
        public bool CanSlewAltAz => true;
        public bool CanSlewAltAzAsync => true;
        public bool CanPark => true;
        public bool CanUnpark => true;
        public bool CanSetTracking => true;

        public void SlewToCoordinatesAsync(double RightAscension, double Declination)
        {
            Check();
            if (!mount.Tracking) throw new InvalidOperationException("SlewToCoordinates needs tracking on.");
            if (RightAscension < 0 || RightAscension >= 24) throw new InvalidValueException("SlewToCoordinates", RightAscension.ToString(), "0 to 24");
            if (Declination < -90 || Declination > 90) throw new InvalidValueException("SlewToCoordinates", Declination.ToString(), "-90 to 90");
            mount.StartSlew(true, RightAscension, Declination);
        }

        public void SlewToCoordinates(double RightAscension, double Declination)
        {
            SlewToCoordinatesAsync(RightAscension, Declination);
            mount.WaitForSlew();
        }

        /// <summary>
        /// This stub accepts an alt/az slew while tracking is on, whereas the ASCOM telescope
        /// interface raises InvalidOperationException when Tracking is true.
        /// </summary>
        public void SlewToAltAzAsync(double Azimuth, double Altitude)
        {
            Check();
            if (Azimuth < 0 || Azimuth > 360) throw new InvalidValueException("SlewToAltAz", Azimuth.ToString(), "0 to 360");
            if (Altitude < -90 || Altitude > 90) throw new InvalidValueException("SlewToAltAz", Altitude.ToString(), "-90 to 90");
            mount.StartSlew(false, Azimuth, Altitude);
        }

        public void SlewToAltAz(double Azimuth, double Altitude)
        {
            SlewToAltAzAsync(Azimuth, Altitude);
            mount.WaitForSlew();
        }

        /// <summary>Slews to the park position (pole); AtPark is true once it arrives.</summary>
        public void Park()
        {
            Check();
            if (mount.Parked) return;
            mount.ParkPosition(out double az, out double alt);
            mount.StartSlew(false, az, alt, park: true);
        }

        public void Unpark() { Check(); mount.Parked = false; }

        public void FindHome()
        {
            Check();
            mount.HomePosition(out double az, out double alt);
            mount.StartSlew(false, az, alt);
            mount.WaitForSlew();
        }

        public DateTime UTCDate { get => mount.UtcNow; set => mount.ClockOffset = value - DateTime.UtcNow; }

        public double SiteLatitude
        {
            get => mount.Latitude;
            set { if (value < -90 || value > 90) throw new InvalidValueException("SiteLatitude", value.ToString(), "-90 to 90"); mount.Latitude = value; }
        }

        public double SiteLongitude
        {
            get => mount.Longitude;
            set { if (value < -180 || value > 180) throw new InvalidValueException("SiteLongitude", value.ToString(), "-180 to 180"); mount.Longitude = value; }
        }

        /// <summary>
        /// This stub accepts any elevation, while the ASCOM telescope interface raises
        /// InvalidValueException for a value outside -300 to +10000 metres.
        /// </summary>
        public double SiteElevation { get => mount.Elevation; set => mount.Elevation = value; }
        /// <summary>
        /// The rates are stored and read back, but the position never uses them, unlike ASCOM
        /// telescopes, where a nonzero RightAscensionRate or DeclinationRate offsets the pointing
        /// from sidereal tracking.
        /// </summary>
        public double RightAscensionRate { get => mount.RaRate; set => mount.RaRate = value; }
        public double DeclinationRate { get => mount.DecRate; set => mount.DecRate = value; }

        /// <summary>
        /// This stub's setup dialog does nothing, where an ASCOM driver opens its settings window.
        /// </summary>
        public void SetupDialog() { }

        public void Dispose() { connected = false; }
    }

    [ProgId("ASCOM.Simulator.Telescope")]
    public class Telescope : TelescopeStandIn { }

    [ProgId("POTH.Telescope")]
    public class PothTelescope : TelescopeStandIn { }

    [ProgId("HUB.Telescope")]
    public class HubTelescope : TelescopeStandIn { }

    [ProgId("ASCOM.DeviceHub.Telescope")]
    public class DeviceHubTelescope : TelescopeStandIn { }
}
