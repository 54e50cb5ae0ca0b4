// Stand-in for the ASCOM Platform's ASCOM.DeviceInterface: the device interfaces 005's drivers implement
// (IDomeV2, ISwitchV2, ISafetyMonitor, IObservingConditions, with the members they implement) and the enums used.
using System.Collections;

namespace ASCOM.DeviceInterface
{
    public enum PierSide { pierUnknown = -1, pierEast = 0, pierWest = 1 }

    public enum ShutterState { shutterOpen = 0, shutterClosed = 1, shutterOpening = 2, shutterClosing = 3, shutterError = 4 }

    /// <summary>
    /// Unlike the ASCOM Platform's interfaces, which carry COM GUID and ComVisible attributes,
    /// these are plain .NET interfaces, so they have no COM identity.
    /// </summary>
    public interface IDomeV2
    {
        bool Connected { get; set; }
        void AbortSlew();
        double Altitude { get; }
        bool AtHome { get; }
        bool AtPark { get; }
        double Azimuth { get; }
        bool CanFindHome { get; }
        bool CanPark { get; }
        bool CanSetAltitude { get; }
        bool CanSetAzimuth { get; }
        bool CanSetPark { get; }
        bool CanSetShutter { get; }
        bool CanSlave { get; }
        bool CanSyncAzimuth { get; }
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        void CloseShutter();
        void OpenShutter();
        void Park();
        void FindHome();
        void SetPark();
        void SetupDialog();
        ShutterState ShutterStatus { get; }
        bool Slaved { get; set; }
        bool Slewing { get; }
        void SlewToAltitude(double Altitude);
        void SlewToAzimuth(double Azimuth);
        void SyncToAzimuth(double Azimuth);
        ArrayList SupportedActions { get; }
        string Action(string ActionName, string ActionParameters);
        void Dispose();
    }

    public interface ISwitchV2
    {
        void Dispose();
        void SetupDialog();
        string Action(string ActionName, string ActionParameters);
        bool CanWrite(short id);
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        bool Connected { get; set; }
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        ArrayList SupportedActions { get; }
        short MaxSwitch { get; }
        string GetSwitchName(short id);
        string GetSwitchDescription(short id);
        bool GetSwitch(short id);
        double GetSwitchValue(short id);
        double MaxSwitchValue(short id);
        double MinSwitchValue(short id);
        double SwitchStep(short id);
        void SetSwitch(short id, bool State);
        void SetSwitchValue(short id, double Value);
        void SetSwitchName(short id, string Name);
    }

    public interface ISafetyMonitor
    {
        void SetupDialog();
        ArrayList SupportedActions { get; }
        string Action(string ActionName, string ActionParameters);
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        bool Connected { get; set; }
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        void Dispose();
        bool IsSafe { get; }
    }

    public interface IObservingConditions
    {
        void SetupDialog();
        ArrayList SupportedActions { get; }
        string Action(string ActionName, string ActionParameters);
        void CommandBlind(string Command, bool Raw = false);
        bool CommandBool(string Command, bool Raw = false);
        string CommandString(string Command, bool Raw = false);
        bool Connected { get; set; }
        string Description { get; }
        string DriverInfo { get; }
        string DriverVersion { get; }
        short InterfaceVersion { get; }
        string Name { get; }
        void Dispose();
        double AveragePeriod { get; set; }
        double CloudCover { get; }
        double DewPoint { get; }
        double Humidity { get; }
        double Pressure { get; }
        double RainRate { get; }
        double SkyBrightness { get; }
        double SkyQuality { get; }
        double StarFWHM { get; }
        double SkyTemperature { get; }
        double Temperature { get; }
        double WindDirection { get; }
        double WindGust { get; }
        double WindSpeed { get; }
        double TimeSinceLastUpdate(string PropertyName);
        string SensorDescription(string PropertyName);
        void Refresh();
    }
}
