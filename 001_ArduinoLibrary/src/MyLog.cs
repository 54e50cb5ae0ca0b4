/*
 * Keeps the latest log lines in memory and copies them to the log files.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace ArduinoLibrary
{
    public class MyLog
    {
        public int maxLength = 50;
        public List<string> log = new List<string>();
        public void Add(string s, Arduino.command_error_status error)
        {
            string now = DateTime.Now.ToString();
            s = now + " | " + s;

            // Error entries also go to the error log. Any entry containing "getstatus" in any
            // case, which includes getLocalStatus, is left out of the command log file but still
            // stored in memory.
            if (error != Arduino.command_error_status.no_Error)
            {
                s = s + " | " + error.ToString();
                Helper.WriteToLog(Helper.Log_FileName_Error, s);
            }
           
            if (!s.ToLower().Contains("getstatus"))
            {
                Helper.WriteToLog(Helper.Log_FileName_Command, s);
            }

            log.Add(s);
            // Only the newest maxLength entries are kept, and the oldest is dropped first.
            if (log.Count > maxLength)
            {
                log.RemoveAt(0);
            }
        }


        public int Count()
        {
            return log.Count();
        }

    }
}
