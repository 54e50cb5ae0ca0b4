/*
 * Keeps emergency triggers for the controller boards and sends each one to its board as a
 * saveEmergency command. A caller picks a Set_Emergency overload by the type of input pin, and
 * that overload fixes the mode as Digital, Analog or Cloud. The shared private helper builds an
 * Emergency and appends it to Emergency_List. It then turns the Emergency into a command string
 * with Get_Command and passes it to the Arduino object's execute method. Emergency_List is the
 * local record of what was sent, and nothing in this class removes entries from it.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace ArduinoLibrary
{
    public class Emergencys
    {
        public enum EmergencyMode
        {
            none,
            Digital,
            Analog,
            Cloud
        }


        /// <summary>
        /// One emergency trigger: the board and slot it goes to, the input it watches, and the
        /// sampling figures, which are sent to the board unchanged as integers.
        /// </summary>
        public class Emergency
        {

            public Arduino.Boards Board { get; set; }
            public EmergencyMode Mode { get;  set; } = EmergencyMode.none;
            public byte Index { get; set; }
            public byte Input { get; set; }
            public int SampleTimeSpan { get; set; }
            public int SampleTriggeringNumber { get; set; }
            public int TriggeringValue { get; set; }

            /// <summary>
            /// Pipe-separated in the order board, index, mode, input, sample time span, sample
            /// triggering number, triggering value, for example "master|2|Digital|5|100|3|1".
            /// </summary>
            public override string ToString()
            {
                string s = "";
                s = Board.ToString() +"|"+Index.ToString()+"|"+Mode.ToString()+"|"+
                    Input.ToString()+"|"+SampleTimeSpan.ToString()+"|"+SampleTriggeringNumber.ToString()+"|"+
                    TriggeringValue.ToString();
                return s;
            }


            public Emergency(
                Arduino.Boards board,
                byte index,
                EmergencyMode mode,
                byte input,
                int sampleTimeSpan,
                int sampleTriggeringNumber,
                int triggeringValue)
            {
                this.Board = board;
                this.Index = index;
                this.Mode = mode;
                this.Input = input;
                this.SampleTimeSpan = sampleTimeSpan;
                this.SampleTriggeringNumber = sampleTriggeringNumber;
                this.TriggeringValue = triggeringValue;
            }
        }
        public List<Emergency> Emergency_List = new List<Emergency>();

        public int EmergencyShutterTimeout { get; set; }


        /// <summary>
        /// Builds the saveEmergency command from the index, the mode name in upper case (for
        /// example DIGITAL), the input, the sample time span, the triggering number and the
        /// triggering value. Master and clamshell give the same text. A board that is none of the
        /// three gives an empty string.
        /// </summary>
        public string Get_Command(Emergency em)
        {
         
            string command = "";
            if (em.Board == Arduino.Boards.master)
            {
                command =
               Arduino.Command_ToString(Arduino.Commands.saveEmergency,
               Convert.ToString(em.Index),
               em.Mode.ToString().ToUpper(),
               Convert.ToString(em.Input),
               Convert.ToString(em.SampleTimeSpan),
               Convert.ToString(em.SampleTriggeringNumber),
               Convert.ToString(em.TriggeringValue));
            }
            // The slave form differs only in the input, which gets a leading minus sign, so input
            // 5 is sent as "-5".
            if (em.Board == Arduino.Boards.slave)
            {
                command =
               Arduino.Command_ToString(Arduino.Commands.saveEmergency,
               Convert.ToString(em.Index),
               em.Mode.ToString().ToUpper(),
               "-"+Convert.ToString(em.Input),
               Convert.ToString(em.SampleTimeSpan),
               Convert.ToString(em.SampleTriggeringNumber),
               Convert.ToString(em.TriggeringValue));
            }
            if (em.Board == Arduino.Boards.clamshell)
            {
                command =
               Arduino.Command_ToString(Arduino.Commands.saveEmergency,
               Convert.ToString(em.Index),
               em.Mode.ToString().ToUpper(),
               Convert.ToString(em.Input),
               Convert.ToString(em.SampleTimeSpan),
               Convert.ToString(em.SampleTriggeringNumber),
               Convert.ToString(em.TriggeringValue));
             }
          
            return command;
        }

        /// <summary>
        /// Records the trigger before sending it, so it is in Emergency_List whatever execute does.
        /// The 100 ms wait afterwards spaces consecutive calls at least that far apart.
        /// </summary>
        private void Set_Em(Arduino arduino, Arduino.Boards board, byte index, EmergencyMode mode, byte input, int sampleTimeSpan,
             int sampleTriggeringNumber, int triggeringValue)
        {
            Emergency em1 = new Emergency(board, index, mode, input, sampleTimeSpan,  sampleTriggeringNumber, triggeringValue);
            this.Emergency_List.Add(em1);
            string command = this.Get_Command(em1);
            arduino.execute(arduino.arduinodevice, board, command);
            System.Threading.Thread.Sleep(100);
        }

       /// <summary>
       /// The input enum value is cast to byte and sent as that number. The overload chosen sets
       /// the mode, which is Digital here.
       /// </summary>
       public void Set_Emergency(Arduino arduino, Arduino.Boards board, byte index, Arduino.pins_Input_Digital input, int sampleTimeSpan, 
             int sampleTriggeringNumber, int triggeringValue)
        {
            this.Set_Em(arduino, board, index, EmergencyMode.Digital, (byte)input, sampleTimeSpan, sampleTriggeringNumber, triggeringValue);
        }

        public void Set_Emergency(Arduino arduino, Arduino.Boards board, byte index, Arduino.pins_Input_Analog input, int sampleTimeSpan,
             int sampleTriggeringNumber, int triggeringValue)
        {
            this.Set_Em(arduino, board, index, EmergencyMode.Analog, (byte)input, sampleTimeSpan, sampleTriggeringNumber, triggeringValue);
        }

        public void Set_Emergency(Arduino arduino, Arduino.Boards board, byte index, Arduino.pins_Input_Clouds input, int sampleTimeSpan,
             int sampleTriggeringNumber, int triggeringValue)
        {
            this.Set_Em(arduino, board, index, EmergencyMode.Cloud, (byte)input, sampleTimeSpan, sampleTriggeringNumber, triggeringValue);
        }
    }
}
