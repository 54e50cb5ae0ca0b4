/*
 * Configures the heating thermostats on the master and slave boards and keeps a list of the
 * settings sent. Each Thermostate ties a thermometer, a mode, a set temperature and a hysteresis
 * to a relay, and can name a second thermometer to compare with. Get_Command turns a Thermostate
 * into a setThermostat command. The preset methods build a fixed layout per board, append it to
 * Thermostates_List and send each command through the Arduino object's execute, with a 100 ms
 * pause after each. PreSet_Master_Slave and Clear_All empty the list first, while the single-board
 * presets only append to it.
 */
using System;
using System.Collections.Generic;
using System.Globalization;

namespace ArduinoLibrary
{
    public class Thermostates
    {


        /// <summary>
        /// The numeric values 0 and 1 are what is sent to the board.
        /// </summary>
        public enum thermostate_Enabled
        {
            Disabled = 0,
            Enabled = 1

        }

        /// <summary>
        /// The upper-cased name (NONE, HEATER or COOLER) is sent as the mode.
        /// </summary>
        public enum thermostate_Mode
        {
            none,
            Heater,
            Cooler
        }
        public List<Thermostate> Thermostates_List = new List<Thermostate>();

        public Thermostates()
        {
               

        }

        public class Thermostate
        {

            public Arduino.Boards Board { get; set; }
            public Arduino.pins_Thermometers Thermometer { get; set; }
            public thermostate_Enabled Enabled { get; set; }
            public thermostate_Mode Mode { get; set; }

            public double Temperature { get; set; }

            public double Histeresis { get; set; }

            public Arduino.pins_Relays Relay { get; set; }

            /// <summary>
            /// none means no comparison; Get_Command then leaves out the seventh value.
            /// </summary>
            public Arduino.pins_Thermometers Thermometer_Compare { get; set; }

            public Thermostate(Arduino.Boards board,
                Arduino.pins_Thermometers thermometer_id,
                thermostate_Enabled enabled,
                thermostate_Mode mode,
                double temperature,
                double histeresis,
                Arduino.pins_Relays relay_number,
                Arduino.pins_Thermometers thermometer_compare_id)
            {
                this.Board = board;
                this.Thermometer = thermometer_id;
                this.Enabled = enabled;
                this.Mode = mode;
                this.Temperature = temperature;
                this.Histeresis = histeresis;
                this.Relay = relay_number;
                this.Thermometer_Compare = thermometer_compare_id;

            }

            /// <summary>
            /// Unlike Get_Command, the doubles here use the current culture, so 0.5 may appear as
            /// "0,5".
            /// </summary>
            public override string ToString()
            {
                string s = "";
                s = s + this.Board.ToString() + " | " + this.Thermometer.ToString() + " | "
                    + this.Enabled.ToString() + " | " + this.Mode.ToString() + " | "
                    + this.Relay.ToString() + " | " + this.Temperature.ToString() + " | "
                    + this.Histeresis.ToString() + " | " + this.Thermometer_Compare.ToString();
                return s;
            }
        }

        /// <summary>
        /// Master layout: PCB drives InBox_Heater and Ow1 drives Motor_Heater at the given
        /// temperature. Ow3 and Ow4 drive PWM_1 and PWM_2 with a fixed temperature of 1 and Ow2 as
        /// the compare thermometer, so the caller's temperature does not reach those two. The list
        /// is not cleared here, so repeated calls append four more entries each time.
        /// </summary>
        public void PreSet_Master(Arduino arduino, thermostate_Enabled enabled, double temperature, double histeresis)
        {
            Thermostate thermostate1 =
                new Thermostate(Arduino.Boards.master,
                Arduino.pins_Thermometers.PCB,
                enabled,
                thermostate_Mode.Heater,
                temperature,
                histeresis,
                Arduino.pins_Relays.InBox_Heater,
                Arduino.pins_Thermometers.none);

            Thermostate thermostate2 =
                new Thermostate(Arduino.Boards.master,
                Arduino.pins_Thermometers.Ow1,
                enabled,
                thermostate_Mode.Heater,
                temperature,
                histeresis,
                Arduino.pins_Relays.Motor_Heater,
                Arduino.pins_Thermometers.none);

            Thermostate thermostate3 =
                new Thermostate(Arduino.Boards.master,
                Arduino.pins_Thermometers.Ow3,
                enabled,
                thermostate_Mode.Heater,
                1,
                histeresis,
                Arduino.pins_Relays.PWM_1,
                Arduino.pins_Thermometers.Ow2);

            Thermostate thermostate4 =
                new Thermostate(Arduino.Boards.master,
                Arduino.pins_Thermometers.Ow4,
                enabled,
                thermostate_Mode.Heater,
                1,
                histeresis,
                Arduino.pins_Relays.PWM_2,
                Arduino.pins_Thermometers.Ow2);

            this.Thermostates_List.Add(thermostate1);
            this.Thermostates_List.Add(thermostate2);
            this.Thermostates_List.Add(thermostate3);
            this.Thermostates_List.Add(thermostate4);


            // The clear command goes out before the four settings, each step followed by its own
            // pause.
            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.clearThermostats));
            System.Threading.Thread.Sleep(100);

            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, this.Get_Command(thermostate1));
            System.Threading.Thread.Sleep(100);
            
            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, this.Get_Command(thermostate2));
            System.Threading.Thread.Sleep(100);
            
            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, this.Get_Command(thermostate3));
            System.Threading.Thread.Sleep(100);
            
            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, this.Get_Command(thermostate4));
            System.Threading.Thread.Sleep(100);
            
        }

        /// <summary>
        /// Slave layout: PCB and Ow1 as on the master, plus Pir_Ambient on PWM_1 with a fixed
        /// temperature of 3 and Ow2 as the compare thermometer. Unlike PreSet_Master, this method
        /// sends no clearThermostats command first.
        /// </summary>
        public void PreSet_Slave(Arduino arduino, thermostate_Enabled enabled, double temperature, double histeresis)
        {
            Thermostate thermostate1 =
                new Thermostate(Arduino.Boards.slave,
                Arduino.pins_Thermometers.PCB,
                enabled,
                thermostate_Mode.Heater,
                temperature,
                histeresis,
                Arduino.pins_Relays.InBox_Heater,
                Arduino.pins_Thermometers.none);

            Thermostate thermostate2 =
                new Thermostate(Arduino.Boards.slave,
                Arduino.pins_Thermometers.Ow1,
                enabled,
                thermostate_Mode.Heater,
                temperature,
                histeresis,
                Arduino.pins_Relays.Motor_Heater,
                Arduino.pins_Thermometers.none);

            Thermostate thermostate3 =
                new Thermostate(Arduino.Boards.slave,
                Arduino.pins_Thermometers.Pir_Ambient,
                enabled,
                thermostate_Mode.Heater,
                3,
                histeresis,
                Arduino.pins_Relays.PWM_1,
                Arduino.pins_Thermometers.Ow2);

            this.Thermostates_List.Add(thermostate1);
            this.Thermostates_List.Add(thermostate2);
            this.Thermostates_List.Add(thermostate3);


            arduino.execute(arduino.arduinodevice, Arduino.Boards.slave, this.Get_Command(thermostate1));
            System.Threading.Thread.Sleep(100);

            arduino.execute(arduino.arduinodevice, Arduino.Boards.slave, this.Get_Command(thermostate2));
            System.Threading.Thread.Sleep(100);

            arduino.execute(arduino.arduinodevice, Arduino.Boards.slave, this.Get_Command(thermostate3));
            System.Threading.Thread.Sleep(100);

          
        }

        /// <summary>
        /// Empties the list, then sends the master layout followed by the slave layout, which
        /// leaves seven entries.
        /// </summary>
        public void PreSet_Master_Slave(Arduino arduino, thermostate_Enabled enabled, double temperature, double histeresis)
        {
            this.Thermostates_List.Clear();
            this.PreSet_Master(arduino, enabled, temperature, histeresis);
            this.PreSet_Slave(arduino, enabled, temperature, histeresis);
        }

        /// <summary>
        /// Both clear commands go out back to back, without the pause the presets use.
        /// </summary>
        public void Clear_All(Arduino arduino)
        {
            this.Thermostates_List.Clear();
            arduino.execute(arduino.arduinodevice, Arduino.Boards.master, Arduino.Command_ToString(Arduino.Commands.clearThermostats));
            arduino.execute(arduino.arduinodevice, Arduino.Boards.slave, Arduino.Command_ToString(Arduino.Commands.clearThermostats));
        }

        /// <summary>
        /// The parameter order is thermometer id, enabled (0 or 1), mode name, temperature,
        /// hysteresis and relay id. For example, an enabled master Ow3 entry with hysteresis 0.5
        /// gives the id of Ow3, 1, "HEATER", "1", "0.5" and the id of PWM_1, followed by the id of
        /// Ow2.
        /// </summary>
        public string Get_Command(Thermostate thermostate)
        {
            string command = "";

            // Doubles are formatted with the invariant culture, so the decimal separator is always
            // a dot.
            command = Arduino.Command_ToString(
                Arduino.Commands.setThermostat,
                Convert.ToString((int)thermostate.Thermometer),
                Convert.ToString((int)thermostate.Enabled),
                thermostate.Mode.ToString().ToUpper(),
                Convert.ToString(thermostate.Temperature, CultureInfo.InvariantCulture),
                Convert.ToString(thermostate.Histeresis, CultureInfo.InvariantCulture),
                Convert.ToString((int)thermostate.Relay));

            // The compare thermometer is added as a seventh value only when one is set. Otherwise
            // the six-value form above is kept.
            if (thermostate.Thermometer_Compare != Arduino.pins_Thermometers.none)
            {
                command = Arduino.Command_ToString(
                Arduino.Commands.setThermostat,
                Convert.ToString((int)thermostate.Thermometer),
                Convert.ToString((int)thermostate.Enabled),
                thermostate.Mode.ToString().ToUpper(),
                Convert.ToString(thermostate.Temperature, CultureInfo.InvariantCulture),
                Convert.ToString(thermostate.Histeresis, CultureInfo.InvariantCulture),
                Convert.ToString((int)thermostate.Relay),
                Convert.ToString((int)thermostate.Thermometer_Compare));
            }



            return command;
        }



    }
}
