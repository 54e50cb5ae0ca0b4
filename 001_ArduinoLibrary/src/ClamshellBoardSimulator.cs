/*
 * Simulates a clamshell dome controller card. execute parses a text command, changes relay and
 * shutter state, and returns the command with "|OK|" and any payload, or "ERR". Only a getStatus
 * command advances time: CalculateCardState first turns the relays into shutter directions, moves
 * each of the three shutter positions one step, sets the limit and home inputs and the cloud flag,
 * and lets the thermostats act. getStatusLine then samples the temperature simulators and
 * serialises every port array. Relays, InpD, positions and directions are shared by all three
 * methods, so shutter motion from a command appears only on the next status poll.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace ArduinoLibrary
{
    public class ClamshellBoardSimulator
    {
        /// <summary>
        /// Motion states for the shutters and the dome; stopped is 0, so a field of this type left
        /// at its default reads stopped.
        /// </summary>
        enum directions
        {
            stopped = 0,
            Open,
            Close,
            CW,
            CCW
        };

        //Change this line if you want to change the firmware version of the simulator
        private string firmware_version = "5.6";
        

        //************ Arduino Port variables ***************
        //Inputs and outputs exposed as variables to allow user changes for simulation purpose
        //All the positions are in the value X*10 in order to avoid floating point usage
        //Especial case: Themperatures and Resistance values are bypassed and won't be multiplied

        private bool[] InpD = new bool[10] { true, true, true, true, true, true, true, true, true, true };
        /// <summary>
        /// Three analog inputs printed through Helper.MyCstr in the second status field; no
        /// clamshell step writes them, so they keep these start values.
        /// </summary>
        private double[] InpA = new double[3] { 00, 6.0, 00};
        /// <summary>
        /// In this class the encoder value is only printed; shutter motion does not change it.
        /// </summary>
        private int Enc = 32000; // This should be off range
        // The encoder range setEncoderARange stores, centred on 32000 like the other boards.
        private int Enc_Min = 0;
        private int Enc_Max = 64000;
        /// <summary>
        /// Nine temperature slots that read 999.9 until the first getStatusLine call overwrites
        /// them with samples; CalculateCardState compares slots 8 and 3 for the cloud flag.
        /// </summary>
        private double[] Themperatures = new double[9] { 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9 };
        private double[] OtherInstruments = new double[2] { 999.9, 999.9 };
        /// <summary>
        /// Starts false, but the first getStatus sets it true: every slot still holds 999.9, and a
        /// difference of 0 is not below the default index of -25.
        /// </summary>
        private bool Clouds = false;
        private double Vcc = 5.00;
        private bool[] Buttons = new bool[6] { true, true, true, true, true, true };
        /// <summary>
        /// Nine relays, all off at start; relay N in a switch command lands at index N-1. Index 0
        /// drives every opening shutter and index 1 every closing one, while indices 7, 6 and 8
        /// select shutters 1, 2 and 3.
        /// </summary>
        private bool[] Relays = new bool[9];
        /// <summary>
        /// Emergency code printed in the status line; only clearEmergencys writes it, setting it
        /// back to 0.
        /// </summary>
        private int Emergency = 00;
        private int LoopTime = 120; //must be multiplied by 10, then LoopTime=120 - ms per each loop
        private bool FreshFlag = false;
        /// <summary>
        /// Each shutter's motion; moveClamshell and stopClamshell set these directly, and
        /// CalculateCardState also derives them from the relays on every poll.
        /// </summary>
        directions directionShutter1 = directions.stopped;
        directions directionShutter2 = directions.stopped;
        directions directionShutter3 = directions.stopped;
        /// <summary>
        /// Travel steps from 0 (home) up to 90 (open), one step per getStatus while the shutter
        /// moves.
        /// </summary>
        int positionShutter1 = 0;
        int positionShutter2 = 0;
        int positionShutter3 = 0;

        directions directionDome = directions.stopped;


        //************ Simulation variables ***************
        private int loopCounter = 0;
        //loops counter
        // init temperatures
        private thSimulator th0 = new thSimulator(20, 6, 0.1);
        /// <summary>
        /// Samples are taken only in getStatusLine: one Th() call each from th0 to th8 fills the
        /// nine temperature slots, and th9 and th10 fill OtherInstruments.
        /// </summary>
        private thSimulator th1 = new thSimulator(20, 7, 0.1);
        private thSimulator th2 = new thSimulator(20, 6, 0.1);
        private thSimulator th3 = new thSimulator(20, 10, 0.1);
        private thSimulator th4 = new thSimulator(20, 10, 0.1);
        private thSimulator th5 = new thSimulator(20, 10, 0.1);
        private thSimulator th6 = new thSimulator(20, 10, 0.1);
        private thSimulator th7 = new thSimulator(20, 10, 0.1);
        private thSimulator th8 = new thSimulator(-5, 10, 0.3);
        private thSimulator th9 = new thSimulator(1000, 5, 0.05);
        private thSimulator th10 = new thSimulator(95, 5, 0.1);

        // cloud sensor at
        private double cloudSensorIndex = -25.0;
        /// <summary>
        /// Receives the temperatures and relays on every CalculateCardState and sees every command
        /// in execute, where a non-null reply from it replaces the card's own.
        /// </summary>
        private SimulatedThermostats thermostats = new SimulatedThermostats();


        //This function builds the status line from the simulated Arduino variables
        public string getStatusLine()
        {
            //loops counter
            loopCounter++;
            // Counts status lines and wraps: after 1000, the next increment gives 1001, which
            // resets it to 0.
            if (loopCounter > 1000) { loopCounter = 0; }


            //Read Themperatures

            Themperatures[0] = th0.Th();
            // Sampled here, after CalculateCardState has run in a getStatus, so the cloud flag in
            // a reply is based on the previous poll's temperatures.
            Themperatures[1] = th1.Th();
            Themperatures[2] = th2.Th();
            Themperatures[3] = th3.Th();
            Themperatures[4] = th4.Th();
            Themperatures[5] = th5.Th();
            Themperatures[6] = th6.Th();
            Themperatures[7] = th7.Th();
            Themperatures[8] = th8.Th();

            OtherInstruments[0] = th9.Th();
            OtherInstruments[1] = th10.Th();

            //put the variables into the status string
            string l = "";
            // One string per status field; each ends in ';' except the fresh flag, which closes
            // the line.
            string InpDs;
            string InpAs;
            string Encs;
            string T;
            string OIs;
            string Cs;
            string Vccs;
            string Bs;
            string Rs;
            string Es;
            string LTs;
            string Fs;
            // Items within an array are joined with ':'. A colon follows every item and the last
            // one is removed after the loop.
            foreach (bool sb in InpD)
            {
                l = l + Helper.BStr(sb) + ":";
            }
            // Drops the trailing ':'; the arrays are fixed and never empty, so there is always a
            // colon to remove.
            l = l.Remove(l.Length - 1);
            InpDs = l + ";";
            l = "";
            foreach (double db in InpA)
            {
                l = l + Helper.MyCstr(db) + ":";
            }
            l = l.Remove(l.Length - 1);
            InpAs = l + ";";
            Encs = Enc.ToString() + ";";
            l = "";
            foreach (double db in Themperatures)
            {
                l = l + Helper.MyCstr(db) + ":";
            }
            l = l.Remove(l.Length - 1);
            T = l + ";";
            l = "";
            foreach (double db in OtherInstruments)
            {
                l = l + Helper.MyCstr(db) + ":";
            }
            l = l.Remove(l.Length - 1);
            OIs = l + ";";
            Cs = Helper.BStr(Clouds) + ";";
            // Vcc goes through plain ToString, while the analog and temperature fields go through
            // Helper.MyCstr.
            Vccs = Vcc.ToString() + ";";
            l = "";
            foreach (bool db in Buttons)
            {
                l = l + Helper.BStr(db) + ":";
            }
            l = l.Remove(l.Length - 1);
            Bs = l + ";";
            l = "";
            foreach (bool db in Relays)
            {
                l = l + Helper.BStr(db) + ":";
            }
            l = l.Remove(l.Length - 1);
            Rs = l + ";";
            Es = Emergency.ToString() + ";";
            LTs = LoopTime.ToString() + ";";
            Fs = Helper.BStr(FreshFlag);
            // Field order is digital inputs, analog inputs, encoder, temperatures, other
            // instruments, clouds, Vcc, buttons, relays, emergency, loop time and fresh flag. For
            // example, the relay field holds nine items separated by eight colons.
            string a = InpDs + InpAs + Encs + T + OIs + Cs + Vccs + Bs + Rs + Es + LTs + Fs;
            return a;
        }

        /// <summary>
        /// Advances the simulated card by one step; it is called only from the getStatus branch of
        /// execute, so a moving shutter travels exactly one unit per status poll.
        /// </summary>
        private void CalculateCardState()
        {
            // Number of steps from home to fully open: an opening shutter starting at 0 needs 90
            // polls to reach this and trip its open-limit input.
            int range = 90;

            //Update the shutter1 direction based on the relays value
            if (Relays[0] == true & Relays[7] == true)
            {
                // Open is set when the common open relay and this shutter's selector are both on.
                // The Close test runs after it, so if both common relays are on together with the
                // selector, Close wins.
                directionShutter1 = directions.Open;
            }
            if (Relays[1] == true & Relays[7] == true)
            {
                directionShutter1 = directions.Close;
            }
            if (Relays[0] == false & Relays[1] == false & Relays[7] == false)
            {
                // A shutter counts as stopped only when both common relays and its selector are
                // all off; any other mix keeps the previous direction.
                directionShutter1 = directions.stopped;
            }
            //Update the shutter2 direction based on the relays value
            if (Relays[0] == true & Relays[6] == true)
            {
                directionShutter2 = directions.Open;
            }
            if (Relays[1] == true & Relays[6] == true)
            {
                directionShutter2 = directions.Close;
            }
            if (Relays[0] == false & Relays[1] == false & Relays[6] == false)
            {
                directionShutter2 = directions.stopped;
            }
            //Update the shutter3 direction based on the relays value
            if (Relays[0] == true & Relays[8] == true)
            {
                directionShutter3 = directions.Open;
            }
            if (Relays[1] == true & Relays[8] == true)
            {
                directionShutter3 = directions.Close;
            }
            if (Relays[0] == false & Relays[1] == false & Relays[8] == false)
            {
                directionShutter3 = directions.stopped;
            }
            //Calculate the new shutter1,2 and 3 positions
            if (directionShutter1 == directions.Open)
            {
                // Positions move by direction rather than by relays, so a direction set by
                // moveClamshell moves the shutter in this same step.
                positionShutter1++;
            }
            if (directionShutter1 == directions.Close)
            {
                positionShutter1--;
            }
            if (directionShutter2 == directions.Open)
            {
                positionShutter2++;
            }
            if (directionShutter2 == directions.Close)
            {
                positionShutter2--;
            }
            if (directionShutter3 == directions.Open)
            {
                positionShutter3++;
            }
            if (directionShutter3 == directions.Close)
            {
                positionShutter3--;
            }
            //Update shutter 1 sensors based on conditions

            if (positionShutter1 >= range & directionShutter1 != directions.stopped)
            {
                // Open limit: clamp to 90, stop, drop the common relays and this shutter's
                // selector, and pull its open-limit input (InpD[3] for shutter 1) low.
                positionShutter1 = range;
                directionShutter1 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[7] = false;
                InpD[3] = false;
            }
            if (positionShutter1 <= 0 & directionShutter1 != directions.stopped)
            {
                // Closed limit, same pattern using InpD[4]. Clearing common relays 0 and 1 also
                // removes them from any other shutter that was using them.
                positionShutter1 = 0;
                directionShutter1 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[7] = false;
                InpD[4] = false;
            }
            if (positionShutter1 > 0 & positionShutter1 < range)
            {
                // Between the limits both sensors read true, so the limit inputs are active-low:
                // false only at the end the shutter has reached.
                InpD[3] = true;
                InpD[4] = true;
            }

            //Update shutter 2 sensors based on conditions

            if (positionShutter2 >= range & directionShutter2 != directions.stopped)
            {
                // Shutter 2 uses InpD[9] at the open limit and InpD[8] at home.
                positionShutter2 = range;
                directionShutter2 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[6] = false;
                InpD[9] = false;
            }
            if (positionShutter2 <= 0 & directionShutter2 != directions.stopped)
            {
                positionShutter2 = 0;
                directionShutter2 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[6] = false;
                InpD[8] = false;
            }
            if (positionShutter2 > 0 & positionShutter2 < range)
            {
                InpD[8] = true;
                InpD[9] = true;
            }


            //Update shutter 3 sensors based on conditions

            if (positionShutter3 >= range & directionShutter3 != directions.stopped)
            {
                // Shutter 3 uses InpD[2] at the open limit and InpD[1] at home.
                positionShutter3 = range;
                directionShutter3 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[8] = false;
                InpD[2] = false;
            }
            if (positionShutter3 <= 0 & directionShutter3 != directions.stopped)
            {
                positionShutter3 = 0;
                directionShutter3 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                Relays[8] = false;
                InpD[1] = false;
            }
            if (positionShutter3 > 0 & positionShutter3 < range)
            {
                InpD[2] = true;
                InpD[1] = true;
            }


            //Update HomeSignal1
            if (positionShutter1 <= 0 & directionShutter1 == directions.stopped)
            {
                // Keeps the home input low while a shutter rests at 0. The limit block above
                // clears it only on the step a moving shutter arrives, so this also covers the
                // start, when all shutters sit at 0 and stopped.
                InpD[4] = false;
            }
            //Update HomeSignal2
            if (positionShutter2 <= 0 & directionShutter2 == directions.stopped)
            {
                InpD[8] = false;
            }
            //Update HomeSignal3
            if (positionShutter3 <= 0 & directionShutter3 == directions.stopped)
            {
                InpD[1] = false;
            }

            #region ege transformation
            //Update Clouds
            double diff = Themperatures[8] - Themperatures[3];
            // With the default index of -25, a sky reading of -5 against an ambient 20 gives -25,
            // which is not below the index, so Clouds is true. A reading of -6 against 20 gives
            // -26, and Clouds turns false.
            if (diff < cloudSensorIndex)
            {
                Clouds = false;
            }
            else
            {
                Clouds = true;
            }
            #endregion
            // Runs last, after the clamshell logic has set the relays, so the thermostats work on
            // this step's relay states.
            thermostats.Apply(Themperatures, Relays);
        }

        //this function receives a command in the command line like format, then execute it
        //and returns a response line
        public string execute(string command)
        {

            // Stays ERR when no branch matches. The branches are independent ifs rather than
            // else-ifs, so every test runs and the last match sets the reply.
            string response = "ERR";

            char[] paramsep = { '=', ',', ':' };
            // Splits on '=', ',' and ':', so a command such as NAME=OPEN,2 yields the tokens NAME,
            // OPEN and 2. Only the first token selects the branch, compared case-insensitively.
            string[] tokens = command.Split(paramsep);
            string command_tmp = tokens[0];
            // Holds up to ten tokens, with unused slots left null; a command that splits into more
            // than ten tokens throws IndexOutOfRangeException in the copy below.
            string[] param = new string[10];
            int i = 0;
            foreach (string s in tokens)
            {
                param[i] = s;
                i++;
            }

            //GETSTATUS
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.getStatus).ToLower())
            {
                // State is advanced before the line is built, so the reply already shows this
                // poll's positions and limit inputs.
                CalculateCardState();
                response = Arduino.Command_ToString(Arduino.Commands.getStatus) + "|OK|" + getStatusLine();
            }

            //GETFIRMWAREVERSION
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion).ToLower())
            {
                // Replies to the query commands echo the canonical name from
                // Arduino.Command_ToString, while most other replies echo the raw command text.
                response = Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion) + "|OK|" + firmware_version;
            }

            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.clearEmergencys).ToLower())
            {
                // Resets the emergency code that the status line reports; this needs no parameter.
                Emergency = 0;
                response = command + "|OK|";
            }

            //GETMODE
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.getMode).ToLower())
            {
                response = Arduino.Command_ToString(Arduino.Commands.getMode) + "|OK|CLAMSHELL";
            }

            //STOPCLAMSHELL
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopClamshell).ToLower())
            {
                //apagar todos los reles
                Relays[0] = false;
                // Drops both common relays and all three selectors and stops every shutter.
                // Positions keep their values, so the next move resumes from where each shutter
                // stood.
                Relays[1] = false;
                Relays[6] = false;
                Relays[7] = false;
                Relays[8] = false;
                directionShutter1 = directions.stopped;
                directionShutter2 = directions.stopped;
                directionShutter3 = directions.stopped;
                response = Arduino.Command_ToString(Arduino.Commands.stopClamshell) + "|OK|";
            }

            //STOPDOME
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopDome).ToLower())
            {
                //apagar todos los reles
                Relays[0] = false;
                // Clears only the two common relays and the dome direction; the selector relays
                // and shutter directions are left as they were.
                Relays[1] = false;
                directionDome = directions.stopped;
                response = Arduino.Command_ToString(Arduino.Commands.stopDome) + "|OK|";
            }

            //More complicated commands =Xx,..
            if (tokens.Length > 1)
            {
                //SWITCHONRELAY
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOnRelay).ToLower())
                {
                    // Relay numbers are 1-based: a parameter of 1 sets index 0, while 0 or
                    // anything above 9 throws IndexOutOfRangeException, and a non-number throws
                    // from Convert.ToInt16. These branches run only when the command has a
                    // parameter, so a bare name falls through to ERR.
                    Relays[Convert.ToInt16(param[1]) - 1] = true;
                    response = command + "|OK|";
                }
                //SWITCHOFFRELAY
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOffRelay).ToLower())
                {
                    Relays[Convert.ToInt16(param[1]) - 1] = false;
                    response = command + "|OK|";
                }
                //MOVECLAMSHELL
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.moveClamshell).ToLower())
                {
                    //Config
                    if (param[1].ToUpper().Contains("OPEN") & param[2].Contains("1"))
                    {
                        // The second parameter is matched with Contains, so 2 selects shutter 2
                        // and a value such as 12 matches both shutters 1 and 2. Because & does not
                        // short-circuit, param[2] is read even when OPEN is absent, so a command
                        // with no second parameter throws NullReferenceException here.
                        directionShutter1 = directions.Open;
                        Relays[0] = true;
                        Relays[7] = true;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("CLOSE") & param[2].Contains("1"))
                    {
                        directionShutter1 = directions.Close;
                        Relays[1] = true;
                        Relays[7] = true;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("OPEN") & param[2].Contains("2"))
                    {
                        directionShutter2 = directions.Open;
                        Relays[0] = true;
                        Relays[6] = true;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("CLOSE") & param[2].Contains("2"))
                    {
                        directionShutter2 = directions.Close;
                        Relays[1] = true;
                        Relays[6] = true;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("OPEN") & param[2].Contains("3"))
                    {
                        directionShutter3 = directions.Open;
                        Relays[0] = true;
                        Relays[8] = true;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("CLOSE") & param[2].Contains("3"))
                    {
                        directionShutter3 = directions.Close;
                        Relays[1] = true;
                        Relays[8] = true;
                        response = command + "|OK|";
                    }
                }
                //SETCLOUDSENSORINDEX
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex).ToLower())
                {
                    cloudSensorIndex = Convert.ToDouble(param[1]);
                    response = command + "|OK|";
                }
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderARange).ToLower())
                {
                    // Stores a range centred on 32000: a parameter of 500 gives 31500 to 32500.
                    Enc_Max = 32000 + Convert.ToInt32(param[1]);
                    Enc_Min = 32000 - Convert.ToInt32(param[1]);
                    response = command + "|OK|";
                }
                //SETHOMESIGNALLOW
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setHomeSignalLow).ToLower())
                {
                    //Change the home state
                    response = command + "|OK|";
                }
                //SETENCODERATIMEOUT
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderATimeout).ToLower())
                {
                    //Change the encoder timeout
                    response = command + "|OK|";
                }
                //SETENCODERADEBOUNCE
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderADebounce).ToLower())
                {
                    //Change the encoder debounce
                    response = command + "|OK|";
                }
                //SETDOMEDELAY
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setDomeDelay).ToLower())
                {
                    //Change the dome delay
                    response = command + "|OK|";
                }
                //setOpenOnlyOnTelescopeAtHome
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnTelescopeAtHome).ToLower())
                {
                    //Change OpenOnlyOnTelescopeAtHome
                    response = command + "|OK|";
                }
                //SETOPENONLYONHOME
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnHome).ToLower())
                {
                    //Change CloseIfNotHome
                    response = command + "|OK|";
                }
                //SETETHWATCHDOG
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEthWatchdog).ToLower())
                {
                    //Change robotic dome timer
                    response = command + "|OK|";
                }
                //setemergencyshuttertimeout
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEmergencyShutterTimeout).ToLower())
                {
                    //Change shutter timeout
                    response = command + "|OK|";
                }
                //setlogging
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setLogging).ToLower())
                {
                    //Change logging flag
                    response = command + "|OK|";
                }
            }

            // Offers every command to the thermostats last. A null result keeps the reply chosen
            // above, and anything else replaces it, including a match made by this class.
            response = thermostats.Execute(command, tokens) ?? response;
            return response;
        }
    }
}
