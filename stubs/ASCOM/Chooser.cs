// Stand-in for the ASCOM Platform's ASCOM.Utilities.Chooser (also made by ProgID "DriverHelper.Chooser"): no dialog;
// it returns the given ProgID, else the first driver of the device type registered in the Profile, else the first
// driver class of that type (ProgID ending ".<DeviceType>") found beside the program.
using System;
using System.Linq;
using System.Runtime.InteropServices;

namespace ASCOM.Utilities
{
    [ProgId("DriverHelper.Chooser")]
    public class Chooser : IDisposable
    {
        public string DeviceType { get; set; } = "Telescope";

        public string Choose(string DriverProgID = "")
        {
            if (!string.IsNullOrEmpty(DriverProgID)) return DriverProgID;
            var registered = Profile.RegisteredDevices(DeviceType).Select(d => d.Key).FirstOrDefault();
            if (registered != null) return registered;
            return DriverLoader.DriverTypes().Select(DriverLoader.ProgIdOf)
                .Where(p => p.EndsWith("." + DeviceType, StringComparison.OrdinalIgnoreCase))
                .OrderBy(p => p, StringComparer.OrdinalIgnoreCase).FirstOrDefault() ?? "";
        }

        public void Dispose() { }
    }
}
