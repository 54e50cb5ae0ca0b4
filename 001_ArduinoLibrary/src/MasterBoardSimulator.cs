/*
 * Simulates the master dome controller behind a text command interface. execute splits a command,
 * changes private state such as dome direction, target count, relays, relay timetables, limits and
 * the card clock, and answers "name|OK|..." or "ERR". Only getStatus advances the simulation:
 * CalculateCardState runs one step covering relays, home sensor, calibration, limits, one encoder
 * count, the cloud, light and rain inputs, timed relays and thermostats, and then getStatusLine
 * serializes the arrays. Motion and timed switching therefore progress only as often as the status
 * is polled, and a SimulatedThermostats instance takes part in each step and may answer any
 * command.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace ArduinoLibrary
{
    public class MasterBoardSimulator
    {
        private string firmware_version = "5.6";

        
        /// <summary>
        /// Digital inputs: index 0 follows the light reading and index 2 is the home sensor, both
        /// rewritten each step; the others keep their start values.
        /// </summary>
        private bool[] InpD = new bool[] { true, true, true, true, true, true, true, true };
        /// <summary>
        /// Analog inputs; only index 0, the scaled rain reading, changes.
        /// </summary>
        private double[] InpA = new double[] { 0, 6, 0 };
        /// <summary>
        /// Encoder count, starting at 32000, the middle of the default 0..64000 range and the
        /// findHome target.
        /// </summary>
        private int Enc = 32000;
        private int Enc_Min = 0;
        private int Enc_Max = 64000;
        /// <summary>
        /// Target count: a step stops the dome when Enc equals it. Open-ended moves set
        /// Int32.MaxValue or Int32.MinValue, which the clamped encoder never reaches.
        /// </summary>
        private int GoToEnc = 0;
        /// <summary>
        /// Nine temperature slots, refreshed from th0..th8 on each status line; slots 3 and 8 feed
        /// the cloud check.
        /// </summary>
        private double[] Themperatures = new double[] { 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9, 999.9 };
        private double[] OtherInstruments = new double[] { 999.9, 999.9 };
        private bool Clouds = false;
        private double Vcc = 5;
        private bool[] Buttons = new bool[] { true, true, true, true, true, true };
        /// <summary>
        /// Nine relays; index 0 drives the encoder up (CW) and index 1 drives it down (CCW).
        /// Commands number relays from 1, so relay 1 is index 0.
        /// </summary>
        private bool[] Relays = new bool[9];
        private int Emergency = 0;
        private int LoopTime = 120;
        private bool FreshFlag = false;
            /// <summary>
            /// One instance per reading: th0..th8 fill the temperatures, th9 and th10 the other
            /// instruments, th11 the light input and th12 the rain input.
            /// </summary>
            private thSimulator th0 = new thSimulator(20, 6, 0.1);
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

            private thSimulator th11 = new thSimulator(0, 2, 0.5);
            private thSimulator th12 = new thSimulator(12, 1, 0.8);

        enum directions
        {
            stopped, CW, CCW, FindHome
        }
        private directions directionDome=directions.stopped;

        /// <summary>
        /// Serializes the state as semicolon-separated groups in a fixed order: digital inputs,
        /// analog inputs, encoder, temperatures, other instruments, clouds, Vcc, buttons, relays,
        /// emergency, loop time and the fresh flag, with the values inside a group joined by ':'.
        /// It also refreshes the temperatures and instrument values after CalculateCardState has
        /// run, so the cloud check of a step sees the readings of the previous poll.
        /// </summary>
        public string getStatusLine()
        {
            this.loopCounter++;
            if (loopCounter > 1000) loopCounter = 0;
            Themperatures[0] = th0.Th();
            Themperatures[1] = th1.Th();
            Themperatures[2] = th2.Th();
            Themperatures[3] = th3.Th();
            Themperatures[4] = th4.Th();
            Themperatures[5] = th5.Th();
            Themperatures[6] = th6.Th();
            Themperatures[7] = th7.Th();
            Themperatures[8] = th8.Th();

            

            OtherInstruments[0]=th9.Th();
            OtherInstruments[1] = th10.Th();



            string ret = "";
            string result="";
            foreach (bool x in InpD)
            {
                result += Helper.BStr(x) + ":";
            }
            // Drops the trailing ':'; each array here is fixed and non-empty, so there is always
            // one to remove.
            result=result.Remove(result.Length - 1);
            string InpDs = result + ";";

            result = "";
            foreach (double x in InpA)
            {
                result += Helper.MyCstr(x) + ":";
            }
            result = result.Remove(result.Length - 1);
            string InpAs = result + ";";

            string Encs = Enc.ToString() + ";";

            result = "";
            foreach (double x in Themperatures)
            {
                result += Helper.MyCstr(x) + ":";
            }
            result = result.Remove(result.Length - 1);
            string thems = result + ";";
            result = "";
            foreach (double x in OtherInstruments)
            {
                result += Helper.MyCstr(x) + ":";
            }
            result = result.Remove(result.Length - 1);
            string OIs = result + ";";

            string cs = Helper.BStr(Clouds)+";";
            string Vccs = Vcc.ToString() + ";";

            result = "";
            foreach (bool x in Buttons)
            {
                result += Helper.BStr(x) + ":";
            }
            result = result.Remove(result.Length - 1);
            string buttons = result + ";";

            result = "";
            foreach (bool x in Relays)
            {
                result += Helper.BStr(x) + ":";
            }
            result = result.Remove(result.Length - 1);
            string rels = result + ";";
            string Emergencys = Emergency.ToString() + ";";
            string LoopTimes = LoopTime.ToString() + ";";
            string Flags = Helper.BStr(FreshFlag);

            ret = InpDs + InpAs + Encs + thems + OIs + cs + Vccs + buttons + rels + Emergencys + LoopTimes + Flags;
            return ret;
        }

        /// <summary>
        /// Advances the simulated board by one step. The order matters: the direction sets the
        /// motor relays, then the stops for target, limits and home may clear them, and only then
        /// does the encoder move one count, so each check sees the count left by the previous poll.
        /// </summary>
        private void CalculateCardState()
        {
             
            if (this.directionDome == directions.CCW) { Relays[1] = true; Relays[0] = false; }
            if (this.directionDome == directions.CW) { Relays[0] = true; Relays[1] = false; }
            if (this.directionDome == directions.stopped)
            {
                Relays[0] = false;
                Relays[1] = false;
            }
            if (this.directionDome == directions.FindHome) this.Relays[1] = true;

            // Exact equality works because the count moves by one per step. moveDome=CW,10 from
            // 32000 sets the target 32010; the tenth poll moves to 32010 and the eleventh stops
            // without moving.
            if (Enc == GoToEnc)
            {
                directionDome = directions.stopped;
                Relays[1] = false;
                Relays[0] = false;
            }
            // Digital input 2 (the home sensor) reads false at 32000, the position findHome drives
            // to, and again each CalibratedRotation counts on, once per turn of the dome.
            if ((Enc - 32000) % CalibratedRotation == 0)
            {
                // C# % keeps the dividend's sign, so counts below 32000 also match: 28319 gives
                // -3681 % 3681 = 0. A CalibratedRotation of 0 makes this check throw
                // DivideByZeroException.
                InpD[2] = false;
            }
            else
            {
                InpD[2] = true;
            }
            // calibrate turns CCW to the home sensor, then one turn on to it again, and keeps the
            // counts of that turn.
            if (Calibrating > 0 && InpD[2] == false)
            {
                // From 32000 the first poll finds the sensor low, so calibrationStart is 32000;
                // moving CCW, the sensor is low again at 28319, and the turn is measured as 32000
                // - 28319 = 3681. The sensor is placed by the stored CalibratedRotation, so the
                // measurement returns that same value.
                if (Calibrating == 1) { Calibrating = 2; calibrationStart = Enc; }
                else if (Enc != calibrationStart) { CalibratedRotation = calibrationStart - Enc; directionDome = directions.stopped; }
            }
            // Clamping comes before the move, so with Enc at 64000 and the dome turning CW the
            // step still moves to 64001 and the status shows it; the next poll clamps back and
            // stops. setEncoderARange sets both limits.
            if (Enc < Enc_Min)
            {
                Enc = Enc_Min;

                Relays[0] = false;
                Relays[1] = false;
                directionDome = directions.stopped;

            }
            if (Enc > Enc_Max)
            {
                Enc = Enc_Max;

                Relays[0] = false;
                Relays[1] = false;
                directionDome = directions.stopped;
            }
            if (this.directionDome == directions.FindHome & Enc == 32000)
            {
                Relays[1] = false;
                Relays[0] = false;
                directionDome = directions.stopped;

            }
            // Any stop, whether by command, target, limit or a finished calibration, also ends
            // calibration.
            if (this.directionDome == directions.stopped) {
                Relays[1] = false;
                Relays[0] = false;
                Calibrating = 0;
            }
            // The dome moves one count per status poll; if both relays are on, the two changes
            // cancel out.
            if (Relays[0] == true) Enc = Enc + 1;
            if (Relays[1] == true) Enc = Enc - 1;
            // Clouds is true when slot 8 minus slot 3 is at least cloudSensorIndex; with -30 and
            // 20, -50 < -25 gives false. On the first poll both slots still hold 999.9, so the
            // difference of 0 reports clouds.
            double diff = Themperatures[8] - Themperatures[3];
            if (diff < this.cloudSensorIndex) Clouds = false; else Clouds = true;

            double lightresult = th11.Th();
            // The light input is true only for readings above 1.
            if (lightresult > 1)
            {
                this.InpD[0] = true;
            }
            else
            {
                this.InpD[0] = false;
            }
            // The rain reading is divided by a fixed factor before it goes to analog input 0.
            double rainresult = th12.Th() / 255.75447570332477;
            InpA[0] = rainresult;

            // On the first poll in a minute of the card day that a relay's on or off time names,
            // that relay is switched.
            int minute = (int)(CardTime() / 60 % 1440);
            // The card minute is whole seconds / 60 mod 1440, so a card time of 27000 s is minute
            // 450. lastTimedMinute makes each minute count once. A minute with no poll switches
            // nothing, and a relay whose on and off minutes are equal ends off because off is
            // applied second.
            if (minute != lastTimedMinute)
            {
                lastTimedMinute = minute;
                for (int i = 0; i < Relays.Length; i++)
                {
                    if (RelayOnTime[i] == minute) Relays[i] = true;
                    if (RelayOffTime[i] == minute) Relays[i] = false;
                }
            }
            // The thermostats see the temperatures and relays after every other change of this
            // step.
            thermostats.Apply(Themperatures, Relays);
        }

        // The card clock: seconds since 1970-01-01 UTC, counting from 0 until setCardTime.
        private long cardTimeSet = 0;
        private DateTime cardTimeSetAt = DateTime.UtcNow;
        /// <summary>
        /// The cast truncates, so the clock advances in whole seconds from cardTimeSetAt.
        /// </summary>
        private long CardTime()
        {
            return cardTimeSet + (long)(DateTime.UtcNow - cardTimeSetAt).TotalSeconds;
        }
        // Minutes of the card day per relay; -1 switches nothing.
        private int[] RelayOnTime = new int[] { -1, -1, -1, -1, -1, -1, -1, -1, -1 };
        private int[] RelayOffTime = new int[] { -1, -1, -1, -1, -1, -1, -1, -1, -1 };
        /// <summary>
        /// Starts at -1, which no card minute equals while the card time is not negative, so the
        /// first poll checks the timetables.
        /// </summary>
        private int lastTimedMinute = -1;

        int loopCounter = 0;
        // Kept like the board's stored settings: counts of one dome turn and the home angle.
        private int CalibratedRotation = 3681;
        private int HomeAngle = 0;
        // 0 idle, 1 turning to the home sensor, 2 counting the turn; read by the complex status.
        public int Calibrating = 0;
        private int calibrationStart = 0;
        /// <summary>
        /// Splits the command on '=', ',' and ':' and tests cmd case-insensitively against every
        /// command name. The ifs are not exclusive, and res stays "ERR" when none matches. Commands
        /// that take values are tested only when there is more than one token, so "switchOnRelay"
        /// alone answers "ERR" unless the thermostats answer.
        /// </summary>
        public string execute(string command)
        {
           
            string res = "ERR";
            char[] del = new char[3]; del[0] = '='; del[1] = ','; del[2] = ':';
            string[] tokens = command.Split(del);
            string cmd = tokens[0];
            string[] command_Params = new string[10];
            int cnt = 0;
            foreach (var s in tokens)
            {
                command_Params[cnt] = s;
                cnt++;
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getStatus).ToLower())
            {
                this.CalculateCardState();
                // The step runs before serializing, so the reply already shows this poll's
                // movement.
                res = Arduino.Command_ToString(Arduino.Commands.getStatus) + "|OK|" + getStatusLine();
            }
            
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion).ToLower())
            {
                res = Arduino.Command_ToString(Arduino.Commands.getFirmwareVersion) + "|OK|" + firmware_version;
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getMode).ToLower())
            {
                res = Arduino.Command_ToString(Arduino.Commands.getMode) + "|OK|MASTER";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.stopDome).ToLower())
            {
                this.directionDome = directions.stopped;
                res = Arduino.Command_ToString(Arduino.Commands.stopDome) + "|OK|";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.findHome).ToLower())
            {
                GoToEnc = 32000;
                // The direction depends on which side of 32000 the dome is: from 31000 it turns
                // CW, counting up to 32000.
                if (Enc < 32000)
                {
                    directionDome = directions.CW;
                }
                else
                {
                    directionDome = directions.CCW;
                }
                res = Arduino.Command_ToString(Arduino.Commands.findHome) + "|OK|";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.calibrate).ToLower())
            {
                Calibrating = 1;
                directionDome = directions.CCW;
                // With an unreachable target, calibration ends only at the second sensor hit, at a
                // limit or on stopDome.
                GoToEnc = Int32.MaxValue;
                // Actions and setters echo the command as received, while queries reply with the
                // canonical name.
                res = command + "|OK|";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getCalibratedRotation).ToLower())
            {
                res = Arduino.Command_ToString(Arduino.Commands.getCalibratedRotation) + "|OK|" + CalibratedRotation.ToString();
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.reset).ToLower())
            {
                // A reboot: the dome stands, the relays drop, the encoder and clock start again,
                // the stored settings stay and the status reports the fresh start.
                directionDome = directions.stopped;
                // A fresh array clears all nine relays; the relay timetables are kept.
                Relays = new bool[9];
                Enc = 32000;
                GoToEnc = 0;
                Calibrating = 0;
                cardTimeSet = 0;
                cardTimeSetAt = DateTime.UtcNow;
                FreshFlag = true;
                res = command + "|OK|";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.getCardTime).ToLower())
            {
                res = Arduino.Command_ToString(Arduino.Commands.getCardTime) + "|OK|" + CardTime().ToString();
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.clear_on_off_time).ToLower())
            {
                for (int i = 0; i < Relays.Length; i++) { RelayOnTime[i] = -1; RelayOffTime[i] = -1; }
                res = command + "|OK|";
            }
            if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.clearEmergencys).ToLower())
            {
                res = command + "|OK|";
            }
          
            if (tokens.Length > 1)
            {
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOnRelay).ToLower())
                {
                    // Relay numbers are 1-based: "switchOnRelay=3" sets index 2, and numbers
                    // outside 1..9 throw IndexOutOfRangeException.
                    Relays[Convert.ToInt16(command_Params[1]) - 1] = true;
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.switchOffRelay).ToLower())
                {
                    Relays[Convert.ToInt16(command_Params[1]) - 1] = false;
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.moveDome).ToLower())
                {
                    // Without a count the move is open-ended; with one the target is relative, so
                    // "moveDome=CW,500" at 32000 aims for 32500. The four conditions are disjoint,
                    // and a direction other than CW or CCW leaves "ERR".
                    if (command_Params[1].ToUpper() == "CW" & command_Params[2] == null)
                    {
                        directionDome = directions.CW;
                        this.GoToEnc = Int32.MinValue;
                        res = command + "|OK|";
                    }
                    if (command_Params[1].ToUpper() == "CCW" & command_Params[2] == null)
                    {
                         directionDome = directions.CCW;
                         this.GoToEnc = Int32.MaxValue;
                         res = command + "|OK|";
                    }
                    if (command_Params[1].ToUpper() == "CW" & command_Params[2] != null)
                    {
                        directionDome = directions.CW;
                        this.GoToEnc = Enc + Convert.ToInt16(command_Params[2]);
                        res = command + "|OK|";
                    }
                    if (command_Params[1].ToUpper() == "CCW" & command_Params[2] != null)
                    {
                        directionDome = directions.CCW;
                        GoToEnc = Enc - Convert.ToInt16(command_Params[2]);
                        res = command + "|OK|";
                    }
                  }
               
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderARange).ToLower())
                {
                    // The limits lie symmetrically around 32000: "setEncoderARange=5000" allows
                    // 27000..37000.
                    Enc_Max = 32000 + Convert.ToInt16(command_Params[1]);
                    Enc_Min = 32000 - Convert.ToInt16(command_Params[1]);
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setCloudSensorIndex).ToLower())
                {
                    cloudSensorIndex = Convert.ToDouble(command_Params[1]);
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setHomeSignalLow).ToLower())
                {
                  
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderATimeout).ToLower())
                {
                    
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderADebounce).ToLower())
                {
                    
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setDomeDelay).ToLower())
                {
                    
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnTelescopeAtHome).ToLower())
                {
                    
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setOpenOnlyOnHome).ToLower())
                {
                    
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEthWatchdog).ToLower())
                {
                   
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEmergencyShutterTimeout).ToLower())
                {
                   
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setEncoderA).ToLower())
                {
                    // Convert.ToInt16 takes only -32768..32767, so a position above 32767 throws
                    // OverflowException.
                    this.Enc = Convert.ToInt16(command_Params[1]);
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setLogging).ToLower())
                {
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setCalibratedRotation).ToLower())
                {
                    // The new value moves the home-sensor positions from the next poll on.
                    CalibratedRotation = Convert.ToInt32(command_Params[1]);
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setHomeAngle).ToLower())
                {
                    HomeAngle = Convert.ToInt32(command_Params[1]);
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setCardTime).ToLower())
                {
                    cardTimeSet = Convert.ToInt64(command_Params[1]);
                    // Restarting the base time makes the clock read exactly the set value now and
                    // count on from it.
                    cardTimeSetAt = DateTime.UtcNow;
                    res = command + "|OK|";
                }
                if (cmd.ToLower() == Arduino.Command_ToString(Arduino.Commands.setRelayOnOffTime).ToLower())
                {
                    // "setRelayOnOffTime=8:450:-1": relay 1..9, then on and off minutes of the card day.
                    int relay = Convert.ToInt16(command_Params[1]) - 1;
                    // A -1 time switches nothing, so "8:450:-1" turns relay 8 on at 07:30 card
                    // time and never off.
                    RelayOnTime[relay] = Convert.ToInt16(command_Params[2]);
                    RelayOffTime[relay] = Convert.ToInt16(command_Params[3]);
                    res = command + "|OK|";
                }
            }
            // The thermostats see every command last, and a non-null reply from them replaces
            // whatever was decided above, including "ERR".
            res = thermostats.Execute(command, tokens) ?? res;
            return res;
        }
        /// <summary>
        /// Cloud threshold on the difference of temperature slots 8 and 3; setCloudSensorIndex
        /// replaces it.
        /// </summary>
        private double cloudSensorIndex = -25;
        private SimulatedThermostats thermostats = new SimulatedThermostats();
    }
}
