/*
 * Opens a DCM device, switches it into firmware update mode (or rotary firmware update mode over
 * serial or RF) according to the command-line arguments, then saves the device's COM port number
 * to portcom.txt and closes the device. Each library call reports failure through the single
 * uError variable passed by ref. A failed open, or a nonzero uError after an update call, ends the
 * program with exit code 1.
 */
using System;
using System.IO;
using DCMlib_v3_0;

namespace update_act
{
    class Program
    {
        public static int Main(string[] args)
        {
            DCMClass_v3_0 dcm = new DCMClass_v3_0();            
            uint uError = 0;
            if (dcm.OpenDevice(ref uError))
            {
                StreamWriter portw;
                Console.Write("DCM device found.");
                Console.WriteLine("Entring update mode");
                // Any first argument other than "rotary", or "rotary" alone, skips both update
                // calls yet still goes on to write the port file.
                if(args.Length != 0)
                {
                    if (args[0] == "rotary" && args.Length > 1)
                    {
                        // With args[0] "rotary" and a second argument, any value other than
                        // "serial" or "rf" calls neither method and leaves uError at 0, so it
                        // reports success.
                        if (args[1] == "serial")
                            dcm.UpdateRotaryFirmwareSerial(ref uError);
                        if (args[1] == "rf")
                            dcm.UpdateRotaryFirmwareRF(ref uError);
                        if (uError > 0)
                        {
                            Console.WriteLine("Error entring rotary update mode");
                            return 1;
                        }
                        else
                            Console.WriteLine("Rotary update mode activeted");
                    }
                }
                else
                {
                    // With no arguments at all, only the main firmware update mode is requested.
                    dcm.UpdateFirmware(ref uError);
                    if (uError > 0)
                    {
                        Console.WriteLine("Error entring update mode");
                        return 1;
                    }
                    else
                        Console.WriteLine("Update mode activeted");
                }
                Console.WriteLine("Reading COM port number.");
                string port = dcm.GetPortCom(ref uError);
                // A failed port read only prints a message: no file is written, the device is
                // still closed and the exit code stays 0.
                if (uError == 0)
                {
                    // Passing false makes each run overwrite portcom.txt in the working directory
                    // rather than append to it.
                    portw = new StreamWriter("portcom.txt", false);
                    portw.Write(port);
                    portw.Flush();
                    portw.Close();
                }
                else
                    Console.WriteLine(" FT_GetComPortNumber FAILED!");
                // The error reported by CloseDevice is never checked, so it cannot change the exit
                // code.
                dcm.CloseDevice(ref uError);
            }
            else
            {
                Console.WriteLine("Error: Can't find connected DCM devices");
                return 1;

            }
            return 0;
        }
    }
}
