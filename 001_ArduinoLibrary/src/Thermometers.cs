/*
 * Turns each board thermometer on or off by sending setThermometerToggle commands, and keeps a
 * list of the settings sent. Set_Thermometer is the single path to the board. It skips the none
 * id, records a Thermometer entry, builds the command with Get_Command and pauses 100 ms after
 * execute. PreSet first clears the board's toggles and disables every id, then enables a fixed set
 * for the master or the slave. Set_All sends one state for every id.
 */
using System;
using System.Collections.Generic;

namespace ArduinoLibrary
{
    public class Thermometers
    {
        public class Thermometer
        {
            public Arduino.Boards Board { get; set; }
            public Arduino.pins_Thermometers Thermometer_Id { get; set; }
            
            public Thermostates.thermostate_Enabled Enabled { get; set; }

            public double Temperature { get; set; }

            public Thermometer(Arduino.Boards board,
                Arduino.pins_Thermometers thermometer_id,
                Thermostates.thermostate_Enabled enabled,
                double temperature)
            {
                this.Board = board;
                this.Thermometer_Id = thermometer_id;
                this.Enabled = enabled;
                this.Temperature = temperature;
            }

            public override string ToString()
            {
                string s = "";
                s = s + this.Board.ToString() + " | " + this.Thermometer_Id.ToString() + " | "
                    + this.Enabled.ToString();
                return s;
            }
        } 


        public List<Thermometer> Thermometers_List = new List<Thermometer>();
        /// <summary>
        /// Only the thermometer id and the state go into the command, as numbers. The board is not
        /// part of the text; the execute call chooses it.
        /// </summary>
        public string Get_Command(Thermometer th)
        {
            return Arduino.Command_ToString(Arduino.Commands.setThermometerToggle, Convert.ToString((int)th.Thermometer_Id),
                Convert.ToString((int)th.Enabled));
        }


        private void Set_Thermometer(Arduino arduino, Arduino.Boards board, Arduino.pins_Thermometers thermometer_id, Thermostates.thermostate_Enabled enabled)
        {
            if (thermometer_id != Arduino.pins_Thermometers.none)
            {
                string command = "";
                // Entries are stored with temperature 999, because no reading is part of a toggle.
                Thermometer thermometerX = new Thermometer(board, thermometer_id, enabled, 999);
                this.Thermometers_List.Add(thermometerX);
                command = this.Get_Command(thermometerX);
                arduino.execute(arduino.arduinodevice, board, command);
                System.Threading.Thread.Sleep(100);
            }
        }

        /// <summary>
        /// PreSet does not clear Thermometers_List, so each id is recorded once as disabled and
        /// again for each later enable. Any board other than master or slave ends with every
        /// thermometer disabled.
        /// </summary>
        public void PreSet(Arduino arduino, Arduino.Boards board)
        {
            arduino.execute(arduino.arduinodevice, board, Arduino.Command_ToString(Arduino.Commands.clearThermometerToggles));


            foreach (var item in Enum.GetValues(typeof(Arduino.pins_Thermometers)))
            {
                // The clear command above has no pause after it, unlike each Set_Thermometer call.
                this.Set_Thermometer(arduino, board, (Arduino.pins_Thermometers)item, Thermostates.thermostate_Enabled.Disabled);
            }

            if (board == Arduino.Boards.master)
            {
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.PCB, Thermostates.thermostate_Enabled.Enabled);//Board
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Ow1, Thermostates.thermostate_Enabled.Enabled);
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Barometer, Thermostates.thermostate_Enabled.Enabled);
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Ow3, Thermostates.thermostate_Enabled.Enabled);
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Ow4, Thermostates.thermostate_Enabled.Enabled);
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Higrometer, Thermostates.thermostate_Enabled.Enabled);
            }

            if (board == Arduino.Boards.slave)
            {
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.PCB, Thermostates.thermostate_Enabled.Enabled); //Board
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Ow1, Thermostates.thermostate_Enabled.Enabled);  //Motor Temperature
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Pir_Ambient, Thermostates.thermostate_Enabled.Enabled);//Pir Ambient Temperature
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Pir_Sensor, Thermostates.thermostate_Enabled.Enabled); //Pir Sensor Temperature
                this.Set_Thermometer(arduino, board, Arduino.pins_Thermometers.Ow2, Thermostates.thermostate_Enabled.Enabled); //Dome Ambient Temperature
            }

        }
        /// <summary>
        /// Clears the local list first, so afterwards it holds one entry per id, with none skipped.
        /// </summary>
        public void Set_All(Arduino arduino, Arduino.Boards board, Thermostates.thermostate_Enabled enabled)
        {
            this.Thermometers_List.Clear();

            foreach (var item in Enum.GetValues(typeof(Arduino.pins_Thermometers)))
            {
                this.Set_Thermometer(arduino, board, (Arduino.pins_Thermometers)item, enabled);
            }

        }

    }
}
