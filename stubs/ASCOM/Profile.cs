// Stand-in for the ASCOM Platform's ASCOM.Utilities.Profile: the driver registry (device type -> driver ID -> values),
// kept in an XML file so what one run writes the next run reads. The file is $ASCOM_PROFILE_FILE, or else
// <ApplicationData>/ASCOM/Profile.xml.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace ASCOM.Utilities
{
    public class Profile : IDisposable
    {
        static readonly object Sync = new object();
        static XDocument cache;
        static string cachePath;
        static DateTime cacheStamp;

        public string DeviceType { get; set; } = "Telescope";

        public static string FilePath
        {
            get
            {
                var env = Environment.GetEnvironmentVariable("ASCOM_PROFILE_FILE");
                if (!string.IsNullOrEmpty(env)) return env;
                return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ASCOM", "Profile.xml");
            }
        }

        public bool IsRegistered(string DriverID) => Read(d => Driver(d, DeviceType, DriverID, false) != null);

        public void Register(string DriverID, string DescriptiveName)
        {
            Write(d => SetValue(Driver(d, DeviceType, DriverID, true), "", "", DescriptiveName));
        }

        public void Unregister(string DriverID)
        {
            Write(d => Driver(d, DeviceType, DriverID, false)?.Remove());
        }

        /// <summary>The values of the driver's key (or of one subkey): name/value pairs, the unnamed one being the description.</summary>
        public ArrayList Values(string DriverID, string SubKey = "")
        {
            // Entries are System.Collections.Generic.KeyValuePair<string, string> values, whereas
            // the Platform's Values returns instances of its own ASCOM.Utilities.KeyValuePair
            // class.
            return Read(d =>
            {
                var drv = Driver(d, DeviceType, DriverID, false);
                if (drv == null) throw new InvalidOperationException("Driver " + DriverID + " is not registered as a " + DeviceType + ".");
                var list = new ArrayList();
                foreach (var v in drv.Elements("Value").Where(v => (string)v.Attribute("subkey") == (SubKey ?? "")))
                    list.Add(new KeyValuePair<string, string>((string)v.Attribute("name"), v.Value));
                return list;
            });
        }

        public string GetValue(string DriverID, string Name, string SubKey = "", string DefaultValue = "")
        {
            // A missing value just gives DefaultValue here; the Platform's Profile also writes
            // that default into the profile.
            return Read(d =>
            {
                var v = FindValue(Driver(d, DeviceType, DriverID, false), SubKey, Name);
                return v != null ? v.Value : DefaultValue;
            });
        }

        public void WriteValue(string DriverID, string Name, string Value, string SubKey = "")
        {
            Write(d =>
            {
                var drv = Driver(d, DeviceType, DriverID, false);
                if (drv == null) throw new InvalidOperationException("Driver " + DriverID + " is not registered as a " + DeviceType + ".");
                SetValue(drv, SubKey, Name, Value);
            });
        }

        public void CreateSubKey(string DriverID, string SubKey)
        {
            Write(d =>
            {
                var drv = Driver(d, DeviceType, DriverID, true);
                if (!drv.Elements("SubKey").Any(s => (string)s.Attribute("name") == SubKey))
                    drv.Add(new XElement("SubKey", new XAttribute("name", SubKey)));
            });
        }

        /// <summary>Driver IDs registered for a device type, with their descriptions (used by the Chooser).</summary>
        internal static List<KeyValuePair<string, string>> RegisteredDevices(string deviceType)
        {
            // The Platform's RegisteredDevices is public and returns an ArrayList; here it is
            // internal and returns a List, so only code in this assembly, such as the Chooser, can
            // call it.
            return Read(d => (DeviceNode(d, deviceType, false)?.Elements("Driver") ?? Enumerable.Empty<XElement>())
                .Select(x => new KeyValuePair<string, string>((string)x.Attribute("id"), FindValue(x, "", "")?.Value ?? ""))
                .ToList());
        }

        public void Dispose() { }

        static XElement DeviceNode(XDocument d, string deviceType, bool create)
        {
            var node = d.Root.Elements("DeviceType").FirstOrDefault(x => string.Equals((string)x.Attribute("name"), deviceType, StringComparison.OrdinalIgnoreCase));
            if (node == null && create) d.Root.Add(node = new XElement("DeviceType", new XAttribute("name", deviceType)));
            return node;
        }

        static XElement Driver(XDocument d, string deviceType, string id, bool create)
        {
            var dev = DeviceNode(d, deviceType, create);
            if (dev == null) return null;
            var drv = dev.Elements("Driver").FirstOrDefault(x => string.Equals((string)x.Attribute("id"), id, StringComparison.OrdinalIgnoreCase));
            if (drv == null && create) dev.Add(drv = new XElement("Driver", new XAttribute("id", id)));
            return drv;
        }

        static XElement FindValue(XElement drv, string subKey, string name)
        {
            return drv?.Elements("Value").FirstOrDefault(v => (string)v.Attribute("subkey") == (subKey ?? "")
                && string.Equals((string)v.Attribute("name"), name ?? "", StringComparison.OrdinalIgnoreCase));
        }

        static void SetValue(XElement drv, string subKey, string name, string value)
        {
            var v = FindValue(drv, subKey, name);
            if (v == null) drv.Add(v = new XElement("Value", new XAttribute("subkey", subKey ?? ""), new XAttribute("name", name ?? "")));
            v.Value = value ?? "";
        }

        static XDocument Load()
        {
            string path = FilePath;
            DateTime stamp = File.Exists(path) ? File.GetLastWriteTimeUtc(path) : DateTime.MinValue;
            if (cache == null || cachePath != path || cacheStamp != stamp)
            {
                cache = stamp != DateTime.MinValue ? XDocument.Load(path) : new XDocument(new XElement("Profile"));
                cachePath = path;
                cacheStamp = stamp;
            }
            return cache;
        }

        static T Read<T>(Func<XDocument, T> f)
        {
            lock (Sync) return f(Load());
        }

        static void Write(Action<XDocument> f)
        {
            lock (Sync)
            {
                var d = Load();
                f(d);
                string dir = Path.GetDirectoryName(Path.GetFullPath(cachePath));
                Directory.CreateDirectory(dir);
                d.Save(cachePath + ".tmp");
                if (File.Exists(cachePath)) File.Replace(cachePath + ".tmp", cachePath, null); else File.Move(cachePath + ".tmp", cachePath);
                cacheStamp = File.GetLastWriteTimeUtc(cachePath);
            }
        }
    }
}
