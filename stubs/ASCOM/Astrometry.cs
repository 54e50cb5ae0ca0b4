// Stand-in for the ASCOM Platform's ASCOM.Astrometry: the enums, NOVAS31.SiderealTime, Transform (topocentric
// RA/Dec <-> azimuth/elevation), AstroUtils.EventTimes (sun and moon rise/set) and the NOVASCOM Planet/Site/
// PositionVector members 005 calls. Computed with standard low-precision formulas (GMST with the equation of the
// equinoxes, the Astronomical Almanac's sun and moon series), good to about a minute of arc.
using System;
using System.Collections;
using ASCOM.Utilities;

namespace ASCOM.Astrometry
{
    public enum GstType { GreenwichMeanSiderealTime = 0, GreenwichApparentSiderealTime = 1 }
    public enum Method { EquinoxBased = 0, CIOBased = 1 }
    public enum Accuracy { Full = 0, Reduced = 1 }
    public enum Body { Sun = 10, Moon = 11 }
    public enum ObjectType { MajorPlanet = 0 }
    public enum EventType { SunRiseSunset = 0, MoonRiseMoonSet = 1 }

    internal static class AstroMath
    {
        public const double Deg = Math.PI / 180.0;

        public static double Range(double x, double range) => ((x % range) + range) % range;

        /// <summary>Greenwich sidereal time in hours for a UT Julian date (apparent adds the equation of the equinoxes).</summary>
        public static double Gst(double jdUt, bool apparent)
        {
            double d = jdUt - 2451545.0, t = d / 36525.0;
            double gmst = 280.46061837 + 360.98564736629 * d + 0.000387933 * t * t - t * t * t / 38710000.0;
            if (apparent)
            {
                Nutation(d, out double dpsi, out double eps);
                gmst += dpsi * Math.Cos(eps * Deg);
            }
            return Range(gmst, 360.0) / 15.0;
        }

        /// <summary>Nutation in longitude (degrees) and true obliquity (degrees), main terms.</summary>
        public static void Nutation(double d, out double dpsi, out double eps)
        {
            double omega = (125.04452 - 0.0529538083 * d) * Deg;
            double l = (280.4665 + 0.98564736 * d) * Deg, lm = (218.3165 + 13.17639648 * d) * Deg;
            dpsi = (-17.20 * Math.Sin(omega) - 1.32 * Math.Sin(2 * l) - 0.23 * Math.Sin(2 * lm) + 0.21 * Math.Sin(2 * omega)) / 3600.0;
            double deps = (9.20 * Math.Cos(omega) + 0.57 * Math.Cos(2 * l) + 0.10 * Math.Cos(2 * lm) - 0.09 * Math.Cos(2 * omega)) / 3600.0;
            eps = 23.439291 - 0.0130042 * d / 36525.0 + deps;
        }

        /// <summary>Local apparent sidereal time in hours; longitude in degrees, east positive.</summary>
        public static double Lst(double jdUt, double longitude) => Range(Gst(jdUt, true) + longitude / 15.0, 24.0);

        /// <summary>Hour angle/declination to azimuth (from north through east)/elevation, all degrees.</summary>
        public static void EquatorialToHorizon(double haDeg, double decDeg, double latDeg, out double az, out double el)
        {
            double h = haDeg * Deg, dec = decDeg * Deg, lat = latDeg * Deg;
            el = Math.Asin(Math.Sin(lat) * Math.Sin(dec) + Math.Cos(lat) * Math.Cos(dec) * Math.Cos(h)) / Deg;
            az = Range(Math.Atan2(-Math.Cos(dec) * Math.Sin(h), Math.Sin(dec) * Math.Cos(lat) - Math.Cos(dec) * Math.Sin(lat) * Math.Cos(h)) / Deg, 360.0);
        }

        /// <summary>Azimuth/elevation to hour angle/declination, all degrees (the same rotation, so the same formulas).</summary>
        public static void HorizonToEquatorial(double azDeg, double elDeg, double latDeg, out double haDeg, out double decDeg)
        {
            EquatorialToHorizon(azDeg, elDeg, latDeg, out haDeg, out decDeg);
        }

        /// <summary>Geocentric apparent RA (hours), Dec (degrees) and distance (earth radii) of the sun or moon.</summary>
        public static void SunMoon(Body body, double jd, out double ra, out double dec, out double distance)
        {
            double d = jd - 2451545.0, t = d / 36525.0, lon, lat;
            Nutation(d, out double dpsi, out double eps);
            if (body == Body.Sun)
            {
                double g = (357.528 + 0.9856003 * d) * Deg;
                lon = 280.460 + 0.9856474 * d + 1.915 * Math.Sin(g) + 0.020 * Math.Sin(2 * g) + dpsi - 0.0057;
                lat = 0;
                distance = (1.00014 - 0.01671 * Math.Cos(g) - 0.00014 * Math.Cos(2 * g)) * 23454.8;
            }
            else
            {
                lon = 218.32 + 481267.881 * t + 6.29 * Sin(135.0 + 477198.87 * t) - 1.27 * Sin(259.3 - 413335.36 * t)
                    + 0.66 * Sin(235.7 + 890534.22 * t) + 0.21 * Sin(269.9 + 954397.74 * t) - 0.19 * Sin(357.5 + 35999.05 * t)
                    - 0.11 * Sin(186.5 + 966404.03 * t) + dpsi;
                lat = 5.13 * Sin(93.3 + 483202.02 * t) + 0.28 * Sin(228.2 + 960400.89 * t) - 0.28 * Sin(318.3 + 6003.15 * t)
                    - 0.17 * Sin(217.6 - 407332.21 * t);
                double parallax = 0.9508 + 0.0518 * Cos(135.0 + 477198.87 * t) + 0.0095 * Cos(259.3 - 413335.36 * t)
                    + 0.0078 * Cos(235.7 + 890534.22 * t) + 0.0028 * Cos(269.9 + 954397.74 * t);
                distance = 1.0 / Math.Sin(parallax * Deg);
            }
            double l = lon * Deg, b = lat * Deg, e = eps * Deg;
            ra = Range(Math.Atan2(Math.Sin(l) * Math.Cos(e) - Math.Tan(b) * Math.Sin(e), Math.Cos(l)) / Deg, 360.0) / 15.0;
            dec = Math.Asin(Math.Sin(b) * Math.Cos(e) + Math.Cos(b) * Math.Sin(e) * Math.Sin(l)) / Deg;
        }

        /// <summary>Topocentric position: shifts a geocentric RA/Dec (at distance in earth radii) by the observer's parallax.</summary>
        public static void Topocentric(double jd, double lat, double lon, double height, ref double ra, ref double dec, double distance)
        {
            double lst = Lst(jd, lon) * 15.0 * Deg, phi = lat * Deg, rho = 1.0 + height / 6378140.0;
            double r = Math.Cos(dec * Deg), x = distance * r * Math.Cos(ra * 15 * Deg) - rho * Math.Cos(phi) * Math.Cos(lst);
            double y = distance * r * Math.Sin(ra * 15 * Deg) - rho * Math.Cos(phi) * Math.Sin(lst);
            double z = distance * Math.Sin(dec * Deg) - rho * Math.Sin(phi);
            ra = Range(Math.Atan2(y, x) / Deg, 360.0) / 15.0;
            dec = Math.Atan2(z, Math.Sqrt(x * x + y * y)) / Deg;
        }

        /// <summary>Atmospheric refraction (degrees) for an apparent elevation, Bennett's formula scaled by pressure (hPa) and temperature (C).</summary>
        public static double Refraction(double el, double pressure, double temperature)
        {
            if (el < -1.0) return 0;
            double r = 1.0 / Math.Tan((el + 7.31 / (el + 4.4)) * Deg) / 60.0;
            return r * (pressure / 1010.0) * (283.0 / (273.0 + temperature));
        }

        static double Sin(double deg) => Math.Sin(deg * Deg);
        static double Cos(double deg) => Math.Cos(deg * Deg);
    }

    namespace NOVAS
    {
        public class NOVAS31 : IDisposable
        {
            /// <summary>Greenwich sidereal time (hours) for the UT1 Julian date JdHigh + JdLow.</summary>
            public short SiderealTime(double JdHigh, double JdLow, double DeltaT, GstType GstType, Method Method, Accuracy Accuracy, ref double Gst)
            {
                Gst = AstroMath.Gst(JdHigh + JdLow, GstType == GstType.GreenwichApparentSiderealTime);
                return 0;
            }

            public void Dispose() { }
        }
    }

    namespace Transform
    {
        /// <summary>Topocentric RA/Dec <-> azimuth/elevation for the site, at JulianDateUTC (0 means now); no refraction.</summary>
        public class Transform : IDisposable
        {
            double ra, dec, az, el;

            public double SiteLatitude { get; set; }
            public double SiteLongitude { get; set; }
            public double SiteElevation { get; set; }
            public double JulianDateUTC { get; set; }

            public void SetTopocentric(double RA, double DEC)
            {
                ra = RA; dec = DEC;
                AstroMath.EquatorialToHorizon((Lst() - RA) * 15.0, DEC, SiteLatitude, out az, out el);
            }

            public void SetAzimuthElevation(double Azimuth, double Elevation)
            {
                az = Azimuth; el = Elevation;
                AstroMath.HorizonToEquatorial(Azimuth, Elevation, SiteLatitude, out double ha, out dec);
                ra = AstroMath.Range(Lst() - ha / 15.0, 24.0);
            }

            public double RATopocentric => ra;
            public double DECTopocentric => dec;
            public double AzimuthTopocentric => az;
            public double ElevationTopocentric => el;

            double Lst() => AstroMath.Lst(JulianDateUTC != 0 ? JulianDateUTC : new Util().JulianDate, SiteLongitude);

            public void Dispose() { }
        }
    }

    namespace AstroUtils
    {
        public class AstroUtils : IDisposable
        {
            /// <summary>
            /// Rise and set times (local hours) of the sun or moon on a day. The list holds: [0] whether the body is up at the
            /// day's start, [1] the number of rises, [2] the number of sets, then each rise time, then each set time.
            /// TimeZone is in hours east of Greenwich; Longitude east positive.
            /// </summary>
            public ArrayList EventTimes(EventType TypeOfEvent, int Day, int Month, int Year, double Latitude, double Longitude, double TimeZone)
            {
                Body body = TypeOfEvent == EventType.MoonRiseMoonSet ? Body.Moon : Body.Sun;
                double horizon = body == Body.Sun ? -0.8333 : 0.125;
                double jd0 = new DateTime(Year, Month, Day, 0, 0, 0, DateTimeKind.Utc).ToOADate() + 2415018.5 - TimeZone / 24.0;
                Func<double, double> height = hour =>
                {
                    double jd = jd0 + hour / 24.0;
                    AstroMath.SunMoon(body, jd, out double ra, out double dec, out double dist);
                    AstroMath.EquatorialToHorizon((AstroMath.Lst(jd, Longitude) - ra) * 15.0, dec, Latitude, out double az, out double el);
                    return el - horizon;
                };
                var rises = new ArrayList();
                var sets = new ArrayList();
                const double step = 0.25;
                double h0 = height(0);
                bool upAtStart = h0 > 0;
                for (double t = 0; t < 24.0 - 1e-9; t += step)
                {
                    double h1 = height(t + step);
                    if ((h0 > 0) != (h1 > 0))
                    {
                        double a = t, b = t + step, ha = h0;
                        for (int i = 0; i < 30; i++)
                        {
                            double m = (a + b) / 2, hm = height(m);
                            if ((hm > 0) == (ha > 0)) { a = m; ha = hm; } else b = m;
                        }
                        (h1 > 0 ? rises : sets).Add((a + b) / 2);
                    }
                    h0 = h1;
                }
                var result = new ArrayList { upAtStart, rises.Count, sets.Count };
                result.AddRange(rises);
                result.AddRange(sets);
                return result;
            }

            public void Dispose() { }
        }
    }

    namespace NOVASCOM
    {
        public class Site
        {
            public double Height { get; set; }
            public double Latitude { get; set; }
            public double Longitude { get; set; }
            public double Pressure { get; set; } = 1010;
            public double Temperature { get; set; } = 10;
        }

        public class PositionVector
        {
            public double RightAscension { get; internal set; }
            public double Declination { get; internal set; }
            public double Azimuth { get; internal set; }
            public double Elevation { get; internal set; }
        }

        /// <summary>The sun or the moon (Number = Body.Sun / Body.Moon).</summary>
        public class Planet
        {
            public string Name { get; set; }
            public int Number { get; set; }
            public ObjectType Type { get; set; }

            /// <summary>Place seen from the site at tjd: topocentric RA (hours), Dec, azimuth and elevation (degrees).</summary>
            public PositionVector GetLocalPosition(double tjd, Site site) => Position(tjd, site, false);

            public PositionVector GetTopocentricPosition(double tjd, Site site, bool Refract) => Position(tjd, site, Refract);

            PositionVector Position(double jd, Site site, bool refract)
            {
                if (Number != (int)Body.Sun && Number != (int)Body.Moon)
                    throw new InvalidValueException("Planet.Number", Number.ToString(), "Sun (10) or Moon (11)");
                AstroMath.SunMoon((Body)Number, jd, out double ra, out double dec, out double dist);
                AstroMath.Topocentric(jd, site.Latitude, site.Longitude, site.Height, ref ra, ref dec, dist);
                AstroMath.EquatorialToHorizon((AstroMath.Lst(jd, site.Longitude) - ra) * 15.0, dec, site.Latitude, out double az, out double el);
                if (refract) el += AstroMath.Refraction(el, site.Pressure, site.Temperature);
                return new PositionVector { RightAscension = ra, Declination = dec, Azimuth = az, Elevation = el };
            }
        }
    }
}
