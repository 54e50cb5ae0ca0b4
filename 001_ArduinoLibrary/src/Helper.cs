/*
 * Shared utilities: file logging, parsing and format checks for the status text the boards send
 * back, number and bool formatting for commands, a combo-box filler and an IPv4 subnet enumerator.
 * Status text is nested, with boards separated by "#", sections within a board by ";" and values
 * within a section by ":". Get_Card_Status_Value calls Get_Card_Status_Section, which calls
 * Get_Card_Staus_Board. Each narrows one level and falls back to the wider string when that
 * level's separator is absent. CheckStatusFormat and CheckLocalStatusFormat use these lookups to
 * verify that each section holds the expected number of values.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.IO;
using System.Globalization;

namespace ArduinoLibrary
{
    public static class Helper
    {
        /// <summary>
        /// Log files go in the parent of the startup directory, not next to the executable.
        /// </summary>
        public static string appDirectory = Directory.GetParent(Application.StartupPath).FullName;
        public static string Log_FileName_Error = appDirectory + @"\Arduino_Error_Log.txt";
        public static string Log_FileName_Command = appDirectory + @"\Low_Level_Arduino_Command_Log.txt";

        /// <summary>
        /// Adds every value of the enum in declaration order and selects the first.
        /// </summary>
        public static void enumList(ref ComboBox combobox, Type enumType)
        {
            foreach (var item in Enum.GetValues(enumType))
            {
                combobox.Items.Add(item);
            }
            combobox.SelectedIndex = 0;
        }

        /// <summary>
        /// Appends one line and never throws: any I/O failure is swallowed, so a lost line leaves
        /// no sign. The message is written without a timestamp, so callers add their own.
        /// </summary>
        public static void WriteToLog(string LogName, string Message)
        {
            string now = DateTime.Now.ToString();
            try
            {

                if (!System.IO.File.Exists(LogName))
                {
                    System.IO.File.Create(LogName).Dispose();
                }


                FileInfo fi = new FileInfo(LogName);
                long fileSize = fi.Length;
                
                // A file that is empty or over 10485760 bytes (10 MiB) is replaced by a fresh one
                // that starts with a three-line header holding the current time. A file just
                // created has length 0, so the header is also written on first use.
                if (fileSize > 10485760 || fileSize == 0)
                {
                    System.IO.File.Delete(LogName);
                    System.IO.File.Create(LogName).Dispose();
                    System.IO.File.AppendAllText(LogName, "----" + Environment.NewLine);
                    System.IO.File.AppendAllText(LogName, now + " New Log" + Environment.NewLine);
                    System.IO.File.AppendAllText(LogName, "----" + Environment.NewLine);
                }
                System.IO.File.AppendAllText(LogName, Message + Environment.NewLine);
            }
            catch 
            { 

            }
        }


        /// <summary>
        /// Strips line breaks and the reply prefixes so only the "#", ";" and ":" structure
        /// remains. Replace removes every occurrence, not only a leading one.
        /// </summary>
        public static string RemoveGetStausCommand(string card_answer)
        {
            card_answer = card_answer.Replace("\r\n", "");
            card_answer = card_answer.Replace("getStatus|OK|", "");
            card_answer = card_answer.Replace("getLocalStatus|OK|", "");
            card_answer = card_answer.Replace("slave=", "");

            return card_answer;
        }


        public static String Get_Card_Staus_Board(String card_answer, Arduino.Boards board_id)
        {
            String s;



            card_answer = RemoveGetStausCommand(card_answer);

            // IndexOf > 0 means a "#" standing only at position 0 does not count, and the whole
            // answer is then kept as one board.
            if (card_answer.IndexOf("#") > 0)
            {
                String[] arr = card_answer.Split(new string[] { "#" }, StringSplitOptions.None);
                
                try
                {
                        // The board enum's numeric value is the position, so in "A#B#C" the value
                        // 1 selects "B". An index past the end is logged, and the whole answer is
                        // returned instead.
                        s = arr[((int)board_id)]; 
                }
                catch (Exception ex)
                {
                    s = card_answer;
                    Console.WriteLine("{0} GetBoard Exception caught.", ex);
                    WriteToLog(Log_FileName_Error, DateTime.Now.ToString() + " | Wrong Board Id");
                    
                }
                


            }
            else
            {
                s = card_answer;
            }
            



            return s;

        }


        public static String Get_Card_Status_Section(String card_answer, Arduino.Boards board_id, Arduino.Sections section_id)
        {
            String s;
            String s2 = Get_Card_Staus_Board(card_answer, board_id);

            if (s2.IndexOf(";") > 0)
            {
                // Empty entries are dropped, so ";;" takes no position and the later sections
                // shift down by one.
                String[] arr = s2.Split(new String[] { ";" }, StringSplitOptions.RemoveEmptyEntries);

                try
                {
                    s = arr[(int)section_id];
                }
                catch(Exception ex)
                {
                    WriteToLog(Log_FileName_Error, DateTime.Now.ToString() + " | Wrong Section Id");
                    s = s2;
                    Console.WriteLine("{0} Exception caught.", ex);
                }
                
                


            }
            else
            {
                s = s2;
            }

            



            return s;

        }


        public static string Get_Card_Status_Value(String card_answer, Arduino.Boards board_id, Arduino.Sections section_id, 
            Arduino.Pins value_id)
        {
            String s;
            String s2 = Get_Card_Status_Section(card_answer, board_id, section_id);

            String[] arr = null;

            // A section with no ":" (a single value) is returned whole, whichever pin is asked
            // for.
            if (s2.IndexOf(":") > 0)
            {
                arr = s2.Split(new String[] { ":" }, StringSplitOptions.RemoveEmptyEntries);
                try
                {    
                    // Pin values are 1-based against the 0-based array, so in "0:1:0" pin value 2
                    // selects "1". A pin out of range returns the literal "Error", not the
                    // section.
                    s = arr[((int)value_id) - 1];
                }
                catch (Exception ex)
                {
                    WriteToLog(Log_FileName_Error, DateTime.Now.ToString() + " | Wrong Value Id");
                    s = s2;
                    Console.WriteLine("{0} Exception caught.", ex);

                    return "Error";
                }




            }

            else
            {
                s = s2;
            }

           


            return s;
        }

        /// <summary>
        /// Counts the values of one section, keeping empty ones, and compares the count with
        /// properValueCount. A section without ":" counts as 1. A mismatch is logged and gives
        /// false.
        /// </summary>
        public static bool CheckSection(String status, Arduino.Boards board, Arduino.Sections section_id, byte properValueCount)
        {
            string s = Get_Card_Status_Section(status, board, section_id);
            string[] sArr = s.Split(new string[] { ":" }, StringSplitOptions.None);

            bool Result = false;

            Result = sArr.Count() == properValueCount;

            if (!Result)
            {
                WriteToLog(Log_FileName_Error, DateTime.Now.ToString() + " | Bad status format | board: "
                    + board.ToString() + " - section: "+section_id.ToString());
                return false;
            }
            return Result;

        }

        /// <summary>
        /// Checks one board's part of the status. That part has no "#", so the lookups below take
        /// it whole as the board string.
        /// </summary>
        public static bool CheckLocalStatusFormat(string status, Arduino.Boards board)
        {
            string[] localStatusSections = status.Split(new string[] { ";" }, StringSplitOptions.None);

            bool Result = false;
            

            // A wrong number of sections is only logged, because the returned value comes from the
            // per-section checks below.
            Result = localStatusSections.Count() == 12;

            if (Result == false)
            {
                WriteToLog(Log_FileName_Error, DateTime.Now.ToString() + " | Bad status format board: "
                    + board.ToString() + " wrong sections count: "+localStatusSections.Count().ToString());
            }

            
            // These are the expected value counts per section. For the clamshell, digital inputs
            // are checked a second time against 10, and that result replaces the first. The check
            // against 8 still runs and may log a format error.
            bool Inputs_Digital = CheckSection(status, board, Arduino.Sections.inputs_Digital, 8);
            if (board == Arduino.Boards.clamshell)
            {
                Inputs_Digital = CheckSection(status, board, Arduino.Sections.inputs_Digital, 10);
            }            
            bool Inputs_Analog = CheckSection(status, board, Arduino.Sections.inputs_Analog, 3);
            bool Inputs_Encoder = CheckSection(status, board, Arduino.Sections.inputs_Encoder, 1);
            bool Inputs_Thermometers = CheckSection(status, board, Arduino.Sections.inputs_Thermometers, 9);
            bool Inputs_Thermometers2 = CheckSection(status, board, Arduino.Sections.inputs_Thermometers_Second_Value, 2);
            bool Clouds = CheckSection(status, board, Arduino.Sections.clouds, 1);
            bool VCC = CheckSection(status, board, Arduino.Sections.inputs_VCC, 1);
            bool Buttons = CheckSection(status, board, Arduino.Sections.buttons, 6);
            bool Relays = CheckSection(status, board, Arduino.Sections.relays, 9);
            bool Emergencys = CheckSection(status, board, Arduino.Sections.emergency, 1);
            bool LoopTime = CheckSection(status, board, Arduino.Sections.loop_Time, 1);
            bool FreshFlag = CheckSection(status, board, Arduino.Sections.fresh_flag, 1);


            return (Inputs_Digital && Inputs_Analog && Inputs_Encoder && Inputs_Thermometers && Inputs_Thermometers2 && Clouds &&
                VCC && Buttons && Relays && Emergencys && LoopTime && FreshFlag);


         


        }


        /// <summary>
        /// Checks the full status reply for one board. At least three "#" parts are needed, and
        /// each board reads its own fixed part: master 0, slave 1, clamshell 4.
        /// </summary>
        public static bool CheckStatusFormat(Arduino.Boards board, String status)
        {
            string[] boardStatuses = status.Split(new string[] { "#" }, StringSplitOptions.None);
           




            bool Result = boardStatuses.Count() >= 3;

            if (!Result)
            {
                return false;
                
            }



            try
            {

                bool Has_Slave = false;

                // The slave part is checked only when the complex board's inpD_Detect230 digital
                // input reads "1". "Error" or any other value counts as no slave.
                Has_Slave = Get_Card_Status_Value(status, Arduino.Boards.complex, Arduino.Sections.inputs_Digital,
                    Arduino.Pins.inpD_Detect230) == "1";



                switch (board)
                {
                    case Arduino.Boards.master:
                        return CheckLocalStatusFormat(boardStatuses[0], Arduino.Boards.master);
                    case Arduino.Boards.slave:
                        if (!Has_Slave)
                        {
                            return false;

                        }
                        else
                        {
                            return CheckLocalStatusFormat(boardStatuses[1], Arduino.Boards.slave);
                        }

                    case Arduino.Boards.clamshell:
                      // Part 4 needs at least five parts. With fewer, the index throws and the
                      // catch below returns false.
                      return CheckLocalStatusFormat(boardStatuses[4], Arduino.Boards.clamshell);

        

                    default:
                        return false;

                }
            }
            catch (Exception)
            {

                return false;
            }





        }

        /// <summary>
        /// Booleans go into commands as "1" or "0".
        /// </summary>
        public static string BStr(bool value)
        {
            if (value)
            {
                return "1";
            }
            else
            {
                return "0";
            }
        }

        /// <summary>
        /// Formats with the current culture, then replaces that culture's decimal separator with a
        /// dot. In a comma culture 2.5 first becomes "2,5" and then "2.5".
        /// </summary>
        public static string MyCstr(double value)
        {
            string decimalSeparator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            string s1 = Convert.ToString(value);

            s1 = s1.Replace(decimalSeparator, ".");

            return s1;
        }

        /// <summary>
        /// The host addresses of the subnet that this address and the mask give (network and broadcast addresses left out).
        /// </summary>
        public static System.Collections.Generic.IEnumerable<System.Net.IPAddress> GetAllAddresses(this System.Net.IPAddress address, System.Net.IPAddress mask)
        {
            uint ip = ToUInt(address.GetAddressBytes()), m = ToUInt(mask.GetAddressBytes());
            uint network = ip & m, broadcast = network | ~m;
            for (uint host = network + 1; host < broadcast; host++)
                yield return new System.Net.IPAddress(new byte[] { (byte)(host >> 24), (byte)(host >> 16), (byte)(host >> 8), (byte)host });
        }

        /// <summary>
        /// Reads the first four bytes, most significant first.
        /// </summary>
        private static uint ToUInt(byte[] b)
        {
            return ((uint)b[0] << 24) | ((uint)b[1] << 16) | ((uint)b[2] << 8) | b[3];
        }
    }
}
