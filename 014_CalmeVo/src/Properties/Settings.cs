namespace CalmeVo.Properties
{
    /// <summary>
    /// The program's user settings; the window saves them after working out the sensor offsets.
    /// </summary>
    internal sealed class Settings : System.Configuration.ApplicationSettingsBase
    {
        private static readonly Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default
        {
            get { return defaultInstance; }
        }
    }
}
