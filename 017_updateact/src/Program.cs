/*
 * Puts a connected DCM device into firmware update mode, then saves its COM port number to
 * portcom.txt. One retval variable carries each library call's status in turn, and a nonzero value
 * after an update request exits with code 1. No arguments target the main firmware, while "rotary
 * serial" or "rotary rf" target the rotary firmware over that link.
 */
using System;
using System.IO;

namespace update_act
{
	class Program
	{
		public static int Main(string[] args)
		{
			DCMlib_3_51.DCMClass_3_51 dcm_class;
			uint	retval;
			dcm_class = new DCMlib_3_51.DCMClass_3_51();
			retval = 0;
			
			if (dcm_class.OpenDevice(ref retval))
			{
				Console.Write("DCM device found.");
				Console.WriteLine("Entring update mode");
                // Any first argument other than rotary skips every update call but still reads and
                // saves the port.
                if (args.Length > 0)
                {
                    if (args[0] == "rotary")
                    {
                        if (args.Length > 1 && args[1] == "serial")
                        {
                            dcm_class.UpdateRotaryFirmwareSerial(ref retval);
                        }
                        if (args.Length > 1 && args[1] == "rf")
                        {
                            dcm_class.UpdateRotaryFirmwareRF(ref retval);
                        }
                        // With rotary but no serial or rf second argument, no update is requested
                        // and retval still holds what OpenDevice left.
                        if (retval > 0)
                        {
                            Console.WriteLine("Error entring rotary update mode");
                            return 1;
                        }
                        else
                        {
                            Console.WriteLine("Rotary update mode activeted");
                        }
                    }
                }
                else
                {
                    dcm_class.UpdateFirmware(ref retval);
                    if (retval > 0)
                    {
                        Console.WriteLine("Error entring update mode");
                        return 1;
                    }
                    else
                    {
                        Console.WriteLine("Update mode activeted");
                    }
                }
				Console.WriteLine("Reading COM port number.");
				
				string port = dcm_class.GetPortCom(ref retval);

				if (retval == 0x00000000) 	/*!! OK !!*/
				{
					// False overwrites the file, so it holds only the latest port.
					StreamWriter sw = new StreamWriter("portcom.txt", false);
					sw.Write(port);
					sw.Flush();
					sw.Close();
				}
				else
				{
					Console.WriteLine(" FT_GetComPortNumber FAILED!");
				}
				// Reached whether or not the port read succeeded, and its status is not checked.
				dcm_class.CloseDevice(ref retval);
			}
			
			/* if DCM not found */
			else
			{
				Console.WriteLine("Error: Can't find connected DCM devices");
				return 1;
			}
			return 0;
		}
	}
}
