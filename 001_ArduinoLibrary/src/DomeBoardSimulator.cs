/*
 * Routes each command string to one of two simulated boards and returns that board's reply.
 * Shutter commands and any command containing "slave=" go to the roof board, getStatus goes to
 * both and merges their replies, and every other command goes to the master board.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace ArduinoLibrary
{
    public class DomeBoardSimulator
    {   MasterBoardSimulator Master = new MasterBoardSimulator();
        RollOffRoofBoardSimulator Slave = new RollOffRoofBoardSimulator();
        public string execute(string command)
        {
          

            string res = "ERR";
            string res1="";
            string res2 = "";
            char[] del = new char[2]; del[0] = '='; del[1] = ',';
            // Splitting on '=' and ',' makes cmd the text before the first of them; for
            // "slave=getStatus" cmd is "slave", so the third branch strips the prefix and the roof
            // board alone gets "getStatus".
            string[] tokens = command.Split(del);
            string cmd = tokens[0];
            string[] command_Params = new string[10];
            int cnt = 0;
            foreach (var s in tokens)
            {
                command_Params[cnt] = s;
                cnt++;
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.moveShutter).ToLower())
            {
                res2 = Slave.execute(command);
                return res2;
            }
            else if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopShutter).ToLower())
            {
                res2 = Slave.execute(command);
                return res2;
            }
            else if (command.ToLower().Contains("slave="))
            {
                command = command.Replace("slave=", "");
                res2 = Slave.execute(command);
                return res2;
            }
            else
            {
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getStatus).ToLower())
                {
                    res1 = Master.execute(command);
                    res2 = Slave.execute(command);

                    // Both boards advance one step per poll. The roof board's reply loses its
                    // "getStatus|OK|" prefix, and the complex field "#1:0:0:c" is appended: slave
                    // online, c = 1 while the master calibrates.
                    return res1 + "#" + res2.Replace("getStatus|OK|", "") + "#1:0:0:" + (Master.Calibrating > 0 ? "1" : "0");
                }
                else
                {
                    res1 = Master.execute(command);
                    return res1;
                }
            }

          
        }
    }
}
