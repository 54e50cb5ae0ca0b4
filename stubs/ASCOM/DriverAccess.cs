// Stand-in for the ASCOM Platform's ASCOM.DriverAccess: Telescope, Dome, Switch and ObservingConditions clients made
// from a ProgID; each makes the driver class of that ProgID (see DriverLoader) and hands every call on to it.
using System;
using System.Collections;
using ASCOM.DeviceInterface;
using ASCOM.Utilities;

namespace ASCOM.DriverAccess
{
    /// <summary>
    /// The ASCOM Platform's AscomDriver also exposes Description, DriverInfo, DriverVersion,
    /// InterfaceVersion, Name, SupportedActions, CommandBlind and CommandBool; this base passes on
    /// only Connected, SetupDialog, Action and CommandString.
    /// </summary>
    public abstract class AscomDriver : IDisposable
    {
        protected readonly dynamic Driver;

        protected AscomDriver(string progId) { Driver = DriverLoader.Create(progId); }

        public bool Connected { get => Driver.Connected; set => Driver.Connected = value; }
        public void SetupDialog() => Driver.SetupDialog();
        public string Action(string ActionName, string ActionParameters) => Driver.Action(ActionName, ActionParameters);
        public string CommandString(string Command, bool Raw = false) => Driver.CommandString(Command, Raw);

        public void Dispose()
        {
            if (Driver is IDisposable d) d.Dispose();
        }
    }

    /// <summary>
    /// Only part of the Platform's Telescope is passed on: AbortSlew, SyncToCoordinates and the
    /// target coordinates, among others, are absent here.
    /// </summary>
    public class Telescope : AscomDriver
    {
        public Telescope(string telescopeId) : base(telescopeId) { }

        public double RightAscension => Driver.RightAscension;
        public double Declination => Driver.Declination;
        public double Altitude => Driver.Altitude;
        public double Azimuth => Driver.Azimuth;
        public bool Slewing => Driver.Slewing;
        public bool Tracking { get => Driver.Tracking; set => Driver.Tracking = value; }
        public PierSide SideOfPier => (PierSide)(int)Driver.SideOfPier;
        public bool AtPark => Driver.AtPark;
        public bool CanSlew => Driver.CanSlew;
        public bool CanSlewAsync => Driver.CanSlewAsync;
        public bool CanSlewAltAz => Driver.CanSlewAltAz;
        public bool CanSlewAltAzAsync => Driver.CanSlewAltAzAsync;
        public bool CanPark => Driver.CanPark;
        public bool CanUnpark => Driver.CanUnpark;
        public bool CanSetTracking => Driver.CanSetTracking;
        public void Park() => Driver.Park();
        public void Unpark() => Driver.Unpark();
        public void FindHome() => Driver.FindHome();
        public void SlewToAltAz(double Azimuth, double Altitude) => Driver.SlewToAltAz(Azimuth, Altitude);
        public void SlewToAltAzAsync(double Azimuth, double Altitude) => Driver.SlewToAltAzAsync(Azimuth, Altitude);
        public void SlewToCoordinates(double RightAscension, double Declination) => Driver.SlewToCoordinates(RightAscension, Declination);
        public void SlewToCoordinatesAsync(double RightAscension, double Declination) => Driver.SlewToCoordinatesAsync(RightAscension, Declination);
        public DateTime UTCDate { get => Driver.UTCDate; set => Driver.UTCDate = value; }
        public double SiteElevation { get => Driver.SiteElevation; set => Driver.SiteElevation = value; }
        public double SiteLatitude { get => Driver.SiteLatitude; set => Driver.SiteLatitude = value; }
        public double SiteLongitude { get => Driver.SiteLongitude; set => Driver.SiteLongitude = value; }
        public double RightAscensionRate { get => Driver.RightAscensionRate; set => Driver.RightAscensionRate = value; }
        public double DeclinationRate { get => Driver.DeclinationRate; set => Driver.DeclinationRate = value; }
    }

    public class Dome : AscomDriver
    {
        public Dome(string domeId) : base(domeId) { }

        public double Azimuth => Driver.Azimuth;
        public double Altitude => Driver.Altitude;
        public bool AtHome => Driver.AtHome;
        public bool AtPark => Driver.AtPark;
        public bool Slewing => Driver.Slewing;
        public bool Slaved { get => Driver.Slaved; set => Driver.Slaved = value; }
        public ShutterState ShutterStatus => (ShutterState)(int)Driver.ShutterStatus;
        public void AbortSlew() => Driver.AbortSlew();
        public void OpenShutter() => Driver.OpenShutter();
        public void CloseShutter() => Driver.CloseShutter();
        public void Park() => Driver.Park();
        public void FindHome() => Driver.FindHome();
        public void SlewToAzimuth(double Azimuth) => Driver.SlewToAzimuth(Azimuth);
        public void SlewToAltitude(double Altitude) => Driver.SlewToAltitude(Altitude);
        public void SyncToAzimuth(double Azimuth) => Driver.SyncToAzimuth(Azimuth);
    }

    /// <summary>
    /// The Platform's Switch also has CanWrite, GetSwitchValue, SetSwitchValue and the minimum,
    /// maximum and step members, which this stub lacks.
    /// </summary>
    public class Switch : AscomDriver
    {
        public Switch(string switchId) : base(switchId) { }

        public short MaxSwitch => Driver.MaxSwitch;
        public string GetSwitchName(short id) => Driver.GetSwitchName(id);
        public bool GetSwitch(short id) => Driver.GetSwitch(id);
        public void SetSwitch(short id, bool State) => Driver.SetSwitch(id, State);
    }

    /// <summary>
    /// AveragePeriod, Refresh, SensorDescription and TimeSinceLastUpdate of the Platform's
    /// ObservingConditions are absent here.
    /// </summary>
    public class ObservingConditions : AscomDriver
    {
        public ObservingConditions(string observingConditionsId) : base(observingConditionsId) { }

        public double CloudCover => Driver.CloudCover;
        public double DewPoint => Driver.DewPoint;
        public double Humidity => Driver.Humidity;
        public double Pressure => Driver.Pressure;
        public double RainRate => Driver.RainRate;
        public double SkyBrightness => Driver.SkyBrightness;
        public double SkyQuality => Driver.SkyQuality;
        public double SkyTemperature => Driver.SkyTemperature;
        public double StarFWHM => Driver.StarFWHM;
        public double Temperature => Driver.Temperature;
        public double WindDirection => Driver.WindDirection;
        public double WindGust => Driver.WindGust;
        public double WindSpeed => Driver.WindSpeed;
    }
}
