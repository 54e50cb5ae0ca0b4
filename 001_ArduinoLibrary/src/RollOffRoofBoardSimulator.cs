/*
 * Simulates a roll-off roof card that speaks the same text protocol: execute parses a command,
 * updates relays, directions and settings, and returns the command with "|OK|" and a payload, or
 * "ERR". A getStatus command first runs CalculateCardState, which turns shutter directions into
 * relay states and moves shutter 1 between home 0 and 100 and shutter 2 by its relays. The same
 * step sets the limit, home, light and rain inputs and the cloud flag, copies the clamped shutter
 * 1 position into the encoder value and lets the thermostats act; getStatusLine then samples the
 * temperature simulators and serialises all port arrays. Direction drives the relays here, so
 * moveShutter only sets a direction and the relays follow on the next poll.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace ArduinoLibrary
{
    public class RollOffRoofBoardSimulator
    {
        /// <summary>
        /// Adds unknown to the motion states; shutter 2 starts in it, and reset returns it there.
        /// </summary>
        enum directions
        {
            stopped = 0,
            Open,
            Close,
            CW,
            CCW,
            unknown
        };

        //Change this line if you want to change the firmware version of the simulator
        private string firmware_version = "5.6";


        //************ Arduino Port variables ***************
        //Inputs and outputs exposed as variables to allow user changes for simulation purpose
        //All the positions are in the value X*10 in order to avoid floating point usage
        //Especial case: Themperatures and Resistance values are bypassed and won't be multiplied

        private bool[] InpD = new bool[8] { true, true, true, true, true, true, true, true };
        /// <summary>
        /// InpA[0] is overwritten with the scaled rain sample on every poll, and InpA[1] drops to 0
        /// as shutter 2's home signal; otherwise InpA[1] keeps its start value of 6.0.
        /// </summary>
        private double[] InpA = new double[3] { 00, 6.0, 00 };
        /// <summary>
        /// Mirrors the clamped shutter 1 position after every CalculateCardState.
        /// </summary>
        private int Enc = 0; // This should be off range
        private int Enc_Min = 0; // This should be off range
        /// <summary>
        /// The start bounds of 0 to 360 contain the full 0 to 100 travel, so they clamp only at
        /// home; setEncoderARange replaces them with bounds centred on 32000.
        /// </summary>
        private int Enc_Max = 360; // This should be off range
        /// <summary>
        /// Nine temperature slots holding 999.9 until getStatusLine first samples them.
        /// </summary>
        private double[] Themperatures = new double[9] { 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9 };
        private double[] OtherInstruments = new double[2] { 999.9, 999.9 };
        private bool Clouds = false;
        private double Vcc = 5.00;
        private bool[] Buttons = new bool[6] { true, true, true, true, true, true };
        /// <summary>
        /// Relay N in a switch command is index N-1. Index 0 opens and index 1 closes shutter 1;
        /// index 6 opens and index 8 closes shutter 2.
        /// </summary>
        private bool[] Relays = new bool[9];
        private int Emergency = 00;
        private int LoopTime = 120; //must be multiplied by 10, then LoopTime=120 - ms per each loop
        private bool FreshFlag = false;
        /// <summary>
        /// Shutter 1's direction is the input to CalculateCardState and decides relays 0 and 1 on
        /// every poll.
        /// </summary>
        directions directionShutter1 = directions.stopped;
        /// <summary>
        /// Starts unknown, so shutter 2 drives no relay and its home signal is not reported until a
        /// stop command sets it to stopped.
        /// </summary>
        directions directionShutter2 = directions.unknown;
        /// <summary>
        /// Shutter 1 position, from 0 (home) to 100; positionShutter2 has no limit and follows
        /// relays 6 and 8.
        /// </summary>
        int positionShutter1 = 0;
        int positionShutter2 = 0;

        directions directionDome = directions.stopped;


        //************ Simulation variables ***************
        int loopCounter = 0;
        //loops counter
        // init temperatures
        thSimulator th0 = new thSimulator(20, 6, 0.1);
        /// <summary>
        /// th0 to th8 fill the temperatures and th9 and th10 the other instruments in
        /// getStatusLine; th11 and th12 are sampled only in CalculateCardState, for the light flag
        /// and the rain input.
        /// </summary>
        thSimulator th1 = new thSimulator(20, 7, 0.1);
        thSimulator th2 = new thSimulator(20, 6, 0.1);
        thSimulator th3 = new thSimulator(20, 10, 0.1);
        thSimulator th4 = new thSimulator(20, 10, 0.1);
        thSimulator th5 = new thSimulator(20, 10, 0.1);
        thSimulator th6 = new thSimulator(20, 10, 0.1);
        thSimulator th7 = new thSimulator(20, 10, 0.1);
        thSimulator th8 = new thSimulator(-5, 10, 0.2);
        thSimulator th9 = new thSimulator(1000, 5, 0.05);
        thSimulator th10 = new thSimulator(95, 5, 0.1);
        thSimulator th11 = new thSimulator(0, 2, 0.5);
        thSimulator th12 = new thSimulator(12, 1, 0.8);

        // cloud sensor at
        double cloudSensorIndex = -25.0;
        SimulatedThermostats thermostats = new SimulatedThermostats();


        //This function builds the status line from the simulated Arduino variables
        public string getStatusLine()
        {
            //loops counter
            loopCounter++;
            // Wraps back to 0 once the count passes 1000.
            if (loopCounter > 1000) { loopCounter = 0; }


            //Read Themperatures

            Themperatures[0] = th0.Th();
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
            // The digital field has eight items, one per InpD entry; the other fields are built as
            // in the rest of the line.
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
            foreach (bool sb in InpD)
            {
                l = l + Helper.BStr(sb) + ":";
            }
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
            // Fields are joined with ';' and the line ends with the fresh flag, which reset sets
            // true.
            string a = InpDs + InpAs + Encs + T + OIs + Cs + Vccs + Bs + Rs + Es + LTs + Fs;
            return a;
        }

        /// <summary>
        /// Advances the roof by one step on each getStatus. Relays are derived from directions
        /// first and positions then move by the relays. A relay switched on at index 6 or 8 moves
        /// shutter 2 even without a move command, whereas indices 0 and 1 are rewritten from
        /// shutter 1's direction before they are read.
        /// </summary>
        private void CalculateCardState()
        {
            // Shutter 1 travels 100 steps, so an open from home reaches the open limit on the
            // hundredth poll.
            int range = 100;
            int home = 0;
            //Update the relays based on the shutter1 direction
            if (directionShutter1 == directions.Open)
            {
                // Each direction switches its own relay on and the opposite one off. The stop
                // case below clears both.
                Relays[0] = true;
                Relays[1] = false;
            }
            if (directionShutter1 == directions.Close)
            {
                Relays[1] = true;
                Relays[0] = false;
            }
            if (directionShutter1 == directions.stopped)
            {
                Relays[0] = false;
                Relays[1] = false;
            }
            //Update the relays based on the shutter2 direction
            if (directionShutter2 == directions.Open)
            {
                // For shutter 2, Relays[6] opens and Relays[8] closes. A stopped or unknown direction
                // leaves both as they are: relays 7 and 9 are also light and fan, switched by the card.
                Relays[6] = true;
            }
            // Close only ever sets index 8 and Open only index 6, and neither clears the other.
            // Once both have been requested, both relays can be on and the two steps cancel.
            if (directionShutter2 == directions.Close)
            {
                Relays[8] = true;
            }
            //Calculate the new shutter1 and 2 positions
            if (Relays[0] == true)
            {
                // If relays 0 and 1 were both on, the increment and decrement would cancel; the
                // direction cases above never leave both on.
                positionShutter1++;
            }
            if (Relays[1] == true)
            {
                positionShutter1--;
            }
            if (Relays[6] == true)
            {
                positionShutter2++;
            }
            if (Relays[8] == true)
            {
                positionShutter2--;
            }
            //Update shutter 1 sensors based on conditions

            if (positionShutter1 >= range & directionShutter1 != directions.stopped)
            {
                // Open limit: clamp to 100, stop and pull InpD[3] low. The shutter 1 sensors are
                // active-low: false at a limit, true between.
                positionShutter1 = range;
                directionShutter1 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                InpD[3] = false;
            }
            if (positionShutter1 <= home & directionShutter1 != directions.stopped)
            {
                // At home the direction stops and InpD[4] goes low; on the next poll the stopped
                // case keeps relays 0 and 1 off.
                positionShutter1 = home;
                directionShutter1 = directions.stopped;
                Relays[0] = false;
                Relays[1] = false;
                InpD[4] = false;
            }
            if (positionShutter1 > home & positionShutter1 < range)
            {
                InpD[3] = true;
                InpD[4] = true;
            }

            //Update HomeSignal1
            if (positionShutter1 <= home & directionShutter1 == directions.stopped)
            {
                // Holds the home input low while shutter 1 rests at home, including at start, when
                // it sits at 0 and is stopped.
                InpD[4] = false;
            }

            //Update HomeSignal2
            if (positionShutter2 <= home & directionShutter2 == directions.stopped)
            {
                // Shutter 2's home is signalled on an analog input. Because positionShutter2
                // starts at 0, the first stop command makes the input read 0 on the next poll.
                InpA[1] = 0;
            }


            //saturate the dome enc
            if (positionShutter1 <= Enc_Min)
            {
                // With the default bounds of 0 to 360, only this lower clamp can act, at home,
                // where it also clears relays 0 and 1 and stops the dome direction.
                positionShutter1 = Enc_Min;
                Relays[0] = false;
                Relays[1] = false;
                directionDome = directions.stopped;
            }
            if (positionShutter1 >= Enc_Max)
            {
                positionShutter1 = Enc_Max;
                Relays[0] = false;
                Relays[1] = false;
                directionDome = directions.stopped;
            }
            // The encoder value in the status line is shutter 1's clamped position, for example 37
            // after 37 opening polls from home.
            Enc = positionShutter1;

            #region ege transformation
            //Update Clouds
            double diff = Themperatures[8] - Themperatures[3];
            // Clouds is true unless slot 8 minus slot 3 falls below cloudSensorIndex. The slots
            // still hold the previous poll's samples, because getStatusLine samples after this
            // method.
            if (diff < cloudSensorIndex)
            {
                Clouds = false;
            }
            else
            {
                Clouds = true;
            }
            #endregion
            #region update ambient rain & light flag
            double lightresult = th11.Th();
            // The light input is true when the th11 sample exceeds 1.
            InpD[0] = lightresult > 1;
            // The th12 sample is scaled by a fixed divisor before being stored as analog input 0.
            double rainresult = th12.Th() / 255.75447570332477;
            InpA[0] = rainresult;
            #endregion
            // The thermostats see the relays after the roof logic has set them for this step.
            thermostats.Apply(Themperatures, Relays);
        }

        //this function receives a command in the command line like format, then execute it
        //and returns a response line
        public string execute(string command)
        {

            // Stays ERR unless a branch matches; every branch is a separate if, and the last match
            // wins.
            string response = "ERR";

            char[] paramsep = { '=', ',', ':' };
            // Tokens come from splitting on '=', ',' and ':'; the first token picks the command,
            // compared case-insensitively.
            string[] tokens = command.Split(paramsep);
            string command_tmp = tokens[0];
            // Holds up to ten tokens; more than ten throw IndexOutOfRangeException in the copy.
            // Unset slots stay null, which moveShutter tests.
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
                // Advances one step before serialising, so the reply shows this poll's position
                // and inputs.
                CalculateCardState();
                response = Arduino.Command_ToString(Arduino.Commands.getStatus) + "|OK|" + getStatusLine();
            }

            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.reset).ToLower())
            {
                // A reboot: the shutters stand, the relays drop, the stored settings stay and the
                // status reports the fresh start.
                directionShutter1 = directions.stopped;
                directionShutter2 = directions.unknown;
                Relays = new bool[9];
                FreshFlag = true;
                response = command + "|OK|";
            }

            //GETFIRMWAREVERSION
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion).ToLower())
            {
                response = Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion) + "|OK|" + firmware_version;
            }

            //GETMODE
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.getMode).ToLower())
            {
                // The mode text is fixed as SLAVE.
                response = Arduino.Command_ToString(Arduino.Commands.getMode) + "|OK|SLAVE";
            }

            //STOPSHUTTER
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopShutter).ToLower())
            {

                //apagar todos los reles
                Relays[0] = false;
                // Clears relays 0 and 1 and stops both shutters, which also takes shutter 2 out of
                // unknown; relays 6 and 8 keep their values.
                Relays[1] = false;
                directionShutter1 = directions.stopped;
                directionShutter2 = directions.stopped;

                response = Arduino.Command_ToString(Arduino.Commands.stopShutter) + "|OK|";
            }

            //STOPDOME
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopDome).ToLower())
            {


                //apagar todos los reles
                Relays[0] = false;
                Relays[1] = false;
                // Besides the dome direction, this also stops both shutters and drops relays 0 and
                // 1.
                directionDome = directions.stopped;
                directionShutter1 = directions.stopped;
                directionShutter2 = directions.stopped;

                response = Arduino.Command_ToString(Arduino.Commands.stopDome) + "|OK|";
            }

            //STOPSHUTTER
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopShutter).ToLower())
            {

                //apagar todos los reles
                Relays[0] = false;
                Relays[1] = false;
                directionShutter1 = directions.stopped;
                directionShutter2 = directions.stopped;

                response = Arduino.Command_ToString(Arduino.Commands.stopShutter) + "|OK|";
            }

            //CLEAREMERGENCYS
            if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.clearEmergencys).ToLower())
            {
                // Acknowledged without changing Emergency.
                response = command + "|OK|";
            }

            //More complicated commands =Xx,..
            if (tokens.Length > 1)
            {
                //SWITCHONRELAY
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOnRelay).ToLower())
                {
                    // Relay numbers are 1-based: a parameter of 1 sets index 0, while 0 or
                    // anything above 9 throws IndexOutOfRangeException. Indices 0 and 1 are
                    // overwritten from shutter 1's direction on the next poll. These branches are
                    // reached only when the command has a parameter, so a bare name returns ERR.
                    Relays[Convert.ToInt16(param[1]) - 1] = true;
                    response = command + "|OK|";
                }
                //SWITCHOFFRELAY
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOffRelay).ToLower())
                {
                    Relays[Convert.ToInt16(param[1]) - 1] = false;
                    response = command + "|OK|";
                }
                //SETENCODERARANGE
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderARange).ToLower())
                {
                    // The bounds become 32000 plus and minus the parameter, so 500 gives 31500 to
                    // 32500; Convert.ToInt16 throws OverflowException above 32767. The saturation
                    // step then clamps shutter 1 into these bounds on every poll.
                    Enc_Max = 32000 + Convert.ToInt16(param[1]);
                    Enc_Min = 32000 - Convert.ToInt16(param[1]);
                    response = command + "|OK|";
                }

                //MOVESHUTTER
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.moveShutter).ToLower())
                {
                    //Config
                    if (param[1].ToUpper().Contains("OPEN") & param[2] == null)
                    {
                        // All four cases set shutter 1 only, so a second parameter does not change
                        // the outcome. A first parameter with neither OPEN nor CLOSE leaves the
                        // reply as ERR.
                        directionShutter1 = directions.Open;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("CLOSE") & param[2] == null)
                    {
                        directionShutter1 = directions.Close;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("OPEN") & param[2] != null)
                    {
                        directionShutter1 = directions.Open;
                        response = command + "|OK|";
                    }
                    if (param[1].ToUpper().Contains("CLOSE") & param[2] != null)
                    {
                        directionShutter1 = directions.Close;
                        response = command + "|OK|";
                    }
                }
                //SETCLOUDSENSORINDEX
                if (command_tmp.ToLower() == Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex).ToLower())
                {
                    // Threshold for the cloud test, parsed under the current culture.
                    cloudSensorIndex = Convert.ToDouble(param[1]);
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

            // The thermostats see every command last; a non-null reply from them overrides any
            // reply chosen above.
            response = thermostats.Execute(command, tokens) ?? response;
            return response;
        }
    }
}
