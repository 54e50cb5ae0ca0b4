using System;
using System.Collections.Generic;
using System.Globalization;

namespace ArduinoLibrary
{
    /// <summary>
    /// The thermostats and relay-input switches a simulated board keeps, as the card stores them:
    /// "setThermostat=thermometer:enabled:HEATER|COOLER|NONE:temperature:hysteresis:relay[:compare]"
    /// (one per thermometer), "switchRelayWithInput=True:relay:input:True" (one per relay, input 0
    /// removes it), clearThermostats and clearRelayInputSwitches. Pins are 1-based indexes of the
    /// status line's temperatures and relays. Also the display state ("display=LEDON|LEDOFF") and
    /// the bootloader version.
    /// </summary>
    public class SimulatedThermostats
    {
        public Dictionary<int, string[]> Thermostats = new Dictionary<int, string[]>();
        public Dictionary<int, string[]> RelayInputSwitches = new Dictionary<int, string[]>();
        public string Display = "LEDOFF";
        private string bootloader_version = "1.0";

        /// <summary>Answers one of the six commands; any other command gives null.</summary>
        public string Execute(string command, string[] tokens)
        {
            string cmd = tokens[0];
            if (Is(cmd, Arduino.Commands.clearThermostats)) Thermostats.Clear();
            else if (Is(cmd, Arduino.Commands.clearRelayInputSwitches)) RelayInputSwitches.Clear();
            else if (Is(cmd, Arduino.Commands.setThermostat) && tokens.Length >= 7)
                Thermostats[Convert.ToInt32(tokens[1])] = tokens;
            else if (Is(cmd, Arduino.Commands.switchRelayWithInput) && tokens.Length >= 4)
            {
                if (tokens[3] == "0") RelayInputSwitches.Remove(Convert.ToInt32(tokens[2]));
                else RelayInputSwitches[Convert.ToInt32(tokens[2])] = tokens;
            }
            else if (Is(cmd, Arduino.Commands.display) && tokens.Length > 1) Display = tokens[1];
            else if (Is(cmd, Arduino.Commands.getBootloaderVersion))
                return Arduino.Command_ToString(Arduino.Commands.getBootloaderVersion) + "|OK|" + bootloader_version;
            else return null;
            return command + "|OK|";
        }

        /// <summary>
        /// An enabled HEATER switches its relay on at or below temperature - hysteresis/2 and off
        /// at or above temperature + hysteresis/2; a COOLER the other way round. With a compare
        /// thermometer the reading is the difference to it.
        /// </summary>
        public void Apply(double[] temperatures, bool[] relays)
        {
            foreach (string[] t in Thermostats.Values)
            {
                int th = Convert.ToInt32(t[1]) - 1, relay = Convert.ToInt32(t[6]) - 1;
                int cmp = t.Length > 7 ? Convert.ToInt32(t[7]) - 1 : -1;
                if (t[2].ToLower() != "true" || th < 0 || th >= temperatures.Length || relay < 0 || relay >= relays.Length || cmp >= temperatures.Length) continue;
                double value = temperatures[th] - (cmp >= 0 ? temperatures[cmp] : 0);
                double set = double.Parse(t[4], CultureInfo.InvariantCulture), half = double.Parse(t[5], CultureInfo.InvariantCulture) / 2;
                bool heater = t[3].ToUpper() == "HEATER";
                if (!heater && t[3].ToUpper() != "COOLER") continue;
                if (value <= set - half) relays[relay] = heater;
                if (value >= set + half) relays[relay] = !heater;
            }
        }

        private static bool Is(string cmd, Arduino.Commands command)
        {
            return string.Equals(cmd, Arduino.Command_ToString(command), StringComparison.OrdinalIgnoreCase);
        }
    }
}
