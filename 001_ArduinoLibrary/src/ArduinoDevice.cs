/*
 * Holds the connection settings for one device and turns them into a display label. Text picks a
 * label format from communication_mode, and ToString returns that label. comPort_List_Get lists
 * the serial ports, for choosing com_port_name.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO.Ports;

namespace ArduinoLibrary
{
    /// <summary>
    /// This class is used to instantiate arduino devices
    /// </summary>
    public class ArduinoDevice
    {
        public string Text
        {
            get
            {
                // With mode none, no branch matches, so the label stays empty.
                string t = "";

                // Each mode is tested in turn, and at most one can match because the mode holds a
                // single value. For USB, the label is name, a space, then com_port_name.
                if (communication_mode == Communication_Mode_Enum.Ethernet)
                {
                    t = name + " IP: " + ip + "MAC: (" + mac + ")";
                }

                if (communication_mode == Communication_Mode_Enum.USB)
                {
                    t = name + " " + com_port_name ;
                }

                if (communication_mode == Communication_Mode_Enum.ClamshellSimulator)
                {
                    t = name + " Clamshell Simulator mode";
                }

                if (communication_mode == Communication_Mode_Enum.RollOffRoofSimulator)
                {
                    t = name + " RollOffRoof Simulator mode";
                }

                if (communication_mode == Communication_Mode_Enum.DomeSimulator)
                {
                    t = name + " Dome Simulator mode";
                }

                return t;

            }
        }

        public override string ToString()
        {
            return Text;
        }


        public static string[] comPort_List_Get
        {
            get
            {
                // Queries the serial ports known to the system again on every read.
                return SerialPort.GetPortNames();
            }
        }


        //Communication_Mode
        public enum Communication_Mode_Enum { none, Ethernet, USB, ClamshellSimulator, RollOffRoofSimulator, DomeSimulator };
        /// <summary>
        /// A new device starts as none, so its Text is empty until a mode is assigned.
        /// </summary>
        public Communication_Mode_Enum communication_mode { get; set; } = Communication_Mode_Enum.none;


        //ethernet
        public string ip { get; set; } = "192.168.1.120";
        public string mac { get; set; } = "DA3949D4FC3C";
        public string password { get; set; } = "default";


        //general
        public string name { get; set; } = "mivevia";

        //usb
        public string com_port_name { get; set; } = "COM1";

        //other
        public string responce { get; set; } = device_responce;

        //the responce to the PING test
        static private string device_responce = "SD_ROLLOFF";

        /// <summary>
        /// This is a public field, unlike the auto-properties around it.
        /// </summary>
        public string DLLVersion = "6.1";
        

        public ArduinoDevice()
        {
        }


    }
}
