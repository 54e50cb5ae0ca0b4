/*
 * Drives a controller card that runs as master, slave or clamshell, over a serial port, HTTP or
 * one of three in-process simulators, and keeps the latest parsed state of each board. Every
 * command goes through execute, which waits on a busy flag, adds or strips the slave prefix,
 * dispatches by the device's communication mode, logs the exchange and flags board errors. For
 * status commands, execute also splits the '#'-separated reply and fills Card_Status objects
 * through Convert_Card_Status and the Helper methods. Connect must succeed first: it sets
 * Connected, which every transport checks, and it fixes the board mode that decides how status
 * replies are read. Command text is built from enum member names, so those names are part of what
 * the card receives, and the search and power-switch methods build on execute and the HTTP
 * transport.
 */
using System;
using ArduinoLibrary;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Windows.Forms;

using System.Net.NetworkInformation; //network functions

using System.Net.Sockets;

using System.IO;
using System.IO.Ports;
using System.Threading;

namespace ArduinoLibrary
{
    /// <summary>
    /// Holds one connection's state: the serial port, the Connected gate, the busy flag, the
    /// detected board mode, the error counter and the parsed status of each board. All public
    /// operations funnel through execute, so these fields change together there.
    /// </summary>
    public class Arduino
    {

        /// <summary>
        /// Names double as protocol text. Board_ToString gives "slave" for the slave= command
        /// prefix, and Preset_Card sends the upper-case name with setMode. Renaming a member
        /// therefore changes what the card receives. complex also selects the flag part of a status
        /// reply.
        /// </summary>
        public enum Boards
        {
            master,
            slave,
            complex,
            clamshell,
            unknown
        }
        
        /// <summary>
        /// Set by Connect from the getMode reply, or fixed for a simulator. execute uses it to
        /// decide whether to strip the slave prefix and how to parse status replies. While it stays
        /// unknown, status replies are stored but not parsed.
        /// </summary>
        public Boards DetectedBoardMode { get; set; } = Boards.unknown;

        

        /// <summary>
        /// Selects a group of values within one board's status text for
        /// Helper.Get_Card_Status_Value. complex is given the value 0, so it equals inputs_Digital,
        /// and the complex flags are read with inputs_Digital.
        /// </summary>
        public enum Sections
        {
            inputs_Digital,
            inputs_Analog,
            inputs_Encoder,
            inputs_Thermometers,
            inputs_Thermometers_Second_Value,

            clouds,
            inputs_VCC,

            buttons,

            relays,

            emergency,

            loop_Time,

            fresh_flag,

            // used only for COMPLEX board
            complex = 0

        }

        /// <summary>
        /// Members restart their numbering at 1 for each section, so many names share a value:
        /// inpD_Detect230, inpA_Voltage_0_64 and Loop_Time are all 1. Code that receives a Pins
        /// value sees only the number, which works as a position within a section. ToString on a
        /// shared value may return any of the names that carry it.
        /// </summary>
        public enum Pins
        {
            _unknown = 0,

            inpD_Detect230 = 1,
            inpD_EncoderStatus = 2,
            inpD_DomeAtHome = 3,
            inpD_Open = 4,
            inpD_Close = 5,
            inpD_Rain = 6,
            inpD_Cloud = 7,
            inpD_TelescopeAtHome = 8,
            Close_Sensor_Shutter_2 = 9,
            Open_Sensor_Shutter_2 = 10,

            //---------------------------
            inpA_Voltage_0_64 = 1,
            inpA_Thermometer_Pt100 = 2,
            inpA_Thermometer_PCB_Voltage = 3,

            //---------------------------
            inpE_Encoder_Value = 1,

            //---------------------------
            inpT_PCB = 1,
            inpT_Barometer_Temperature = 2,
            inpT_Ow1 = 3,
            inpT_Ow2 = 4,
            inpT_Ow3 = 5,
            inpT_Ow4 = 6,
            inpT_Higrometer_Temperature = 7,
            inpT_Pirometer_Ambient = 8,
            inpT_Pirometer_Sensor = 9,

            //---------------------------
            inpT_Barometer_Preassure = 1,
            inpT_Higrometer_Humidity = 2,

            //---------------------------
            Clouds = 1,

            //---------------------------
            inpVcc = 1,

            //---------------------------
            bt_CW_Open = 1,
            bt_CCW_Close = 2,
            bt_Telescope_Light = 4,
            bt_CCD_Fan = 3,
            bt_Free = 5,
            bt_Pair = 6,

            //---------------------------
            rel_CW_Close = 1,
            rel_CCW_Open = 2,
            rel_InBox_Heater = 3,
            rel_Motor_Heater = 4,
            rel_PWM_1 = 5,
            rel_PWM_2 = 6,
            rel_Power_Reset = 8,
            rel_Telescope_Light = 7,
            rel_CCD_Fan = 9,

            //---------------------------
            emergency = 1,

            //---------------------------
            Loop_Time = 1,

            //---------------------------
            Fresh_Flag = 1,

            // used only for COMPLEX board
            IS_SLAVE_ONLINE = 1,
            IS_COMPLEX_COMMAND_FINDING_HOME = 2,
            IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = 3,
            IS_COMPLEX_COMMAND_CALIBRATING = 4

        }

        /// <summary>
        /// Numbered from 1 in the same order as the inpD_ members of Pins, so a cast gives the same
        /// position; for example, Open is 4 like Pins.inpD_Open.
        /// </summary>
        public enum pins_Input_Digital
        {
            none = 0,
            Detect230,
            EncoderStatus,
            DomeAtHome,
            Open,
            Close,
            Rain,
            Cloud,
            TelescopeAtHome,
            Close_Sensor_Shutter_2,
            Open_Sensor_Shutter_2
        }

        /// <summary>
        /// Positions 1 to 3 match the inpA_ members of Pins.
        /// </summary>
        public enum pins_Input_Analog
        {
            none = 0,
            inpA_Voltage_0_64,
            inpA_Thermometer_Pt100,
            inpA_Thermometer_PCB_Voltage
        }

        public enum pins_Input_Clouds
        {
            none = 0,
            clouds
        }

        /// <summary>
        /// Positions 1 to 9 match the inpT_ thermometer members of Pins, which is also the order in
        /// which Convert_Card_Status reads them.
        /// </summary>
        public enum pins_Thermometers
        {
            none = 0,
            PCB,
            Barometer,
            Ow1,
            Ow2,
            Ow3,
            Ow4,
            Higrometer,
            Pir_Ambient,
            Pir_Sensor
        }

        /// <summary>
        /// The explicit values keep Power_Reset at 8, Telescope_Light at 7 and CCD_Fan at 9, equal
        /// to the rel_ members of Pins. SetRelayOnOffTime sends this number as the relay index.
        /// </summary>
        public enum pins_Relays
        {
            none = 0,
            CW_Close,
            CCW_Open,
            InBox_Heater,
            Motor_Heater,
            PWM_1,
            PWM_2,
            Power_Reset = 8,
            Telescope_Light = 7,
            CCD_Fan = 9
        }

        /// <summary>
        /// Within this file only the member names reach the card, through Enum.GetName in
        /// Cmd_ToString, so the exact spelling of each name is the command keyword.
        /// </summary>
        public enum Commands
        {
            _none,

            // global
            reset,
            resetSoft,
            resetEthernet,
            setFresh,

            getFirmwareVersion,
            getDeviceName,

            getMode,
            getMac,
            getFreeRAM,

            getRelaysNames,
            getInputsNames,
            getButtonsNames,
            getThermometersNames,

            getIp,

            setMode,
            setMac,
            setIp,
            setLogging,
            setEth,
            setDhcp,
            setEthWatchdog,

            setDomeDelay,
            resetEncoderAPositionCounter,
            setEncoderADebounce,
            setEncoderATimeout,
            setEncoderARange,
            setEncoderA,

            setHomeSignalLow,
            setCloudSensorIndex,

            setHttpPassword,

            clearDigitalInputModes,
            setDigitalInputMode,

            clearThermometerToggles,
            setThermometerToggle,

            clearEmergencys,
            addEmergency,
            saveEmergency,
            setEmergencyShutterTimeout,

            pair,

            clearThermostats,
            setThermostat,

            // getters
            getStatus,
            getLocalStatus,
            getRelays,
            getButtons,
            getInputs,
            getInputDs,
            getInputAs,
            getTemperatures,
            getInputsAndEncoder,
            getCloudy,

            // relays
            switchOnFreeRelay,
            switchOffFreeRelay,
            switchRelayWithInput,
            clearRelayInputSwitches,
            switchOnRelay,
            switchOffRelay,
            switchOnRelayTillInput,
            switchOnRelayTillTimeout,
            switchOnRelayTillInputOrTimeout,
            switchOnRelayTillEncoder,
            switchOffRelayTillTimeout,
            switchToggleRelayTillTimeout,

            // shutters
            moveShutter,
            stopShutter,
            setOpenOnlyOnHome,
            setOpenOnlyOnTelescopeAtHome,
            emergencyStop,
            getCalibratedRotation,
            setCalibratedRotation,

            // roll-off roof only
            setHomeAngle,
            display,

            // dome only
            moveDome,
            stopDome,
            findHome,
            calibrate,
            slave,

            //clamshell only
            moveClamshell,
            stopClamshell,

            // power switch: card clock and relay on/off times
            getBootloaderVersion,
            setCardTime,
            getCardTime,
            setRelayOnOffTime,
            clear_on_off_time
        }

        /// <summary>
        /// indererminate is the -1 starting value of Card_Status.LastErrorStatus before any status
        /// is parsed. Several failure paths return a member name as the reply text, such as
        /// "IP_command_error" from execute_via_Ethernet.
        /// </summary>
        public enum command_error_status
        {
            indererminate = -1,
            no_Error = 0,
            general_error,

            // special
            adruino_command_error,

            wrong_Communication_Mode_Selected,
            wrong_GetStatus_command_format,
            can_not_open_COM_port,

            can_not_open_IP_address,
            can_not_close_COM_port,
            no_responce_from_COM_port,
            unknown_error_on_COM_port,
            card_is_not_connected,
            IP_command_error
        }

        public enum emergency_Status
        {
            _no_Emergency = 0,
            digital,
            analog,
            clouds
        }

        /// <summary>
        /// One board's parsed state. Every reading starts as NaN or Indeterminate and keeps that
        /// value until Convert_Card_Status fills it. A value that cannot be read from a later reply
        /// becomes NaN or Indeterminate again, so NaN means unknown rather than zero.
        /// </summary>
        public class Card_Status
        {
            /// <summary>
            /// Maintained by execute, not by Convert_Card_Status. It becomes Checked after a
            /// successful command for the detected board, and Unchecked when not connected or after
            /// three failed commands in a row.
            /// </summary>
            public CheckState isConnected = CheckState.Indeterminate;
            public CheckState Detect230V = CheckState.Indeterminate;
            public CheckState EncoderSensor = CheckState.Indeterminate;
            public CheckState DomeAtHome = CheckState.Indeterminate;
            public CheckState LS_Open = CheckState.Indeterminate;
            public CheckState LS_Close = CheckState.Indeterminate;
            public CheckState Rain = CheckState.Indeterminate;
            public CheckState Cloud = CheckState.Indeterminate;
            public CheckState TelescopeAtHome = CheckState.Indeterminate;
            public CheckState Close_Sensor_Shuttter_2 = CheckState.Indeterminate;
            public CheckState Open_Sensor_Shuttter_2 = CheckState.Indeterminate;

            /// <summary>
            /// Stored already scaled: Convert_Card_Status multiplies the raw analog reading by a
            /// fixed factor and rounds it to two places.
            /// </summary>
            public double Voltage064V = double.NaN;
            public double T_PT100 = double.NaN;
            public double Thermometer_PCB_Voltage = double.NaN;

            public double Encoder_Value = double.NaN;

            public double Thermometer_PCB = double.NaN;
            public double Barometer_Temperature = double.NaN;

            public double Thermometer_OneWire_1 = double.NaN;
            public double Thermometer_OneWire_2 = double.NaN;
            public double Thermometer_OneWire_3 = double.NaN;
            public double Thermometer_OneWire_4 = double.NaN;
            public double Higrometer_Temperature = double.NaN;
            public double Pirometer_Ambient = double.NaN;
            public double Pirometer_Sensor = double.NaN;

            public double Barometer_Pressure = double.NaN;
            public double Higrometer_Humidity = double.NaN;
            
            public CheckState Cloudy = CheckState.Indeterminate;

            public double Vcc = double.NaN;

            public CheckState Button_Cw = CheckState.Indeterminate;
            public CheckState Button_CCw = CheckState.Indeterminate;
            public CheckState Button_Free_1 = CheckState.Indeterminate;
            public CheckState Button_Free_2 = CheckState.Indeterminate;
            public CheckState Button_Free_3 = CheckState.Indeterminate;
            public CheckState Button_Pair = CheckState.Indeterminate;

            public CheckState Rel_Cw_Close = CheckState.Indeterminate;
            public CheckState Rel_CCw_Open = CheckState.Indeterminate;
            public CheckState Rel_Power_Reset = CheckState.Indeterminate;
            public CheckState Rel_Telescope_Light = CheckState.Indeterminate;
            public CheckState Rel_CCD_Fan = CheckState.Indeterminate;
            public CheckState Rel_InBox = CheckState.Indeterminate;
            public CheckState Rel_Motor = CheckState.Indeterminate;
            public double PWM_1 = double.NaN;
            public double PWM_2 = double.NaN;

            public double emergency = double.NaN;

            public double LoopTime = double.NaN;

            public CheckState Fresh = CheckState.Indeterminate;

            public String LastCommand = "";
            public String LastCommand_Responce = "";
            /// <summary>
            /// Copied from the instance's last_command_Error_Status at the end of each
            /// Convert_Card_Status call, that is, the error state of the status command that
            /// produced these values.
            /// </summary>
            public command_error_status LastErrorStatus = command_error_status.indererminate;
        }

        /// <summary>
        /// Flags read from positions 1 to 4 of the complex part of a status reply, in the order of
        /// the IS_ members of Pins. In slave and clamshell modes, execute builds that part itself
        /// as 1:0:0:0.
        /// </summary>
        public class Card_Status_Complex
        {
            public CheckState IS_SLAVE_ONLINE = CheckState.Indeterminate;
            public CheckState IS_COMPLEX_COMMAND_FINDING_HOME = CheckState.Indeterminate;
            public CheckState IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CheckState.Indeterminate;
            public CheckState IS_COMPLEX_COMMAND_CALIBRATING = CheckState.Indeterminate;
        }

        /// <summary>
        /// Outcome of the latest execute call. It is reset to no_Error before each dispatch, set by
        /// the transport through its ref parameter, and raised to adruino_command_error when the
        /// reply contains ERR. Connect and getBootloaderVersion read it right after calling
        /// execute.
        /// </summary>
        public command_error_status last_command_Error_Status = command_error_status.no_Error;

        /// <summary>
        /// Status_Slave and Status_Clamshell can end up as the same object. A clamshell status
        /// reply assigns Status_Clamshell to Status_Slave, and after that, writes through either
        /// field affect both.
        /// </summary>
        public Card_Status Status_Master = new Card_Status();
        public Card_Status Status_Slave = new Card_Status();
        public Card_Status Status_Clamshell = new Card_Status();
        public Card_Status_Complex Status_Complex = new Card_Status_Complex();

        /// <summary>
        /// The latest getStatus or getLocalStatus reply with the command echo removed; other
        /// commands leave it unchanged.
        /// </summary>
        public String last_Card_Status = "";
        /// <summary>
        /// Per-board slices of the latest status reply: index 0 is master, 1 slave, 2 complex and 3
        /// clamshell. A new four-element array is made for each status command, so slots not filled
        /// for the detected mode are null.
        /// </summary>
        public String[] status_boards;

        /// <summary>
        /// Largest loop time seen since the object was created. Only Convert_Card_Status raises
        /// these values, and nothing here lowers or resets them.
        /// </summary>
        public double LoopTimeMax_Master =0;
        public double LoopTimeMax_Slave =0;

        
        /// <summary>
        /// Consecutive transport or board errors counted by execute. It reaches 3 at most and then
        /// goes back to 0 once the boards are marked disconnected.
        /// </summary>
        private int error_counter = 0;

        public MyLog Command_Log = new MyLog();

        /// <summary>
        /// Filled by the search methods with one entry per address whose reply contained
        /// getRelays|OK|. searchDevices_Init and searchDevicesIPv4 both start it empty.
        /// </summary>
        public List<ArduinoDevice> arduinoDevices { get; set; } = new List<ArduinoDevice>();
        /// <summary>
        /// The current device. Connect, DisConnect and the Preset_Card methods read its
        /// communication mode and port from this field. Each successful search probe replaces it
        /// with the device just found.
        /// </summary>
        public ArduinoDevice arduinodevice = new ArduinoDevice();
        /// <summary>
        /// Candidate IPv4 addresses; searchDevices_IP_Try reads them by index.
        /// </summary>
        public List<IPAddress> ipAddressesToSearch = new List<IPAddress>();
        public int searchProgress = 0;

        /// <summary>
        /// Connect replaces it with a new port and DisConnect sets it to null, so code that uses it
        /// checks for null first.
        /// </summary>
        public SerialPort comPort = new SerialPort();
        /// <summary>
        /// Gate for every transport: each execute_via_ method answers card_is_not_connected while
        /// it is false, and execute returns early. For that reason Connect sets it to true before
        /// its first probe.
        /// </summary>
        public bool Connected { get; set; } = false;
        /// <summary>
        /// Busy flag held for the duration of execute; a second call waits up to ten seconds for it
        /// to clear.
        /// </summary>
        private bool execute_lock = false;

        /// <summary>
        /// Basic credentials reused across HTTP requests; execute_via_Ethernet rebuilds them when
        /// the password differs.
        /// </summary>
        private CredentialCache cache = null;

        // One simulated board of each kind per process, as one card answers every connection to it.
        private static ClamshellBoardSimulator ClamshellBoardSimulator = new ClamshellBoardSimulator();
        private static RollOffRoofBoardSimulator RollOffRoofBoardSimulator = new RollOffRoofBoardSimulator();
        private static DomeBoardSimulator DomeBoardSimulator = new DomeBoardSimulator();

        //======================================
        // Helpers
        //======================================

        public string Board_ToString(Boards board)
        {
            // Returns the member name unchanged, for example "slave" for Boards.slave, which
            // execute uses as the command prefix.
            return Enum.GetName(typeof(Boards), board);
        }

        private static string Cmd_ToString(Commands command)
        {
            return Enum.GetName(typeof(Commands), command);
        }

        public static string Command_ToString(Commands command)
        {
            return Cmd_ToString(command);
        }

        public static string Command_ToString(Commands command, string param1)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            // A blank or whitespace-only parameter is left out together with its separator, so
            // Command_ToString(setDomeDelay, " ") gives just "setDomeDelay". A null parameter
            // throws at Trim.
            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            // The first parameter follows "=" and later ones follow ":". Each is checked on its
            // own, so a blank first parameter with a non-blank second gives "cmd:p2" with no "=".
            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2, string param3)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            // Same joining rule: Command_ToString(setRelayOnOffTime, "7", "420", "-1") gives
            // "setRelayOnOffTime=7:420:-1". Parameters are inserted as they are, so one that
            // contains ":" adds another field to the card's split.
            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            if (param3.Trim() != "")
            {
                KQ = KQ + ":" + param3;
            }
            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2, string param3, string param4)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            if (param3.Trim() != "")
            {
                KQ = KQ + ":" + param3;
            }

            if (param4.Trim() != "")
            {
                KQ = KQ + ":" + param4;
            }

            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2, string param3, string param4, string param5)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            if (param3.Trim() != "")
            {
                KQ = KQ + ":" + param3;
            }

            if (param4.Trim() != "")
            {
                KQ = KQ + ":" + param4;
            }

            if (param5.Trim() != "")
            {
                KQ = KQ + ":" + param5;
            }

            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2, string param3, string param4, string param5, string param6)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            if (param3.Trim() != "")
            {
                KQ = KQ + ":" + param3;
            }

            if (param4.Trim() != "")
            {
                KQ = KQ + ":" + param4;
            }

            if (param5.Trim() != "")
            {
                KQ = KQ + ":" + param5;
            }

            if (param6.Trim() != "")
            {
                KQ = KQ + ":" + param6;
            }

            return KQ;
        }

        public static string Command_ToString(Commands command, string param1, string param2, string param3, string param4, string param5, string param6, string param7)
        {
            string KQ = "";

            KQ = Cmd_ToString(command);

            if (param1.Trim() != "")
            {
                KQ = KQ + "=" + param1;
            }

            if (param2.Trim() != "")
            {
                KQ = KQ + ":" + param2;
            }

            if (param3.Trim() != "")
            {
                KQ = KQ + ":" + param3;
            }

            if (param4.Trim() != "")
            {
                KQ = KQ + ":" + param4;
            }

            if (param5.Trim() != "")
            {
                KQ = KQ + ":" + param5;
            }

            if (param6.Trim() != "")
            {
                KQ = KQ + ":" + param6;
            }

            if (param7.Trim() != "")
            {
                KQ = KQ + ":" + param7;
            }
            return KQ;
        }

        public double CDbl(string value)
        {
            try
            {
                // A fresh NumberFormatInfo uses "." as the decimal separator whatever the machine
                // culture, so "12.5" parses as 12.5 everywhere. This matches the "." that execute
                // puts into outgoing commands.
                System.Globalization.NumberFormatInfo provider = new System.Globalization.NumberFormatInfo();
                return Convert.ToDouble(value, provider);
            }
            catch
            {
                // Empty or non-numeric text becomes NaN instead of throwing, so a missing status
                // field reads as unknown.
                return double.NaN;
            }           
        }

        public CheckState CCheckState(string value)
        {
            // Only the exact strings "0" and "1" count. Anything else, including " 1" or an empty
            // field, gives Indeterminate.
            if (value == "0")
            {
                return CheckState.Unchecked;
            }
            else if ( value == "1")
            {
                return CheckState.Checked;
            }

            return CheckState.Indeterminate;
        }

        public CheckState CToggleCheckState(string value)
        {
            // Inverse of CCheckState: "1" becomes Unchecked and "0" becomes Checked, while other
            // text stays Indeterminate.
            if (value == "1")
            {
                return CheckState.Unchecked;
            }
            else if (value == "0")
            {
                return CheckState.Checked;
            }

            return CheckState.Indeterminate;
        }

        public void Convert_Card_Status(ref Card_Status Status, string local_card_status, Boards board)
        {            
            // Each Pins argument below supplies only its number, as a position within the section,
            // whatever its name says. Pins.inpD_EncoderStatus is position 2, so in the buttons
            // section it fills Button_CCw and in the thermometer section Barometer_Temperature.
            Status.Encoder_Value = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Encoder, Pins.inpD_Detect230));

            // Buttons use the inverted reading: a field of "0" gives Checked.
            Status.Button_CCw = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_EncoderStatus));
            Status.Button_Cw = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_Detect230));
            Status.Button_Free_1 = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_Open));
            Status.Button_Free_2 = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_DomeAtHome));
            Status.Button_Free_3 = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_Close));
            Status.Button_Pair = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.buttons, Pins.inpD_Rain));

            Status.Cloud = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_Cloud));
            Status.Rain = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_Rain));
            // Among the digital inputs, only Detect230V uses the direct reading, where "1" is
            // Checked; the others are inverted.
            Status.Detect230V = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_Detect230));
            Status.EncoderSensor = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_EncoderStatus));
            Status.LS_Open = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_Open));
            Status.LS_Close = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_Close));
            Status.DomeAtHome = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_DomeAtHome));
            Status.TelescopeAtHome = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.inpD_TelescopeAtHome));

            // Positions 9 and 10 are read only for a clamshell board. For other boards these two
            // fields keep whatever they held, which is Indeterminate on a fresh object.
            if (board == Boards.clamshell)
            {
                Status.Close_Sensor_Shuttter_2 = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.Close_Sensor_Shutter_2));
                Status.Open_Sensor_Shuttter_2 = CToggleCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Digital, Pins.Open_Sensor_Shutter_2));
            }

            // The second-value section holds the barometer pressure at position 1 and the humidity
            // at position 2. They are read alongside the temperatures at positions 2 and 7 of the
            // thermometer section.
            Status.Higrometer_Humidity = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers_Second_Value, Pins.inpD_EncoderStatus));
            Status.Higrometer_Temperature = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_Cloud));
            Status.Barometer_Pressure = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers_Second_Value, Pins.inpD_Detect230));
            Status.Barometer_Temperature = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_EncoderStatus));
            Status.Pirometer_Ambient = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_TelescopeAtHome));
            Status.Pirometer_Sensor = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.Close_Sensor_Shutter_2));


            // Relay states use the direct reading. PWM_1 and PWM_2, at positions 5 and 6, are read
            // as numbers instead of on/off states.
            Status.Rel_Cw_Close = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_Detect230));
            Status.Rel_CCw_Open = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_EncoderStatus));
            Status.Rel_Power_Reset = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_TelescopeAtHome));
            Status.Rel_Telescope_Light = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_Cloud));
            Status.Rel_CCD_Fan = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.Close_Sensor_Shutter_2));
            Status.Rel_InBox = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_DomeAtHome));
            Status.Rel_Motor = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_Open));
            Status.PWM_1 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_Close));
            Status.PWM_2 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.relays, Pins.inpD_Rain));

            Status.Thermometer_OneWire_1 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_DomeAtHome));
            Status.Thermometer_OneWire_2 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_Open));
            Status.Thermometer_OneWire_3 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_Close));
            Status.Thermometer_OneWire_4 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_Rain));
            Status.Thermometer_PCB = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Thermometers, Pins.inpD_Detect230));
                        
            Status.Thermometer_PCB_Voltage = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Analog, Pins.inpD_DomeAtHome));
            Status.T_PT100 = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Analog, Pins.inpD_EncoderStatus));
            
            Status.Vcc = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_VCC, Pins.inpD_Detect230));
            

            // The raw analog reading is scaled and rounded to two decimals: 0.5 gives 118.8976378,
            // stored as 118.9. A NaN reading stays NaN.
            double Koeficient = 237.7952756;
            Status.Voltage064V = Math.Round(Koeficient * CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.inputs_Analog, Pins.inpD_Detect230)),2);

            Status.LoopTime = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.loop_Time, Pins.inpD_Detect230));

            // Tracks the largest loop time for master and slave only. A NaN loop time never passes
            // the >= test, so an unreadable field does not disturb the maximum.
            if (board == Boards.master)
            {
                if (Status.LoopTime >= LoopTimeMax_Master)
                {
                    LoopTimeMax_Master = Status.LoopTime;
                }
            }

            if (board == Boards.slave)
            {
                if (Status.LoopTime >= LoopTimeMax_Slave)
                {
                    LoopTimeMax_Slave = Status.LoopTime;
                }
            }

            Status.Fresh = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.fresh_flag, Pins.inpD_Detect230));

            Status.Cloudy = CCheckState(Helper.Get_Card_Status_Value(local_card_status, board, Sections.clouds, Pins.inpD_Detect230));

            Status.emergency = CDbl(Helper.Get_Card_Status_Value(local_card_status, board, Sections.emergency, Pins.inpD_Detect230));

            //---------------------------------------
            Status.LastErrorStatus = last_command_Error_Status;
        }

        //======================================
        // Search
        //======================================
        public void searchDevices_Init()
        {
            // Clears the results, the progress and the candidate list, so the probes that follow
            // start from index 0.
            arduinoDevices = new List<ArduinoDevice>();
            searchProgress = 0;            
            ipAddressesToSearch.Clear();

            foreach (NetworkInterface ni in NetworkInterface.GetAllNetworkInterfaces())
            {
                // Skips interfaces that are down and the loopback interface. Each remaining
                // unicast address adds whatever GetAllAddresses returns for it and its mask.
                if ((ni.OperationalStatus != OperationalStatus.Up) || (ni.NetworkInterfaceType == NetworkInterfaceType.Loopback))
                    continue;

                foreach (UnicastIPAddressInformation ip in ni.GetIPProperties().UnicastAddresses)
                {
                    // Four address bytes means IPv4; IPv6 entries are skipped.
                    if (ip.Address.GetAddressBytes().Length != 4)
                        continue;

                    ipAddressesToSearch.AddRange(ip.Address.GetAllAddresses(ip.IPv4Mask));
                }
            }
        }

        /// <summary>
        /// Probes the single candidate at index i, so a caller can run searchDevices_Init once and
        /// then call this for each index up to ipAddressesToSearch.Count - 1, reading
        /// searchProgress between calls. An index outside the list throws from ElementAt, which the
        /// WebException handler does not catch. The request goes through execute_via_Ethernet,
        /// which answers card_is_not_connected while Connected is false, so probes reach the
        /// network only once Connected is true.
        /// </summary>
        public void searchDevices_IP_Try(int i, String device_responce = "SD_ROLLOFF", String password = "default", String device_name = "MiveVia_RollOff_Roof")
        {
            searchProgress = i;

            IPAddress ia = ipAddressesToSearch.ElementAt<IPAddress>(i);

            System.Console.WriteLine(ia.ToString());

            try
            {
                Arduino.command_error_status error_Status = Arduino.command_error_status.no_Error;
                String command = "getRelays";

                String answer_from_ethernet = execute_via_Ethernet(ia.ToString(), command, password, ref error_Status);

                // A device counts as found when the reply contains "getRelays|OK|". Any other
                // reply, including an error name, is passed over without a trace.
                if (answer_from_ethernet.Contains(command + "|OK|"))
                {
                    ArduinoDevice new_ArduinoDevice = new ArduinoDevice();

                    command = "getMac";

                    answer_from_ethernet = execute_via_Ethernet(ia.ToString(), command, password, ref error_Status);

                    // The MAC is whatever remains after removing the "getMac|OK|" echo. If getMac
                    // fails, the returned error name ends up stored as the MAC.
                    String Mac_Adress = answer_from_ethernet.Replace(command + "|OK|", "");
                    Mac_Adress = Mac_Adress.Replace("\r\n", "");

                    new_ArduinoDevice.mac = Mac_Adress;
                    new_ArduinoDevice.ip = ia.ToString();
                    new_ArduinoDevice.password = password;
                    new_ArduinoDevice.name = device_name;
                    new_ArduinoDevice.responce = device_responce;

                    new_ArduinoDevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.Ethernet;

                    // The found device is appended and also made the current device, so after a
                    // scan arduinodevice is the last one found.
                    arduinoDevices.Add(new_ArduinoDevice);
                    arduinodevice = new_ArduinoDevice;
                }
            }
            catch (WebException ex)
            {
                String ERR = ex.Message;
            }
        }

        /// <summary>
        /// Builds the candidate list and probes every entry in one blocking call, using the same
        /// found-device test as searchDevices_IP_Try. Unlike searchDevices_Init, it does not clear
        /// ipAddressesToSearch, so addresses gathered earlier stay in the list and are probed
        /// again. An address that never answers can hold the loop for about the nine-second
        /// timeouts set in execute_via_Ethernet.
        /// </summary>
        public void searchDevicesIPv4(String device_responce = "SD_ROLLOFF", String password = "default", String device_name = "MiveVia_RollOff_Roof")
        {
            Arduino.command_error_status error_Status = Arduino.command_error_status.no_Error;

            arduinoDevices = new List<ArduinoDevice>();
            searchProgress = 0;

            foreach (NetworkInterface ni in NetworkInterface.GetAllNetworkInterfaces())
            {
                if ((ni.OperationalStatus != OperationalStatus.Up) || (ni.NetworkInterfaceType == NetworkInterfaceType.Loopback))
                    continue;

                foreach (UnicastIPAddressInformation ip in ni.GetIPProperties().UnicastAddresses)
                {
                    if (ip.Address.GetAddressBytes().Length != 4)
                        continue;

                    ipAddressesToSearch.AddRange(ip.Address.GetAllAddresses(ip.IPv4Mask));                    
                }
            }

            int count = ipAddressesToSearch.Count;
            for (int i = 0; i < count; i++)
            {
                searchProgress = i;

                IPAddress ia = ipAddressesToSearch.ElementAt<IPAddress>(i);

                System.Console.WriteLine(ia.ToString());

                try
                {
                    String command = "getRelays";

                    String answer_from_ethernet = execute_via_Ethernet(ia.ToString(), command, password, ref error_Status);

                    if (answer_from_ethernet.Contains(command + "|OK|"))
                    {
                        ArduinoDevice new_ArduinoDevice = new ArduinoDevice();

                        command = "getMac";

                        answer_from_ethernet = execute_via_Ethernet(ia.ToString(), command, password, ref error_Status);

                        String Mac_Adress = answer_from_ethernet.Replace(command + "|OK|", "");
                        Mac_Adress = Mac_Adress.Replace("\r\n", "");

                        new_ArduinoDevice.mac = Mac_Adress;
                        new_ArduinoDevice.ip = ia.ToString();
                        new_ArduinoDevice.password = password;
                        new_ArduinoDevice.name = device_name;
                        new_ArduinoDevice.responce = device_responce;

                        new_ArduinoDevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.Ethernet;

                        arduinoDevices.Add(new_ArduinoDevice);
                        arduinodevice = new_ArduinoDevice;
                    }
                }
                catch (WebException ex)
                {
                    String ERR = ex.Message;
                }
            }

           
            // Progress goes back to 0 when the scan ends, the same value it has before the scan
            // starts.
            searchProgress = 0;

        }

        //======================================
        // Preset
        //======================================

        public String Preset_Card(ArduinoDevice arduinoDevice, Boards board, bool Logging_0_1, String Dome_Stop_Delay, bool EthernetBoard_0_1, bool DHCP_0_1, String MacAddress, String IpAddress, bool setHomeSignalLow, String HttpPassword)
        {
            // The passed device's communication mode is set to USB for the run and put back before
            // returning.
            ArduinoDevice.Communication_Mode_Enum old_communication_mode = arduinoDevice.communication_mode;
            arduinoDevice.communication_mode = ArduinoDevice.Communication_Mode_Enum.USB;
            String localLogging = "0";
            String localEthernetBoard = "0";
            String localDHCP = "0";
            // The upper-case board name becomes the setMode argument; for example, Boards.slave
            // gives "setMode=SLAVE".
            String localBoard = Board_ToString(board).ToUpper();

            if (Logging_0_1)
            {
                localLogging = "1";
            }
            if (EthernetBoard_0_1)
            {
                localEthernetBoard = "1";
            }
            if (DHCP_0_1)
            {
                localDHCP = "1";
            }

            // With board set to complex, execute never adds the "slave=" prefix, so every preset
            // command goes to the card unprefixed.
            board = Boards.complex;

            execute(arduinodevice, board, Command_ToString(Commands.setMode, localBoard));
            execute(arduinodevice, board, Command_ToString(Commands.setLogging, "0"));
            execute(arduinodevice, board, Command_ToString(Commands.setHttpPassword, HttpPassword));
            
            execute(arduinodevice, board, Command_ToString(Commands.setEth, localEthernetBoard));
            execute(arduinodevice, board, Command_ToString(Commands.setDhcp, localDHCP));

            execute(arduinodevice, board, Command_ToString(Commands.clearDigitalInputModes));
            execute(arduinodevice, board, Command_ToString(Commands.clearThermostats));



            // The MAC and IP are sent only when the Ethernet option is on. Separators are dropped
            // first, so "AA-BB-CC-DD-EE-FF" and "AA:BB:CC:DD:EE:FF" both go as "AABBCCDDEEFF".
            if (EthernetBoard_0_1)
            {
                String mac = "";
                mac = MacAddress.Replace("-", "");
                mac = mac.Replace(":", "");
                execute(arduinodevice, board, Command_ToString(Commands.setMac, mac));
                execute(arduinodevice, board, Command_ToString(Commands.setIp, IpAddress));
            }

            execute(arduinodevice, board, Command_ToString(Commands.setEthWatchdog, "false"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            // The steps from here on are separated by 100 ms pauses. Every command is sent even if
            // an earlier one failed, and no reply is checked.
            execute(arduinodevice, board, Command_ToString(Commands.resetEncoderAPositionCounter));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setEncoderA, "32000"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.clearThermostats));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.clearRelayInputSwitches));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.clearDigitalInputModes));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.clearThermometerToggles));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.clearEmergencys));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            // The bool goes out as "TRUE" or "FALSE" through ToString().ToUpper().
            execute(arduinodevice, board, Command_ToString(Commands.setHomeSignalLow, setHomeSignalLow.ToString().ToUpper()));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setEmergencyShutterTimeout, "60"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setDomeDelay, Dome_Stop_Delay));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setEncoderADebounce, "2"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setEncoderATimeout, "1000"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setOpenOnlyOnHome, "false"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setOpenOnlyOnTelescopeAtHome, "false"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            execute(arduinodevice, board, Command_ToString(Commands.setCloudSensorIndex, "-25"));
            //--------------------------------
            System.Threading.Thread.Sleep(100);
            // resetSoft is sent after every setting above. The call then waits one second before
            // restoring the mode and returning.
            execute(arduinodevice, board, Command_ToString(Commands.resetSoft));
            //--------------------------------
            System.Threading.Thread.Sleep(1000);

            arduinoDevice.communication_mode = old_communication_mode;

            // Always returns "Ok"; failures of individual commands show up only in Command_Log and
            // last_command_Error_Status.
            return "Ok";
        }

        /// <summary>
        /// The master preset sends setHomeSignalLow=TRUE, while the slave and clamshell variants
        /// below send FALSE. All three forward the remaining arguments with Dome_Stop_Delay and
        /// Logging_0_1 swapped back into Preset_Card's order.
        /// </summary>
        public String Preset_Card_As_Master(ArduinoDevice arduinoDevice, Boards board, String Dome_Stop_Delay, bool Logging_0_1, bool EthernetBoard_0_1, bool DHCP_0_1, String MacAddress, String IpAddress, String HttpPassword)
        {
            return Preset_Card(arduinodevice, board, Logging_0_1, Dome_Stop_Delay, EthernetBoard_0_1, DHCP_0_1, MacAddress, IpAddress, true, HttpPassword);
        }

        public String Preset_Card_As_Slave(ArduinoDevice arduinoDevice, Boards board, String Dome_Stop_Delay, bool Logging_0_1, bool EthernetBoard_0_1, bool DHCP_0_1, String MacAddress, String IpAddress, String HttpPassword)
        {
            return Preset_Card(arduinodevice, board, Logging_0_1, Dome_Stop_Delay, EthernetBoard_0_1, DHCP_0_1, MacAddress, IpAddress, false, HttpPassword);
        }

        public String Preset_Card_As_Clamshell(ArduinoDevice arduinoDevice, Boards board, String Dome_Stop_Delay, bool Logging_0_1, bool EthernetBoard_0_1, bool DHCP_0_1, String MacAddress, String IpAddress, String HttpPassword)
        {
            return Preset_Card(arduinodevice, board, Logging_0_1, Dome_Stop_Delay, EthernetBoard_0_1, DHCP_0_1, MacAddress, IpAddress, false, HttpPassword);
        }



        /// <summary>
        /// Splits a status reply into per-board parts on "#"; for example, "a#b#c" gives three
        /// parts. A reply with no "#", or one starting with "#", gives null and
        /// wrong_GetStatus_command_format.
        /// </summary>
        private String[] getBoards(String card_answer, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            String[] KQ = null;

            if (card_answer.IndexOf("#") > 0)
            {
                KQ = card_answer.Split(new string[] { "#" }, StringSplitOptions.None);
            }
            else
            {
                error = command_error_status.wrong_GetStatus_command_format;
            }

            return KQ;
        }


        /// <summary>
        /// Serial round trip: writes the command as one line, waits 100 ms, then blocks on ReadLine
        /// for a single reply line, bounded by the nine-second ReadTimeout set in Connect. A
        /// timeout or I/O exception returns the exception message as the reply, with
        /// no_responce_from_COM_port. A null or closed port returns the text
        /// unknown_error_on_COM_port.
        /// </summary>
        private String execute_via_ComPort(String ComPortNumber, String command, String password, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            if (Connected == false)
            {
                error = command_error_status.card_is_not_connected;
                return error.ToString();
            }

            try
            {
                if (comPort != null)
                {
                    if (comPort.IsOpen)
                    {
                        if (comPort != null) { comPort.WriteLine(command); }
                        System.Threading.Thread.Sleep(100);
                        String KQ = "";
                        if (comPort != null) { KQ = comPort.ReadLine(); }

                        if (KQ == "The I/O operation has been aborted because of either a thread exit or an application request.")
                        {
                            error = command_error_status.unknown_error_on_COM_port;
                        }

                        return KQ;
                    }
                }
            }
            catch (Exception ex)
            {
                error = command_error_status.no_responce_from_COM_port;
                return ex.Message;
            }

            return command_error_status.unknown_error_on_COM_port.ToString();
        }

        /// <summary>
        /// HTTP round trip: the command becomes the query string after "/?" on the device's
        /// address, sent as a GET with nine-second timeouts and Basic credentials. Any failure,
        /// including a status other than OK, ends in the catch and returns the text
        /// IP_command_error.
        /// </summary>
        private String execute_via_Ethernet(String ip, String command, String password, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            if (Connected == false)
            {
                error = command_error_status.card_is_not_connected;
                return error.ToString();
            }

            try
            {
                Uri uri = new Uri("http://" + ip + "/?" + command);
                HttpWebRequest webRequest = (HttpWebRequest)WebRequest.Create(uri);

                webRequest.Timeout = 9000;
                webRequest.ReadWriteTimeout = 9000;

                //* Create a new CredentialCache object and fill it with the network credentials required to access the server.
                if (cache == null || cache.GetCredential(uri, "Basic") == null || cache.GetCredential(uri, "Basic").Password != password)
                {
                    // Rebuilt when no Basic credential is stored for this URI or the stored
                    // password differs from the one passed, so a password change takes effect on
                    // the next request.
                    cache = new CredentialCache();
                    cache.Add(uri, "Basic", new NetworkCredential("mivevia", password));
                }

                webRequest.Credentials = cache;
                HttpWebResponse webResponse = (HttpWebResponse)webRequest.GetResponse();

                // A status description other than "OK" is turned into an exception, so it takes
                // the same error path as a network failure.
                if (webResponse.StatusDescription != "OK")
                {
                    Console.WriteLine(webResponse.StatusDescription);
                    throw (new Exception("HTTP response"));
                }

                //* Obtain a 'Stream' object associated with the response object.
                Stream streamResponse = webResponse.GetResponseStream();
                StreamReader streamRead = new StreamReader(streamResponse);
                string readStream = streamRead.ReadToEnd();
                streamRead.Close();

                webResponse.Close();
                // Line breaks are removed from the whole body, so a multi-line reply comes back as
                // one string.
                readStream = readStream.Replace("\r\n", "");
                return readStream;
            }
            catch
            {
                error = command_error_status.IP_command_error;
                return error.ToString();
            }
        }

        /// <summary>
        /// Hands the command to the shared clamshell simulator and returns its answer as the reply.
        /// Any exception becomes IP_command_error, as with an HTTP failure.
        /// </summary>
        private String execute_via_ClamshellSimulator(String ip, String command, String password, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            if (Connected == false)
            {
                error = command_error_status.card_is_not_connected;
                return error.ToString();
            }

            try
            {
                //*******************
                String KQ = ClamshellBoardSimulator.execute(command);
                //*******************

                return KQ;
            }
            catch
            {
                error = command_error_status.IP_command_error;
                return error.ToString();
            }
        }

        /// <summary>
        /// Same pattern as the clamshell case, using the shared roll-off roof simulator.
        /// </summary>
        private String execute_via_RollOffRoofSimulator(String ip, String command, String password, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            if (Connected == false)
            {
                error = command_error_status.card_is_not_connected;
                return error.ToString();
            }

            try
            {
                //*******************
                String KQ = RollOffRoofBoardSimulator.execute(command);
                //*******************

                return KQ;
            }
            catch
            {
                error = command_error_status.IP_command_error;
                return error.ToString();
            }
        }

        /// <summary>
        /// Same pattern as the clamshell case, using the shared dome simulator.
        /// </summary>
        private String execute_via_DomeSimulator(String ip, String command, String password, ref command_error_status error)
        {
            error = command_error_status.no_Error;

            if (Connected == false)
            {
                error = command_error_status.card_is_not_connected;
                return error.ToString();
            }

            try
            {
                //*******************
                String KQ = DomeBoardSimulator.execute(command);
                //*******************

                return KQ;
            }
            catch
            {
                error = command_error_status.IP_command_error;
                return error.ToString();
            }
        }

        //======================================
        // SPECIAL
        //======================================

        public void Connect(ArduinoDevice arduinoDevice, ref command_error_status error)
        {
            Helper.WriteToLog(Helper.Log_FileName_Command, "-----");
            Helper.WriteToLog(Helper.Log_FileName_Command, "Connect - Date: " + DateTime.Now.ToString());
            Helper.WriteToLog(Helper.Log_FileName_Command, "-----");

            // Connect reads the mode and port from the arduinodevice field. For USB, an open port
            // is closed first, and the code waits one second before a new port is created and
            // opened.
            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.USB)
            {
                error = command_error_status.no_Error;

                try
                {
                    if (comPort != null && comPort.IsOpen)
                    {
                        comPort.Close();
                        Connected = false;
                        comPort = null;
                        System.Threading.Thread.Sleep(1000);
                    }

                    comPort = null;
                    comPort = new SerialPort();

                    // The nine-second ReadTimeout bounds every ReadLine in execute_via_ComPort.
                    comPort.PortName = arduinodevice.com_port_name;
                    comPort.ReadTimeout = 9000;
                    comPort.Open();

                    // Connected must be true before the probe, because execute returns
                    // card_is_not_connected otherwise.
                    Connected = true;

                    //=============================
                    String Result = execute(arduinodevice, Boards.master, Command_ToString(Commands.getFirmwareVersion));

                    // getFirmwareVersion serves as the probe, sent as master so no prefix is
                    // added. Any error, including a reply containing ERR, undoes the connection.
                    if(last_command_Error_Status == Arduino.command_error_status.no_Error)
                    {
                        // The mode reply is upper-cased and searched for OK|MASTER, OK|SLAVE and
                        // OK|CLAMSHELL. If none matches, DetectedBoardMode keeps its previous
                        // value.
                        Result = execute(arduinodevice, Boards.master, Command_ToString(Commands.getMode));
                        //Master    
                        if (Result.ToUpper().Contains("OK|MASTER"))
                        {
                            DetectedBoardMode = Boards.master;
                        }
                        //Slave
                        if (Result.ToUpper().Contains("OK|SLAVE"))
                        {
                            DetectedBoardMode = Boards.slave;
                        }
                        //Clamshell
                        if (Result.ToUpper().Contains("OK|CLAMSHELL"))
                        {
                            DetectedBoardMode = Boards.clamshell;
                        }
                    }
                    else
                    {
                        Connected = false;
                        error = command_error_status.can_not_open_COM_port;
                    }

                }
                catch (Exception ex)
                {
                    // Exceptions from closing, creating or opening the port end up here and leave
                    // the card not connected.
                    Connected = false;
                    error = command_error_status.can_not_open_COM_port;
                }
            }

            // Ethernet has nothing to open, so Connected is set directly and the same two probes
            // decide the result, with can_not_open_IP_address on failure.
            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.Ethernet)
            {
                error = command_error_status.no_Error;

                Connected = true;

                //=============================
                String Result = execute(arduinodevice, Boards.master, Command_ToString(Commands.getFirmwareVersion));

                if (last_command_Error_Status == Arduino.command_error_status.no_Error)
                {
                    Connected = true;

                    Result = execute(arduinodevice, Boards.master, Command_ToString(Commands.getMode));
                    //Master    
                    if (Result.ToUpper().Contains("OK|MASTER"))
                    {
                        DetectedBoardMode = Boards.master;
                    }
                    //Slave
                    if (Result.ToUpper().Contains("OK|SLAVE"))
                    {
                        DetectedBoardMode = Boards.slave;
                    }
                    //Clamshell
                    if (Result.ToUpper().Contains("OK|CLAMSHELL"))
                    {
                        DetectedBoardMode = Boards.clamshell;
                    }
                }
                else
                {
                    Connected = false;
                    error = command_error_status.can_not_open_IP_address;
                }
            }

            // Simulators need no probe; each one fixes the board mode: clamshell for the clamshell
            // simulator, slave for the roll-off roof one and master for the dome one. These
            // branches leave error unchanged, so it keeps the caller's value.
            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.ClamshellSimulator)
            {
                Connected = true;
                DetectedBoardMode = Boards.clamshell;
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.RollOffRoofSimulator)
            {
                Connected = true;
                DetectedBoardMode = Boards.slave;
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.DomeSimulator)
            {
                Connected = true;
                DetectedBoardMode = Boards.master;
            }
        }

        /// <summary>
        /// Like Connect, reads the mode from the arduinodevice field. For USB, Connected becomes
        /// false only when an open port was closed; a null or already closed port leaves Connected
        /// as it was. The other modes just clear Connected.
        /// </summary>
        public void DisConnect(ArduinoDevice arduinoDevice, ref command_error_status error)
        {
            Helper.WriteToLog(Helper.Log_FileName_Command, "-----");
            Helper.WriteToLog(Helper.Log_FileName_Command, "DisConnect - Date: " + DateTime.Now.ToString());
            Helper.WriteToLog(Helper.Log_FileName_Command, "-----");

            error = command_error_status.no_Error;

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.USB)
            {
                try
                {
                    if (comPort != null)
                    {
                        if (comPort.IsOpen)
                        {
                            comPort.Close();
                            comPort = null;
                            Connected = false;
                        }
                    }
                }
                catch (Exception ex)
                {
                    error = command_error_status.can_not_close_COM_port;
                }
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.Ethernet)
            {
                Connected = false;
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.ClamshellSimulator)
            {
                Connected = false;
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.RollOffRoofSimulator)
            {
                Connected = false;
            }

            if (arduinodevice.communication_mode == ArduinoDevice.Communication_Mode_Enum.DomeSimulator)
            {
                Connected = false;
            }
        }

        //Public method
        public String execute(ArduinoDevice arduinoDevice, Boards board, String command)
        {
            // Commands built from numbers formatted in the current culture are normalised to "."
            // as the decimal separator: with a "," culture, "setDomeDelay=1,5" is sent as
            // "setDomeDelay=1.5". Every occurrence of the separator is replaced, not only those
            // inside numbers.
            String decimalSeparator = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            if (command.Contains(decimalSeparator))
            {
                command = command.Replace(decimalSeparator,".");
            }

            // Waits for a running call to finish, checking once per second. After ten checks it
            // proceeds even if the flag is still set.
            if (execute_lock == true)
            {
                int local_wait = 0;
                while (execute_lock == true && local_wait < 10)
                {
                    System.Threading.Thread.Sleep(1000);
                    local_wait++;
                }
            }

            execute_lock = true;

            // Without a connection, nothing is sent. The attempt is logged, all three boards are
            // marked disconnected, and the error name is returned instead of the usual "sent |
            // reply" text.
            if (Connected == false)
            {
                last_command_Error_Status = command_error_status.card_is_not_connected;
                Command_Log.Add(command.ToString(), last_command_Error_Status);
                //---------------------------------------
                Status_Master.isConnected = CheckState.Unchecked;
                Status_Slave.isConnected = CheckState.Unchecked;
                Status_Clamshell.isConnected = CheckState.Unchecked;
                execute_lock = false;
                return last_command_Error_Status.ToString();
            }

            String Command_to_sent = command;
            // A command for the slave board is addressed through the master by prefixing the board
            // name, so "getStatus" becomes "slave=getStatus".
            if (board == Boards.slave)
            {
                Command_to_sent = Board_ToString(board) + "=" + command;
            }

            // When the connected card is itself the slave, the prefix is removed again so the card
            // receives the bare command. Replace removes every occurrence of the name followed by
            // "=".
            if (DetectedBoardMode == Boards.slave)
            {
                Command_to_sent = Command_to_sent.Replace(Board_ToString(board) + "=", "");
            }

            String responce_from_board = "";
            // Reset before dispatch, so the value read after execute belongs to this command; each
            // transport then sets it through its ref parameter.
            last_command_Error_Status = Arduino.command_error_status.no_Error;
            switch (arduinoDevice.communication_mode)
            {
                case ArduinoDevice.Communication_Mode_Enum.USB:
                    responce_from_board = execute_via_ComPort(arduinoDevice.com_port_name, Command_to_sent, arduinoDevice.password, ref last_command_Error_Status);                    
                    break;
                case ArduinoDevice.Communication_Mode_Enum.Ethernet:
                    responce_from_board = execute_via_Ethernet(arduinoDevice.ip, Command_to_sent, arduinoDevice.password, ref last_command_Error_Status);
                    break;
                case ArduinoDevice.Communication_Mode_Enum.ClamshellSimulator:
                    responce_from_board = execute_via_ClamshellSimulator(arduinoDevice.ip, Command_to_sent, arduinoDevice.password, ref last_command_Error_Status);
                    break;
                case ArduinoDevice.Communication_Mode_Enum.RollOffRoofSimulator:
                    responce_from_board = execute_via_RollOffRoofSimulator(arduinoDevice.ip, Command_to_sent, arduinoDevice.password, ref last_command_Error_Status);
                    break;
                case ArduinoDevice.Communication_Mode_Enum.DomeSimulator:
                    responce_from_board = execute_via_DomeSimulator(arduinoDevice.ip, Command_to_sent, arduinoDevice.password, ref last_command_Error_Status);
                    break;                
                // A mode outside the five handled ones sends nothing.
                default:
                    last_command_Error_Status = command_error_status.wrong_Communication_Mode_Selected;
                    responce_from_board = command_error_status.wrong_Communication_Mode_Selected.ToString();
                    break;
            }
            String Result = Command_to_sent;
            String local_Card_Status = responce_from_board;

            // Any reply whose upper-case form contains ERR counts as a board-side error, but only
            // if the transport succeeded. A transport error name such as IP_command_error
            // therefore keeps its own status.
            if (last_command_Error_Status == command_error_status.no_Error && responce_from_board.ToUpper().Contains("ERR"))            
            {
                last_command_Error_Status = command_error_status.adruino_command_error;
            }         
            
            // The returned text always starts with the sent command, as in "getMode |
            // getMode|OK|MASTER". That is why Connect searches it with Contains and Reply_Value
            // takes the text after the last '|'.
            Result = Command_to_sent + " | " + responce_from_board;



            Command_Log.Add(Result, last_command_Error_Status);

            //----- only for getStatus or getLocalStatus //
            bool master_checkstatus_fine = false;
            bool slave_checkstatus_fine = false;
            bool clamshell_checkstatus_fine = false;
            //==============================================
            if (command.Contains("getStatus") || command.Contains("getLocalStatus"))
            {
                // A status command always starts a fresh four-slot array, and last_Card_Status
                // keeps the reply without its echo for the parsing below. Contains matches the
                // keyword anywhere, so "slave=getStatus" also counts.
                status_boards =new String[4];

                last_Card_Status = local_Card_Status;
                last_Card_Status = Helper.RemoveGetStausCommand(last_Card_Status);
            }

            // Status text is laid out as master#slave#complex, with a clamshell part fourth, as
            // the strings built for the slave and clamshell modes show. The master part is
            // converted only when Helper.CheckStatusFormat returns true, but the complex flags are
            // read regardless.
            if (((command.Contains("getStatus") || command.Contains("getLocalStatus"))) && DetectedBoardMode == Boards.master)
            {
                master_checkstatus_fine = Helper.CheckStatusFormat(Boards.master, last_Card_Status);
                if (master_checkstatus_fine)
                {
                    Convert_Card_Status(ref Status_Master, last_Card_Status, Boards.master);
                }


                //--
                status_boards[0] = Helper.Get_Card_Staus_Board(last_Card_Status, Boards.master);

                status_boards[2] = Helper.Get_Card_Staus_Board(last_Card_Status, Boards.complex);

                // The complex flags come from positions 1 to 4, matching the IS_ members of Pins;
                // the inpD_ members are used only for their numbers.
                Status_Complex.IS_SLAVE_ONLINE = CCheckState(Helper.Get_Card_Status_Value(last_Card_Status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Detect230));
                Status_Complex.IS_COMPLEX_COMMAND_CALIBRATING = CCheckState(Helper.Get_Card_Status_Value(last_Card_Status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Open));
                Status_Complex.IS_COMPLEX_COMMAND_FINDING_HOME = CCheckState(Helper.Get_Card_Status_Value(last_Card_Status, Boards.complex, Sections.inputs_Digital, Pins.inpD_EncoderStatus));
                Status_Complex.IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CCheckState(Helper.Get_Card_Status_Value(last_Card_Status, Boards.complex, Sections.inputs_Digital, Pins.inpD_DomeAtHome));

                // The slave part is parsed only when the master reports the slave online.
                // Otherwise Status_Slave keeps its last values and status_boards[1] stays null.
                if (Status_Complex.IS_SLAVE_ONLINE == CheckState.Checked)
                {
                    //--
                    slave_checkstatus_fine = Helper.CheckStatusFormat(Boards.slave, last_Card_Status);
                    if (slave_checkstatus_fine)
                    {
                        Convert_Card_Status(ref Status_Slave, last_Card_Status, Boards.slave);
                    }

                    status_boards[1] = Helper.Get_Card_Staus_Board(last_Card_Status, Boards.slave);
                }
            }

            if (((command.Contains("getStatus") || command.Contains("getLocalStatus"))) && DetectedBoardMode == Boards.slave)
            {
                // A slave card answers with its own status only, so the expected layout is rebuilt
                // around it. The reply "s" becomes "s#s#1:0:0:0", which fills the master and slave
                // places and adds a complex part whose first flag marks the slave online and whose
                // other flags are cleared.
                String local_proper_status = last_Card_Status + "#" + last_Card_Status + "#1:0:0:0";
                slave_checkstatus_fine = Helper.CheckStatusFormat(Boards.slave, local_proper_status);
                if (slave_checkstatus_fine)
                {
                    Convert_Card_Status(ref Status_Slave, local_proper_status, Boards.slave);
                }

                Status_Complex.IS_SLAVE_ONLINE = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Detect230));
                Status_Complex.IS_COMPLEX_COMMAND_CALIBRATING = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Open));
                Status_Complex.IS_COMPLEX_COMMAND_FINDING_HOME = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_EncoderStatus));
                Status_Complex.IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_DomeAtHome));

                if (status_boards == null)
                {
                    status_boards = new String[3];
                }

                status_boards[1] = Helper.Get_Card_Staus_Board(last_Card_Status, Boards.slave);
            }

            if (((command.Contains("getStatus") || command.Contains("getLocalStatus"))) && DetectedBoardMode == Boards.clamshell)
            {
               // Same idea for a clamshell card, with the reply also placed fourth: "c" becomes
               // "c#c#1:0:0:0#c".
               String local_proper_status = last_Card_Status + "#" + last_Card_Status + "#1:0:0:0#" + last_Card_Status;
               clamshell_checkstatus_fine = Helper.CheckStatusFormat(Boards.clamshell, local_proper_status);
                
               Convert_Card_Status(ref Status_Clamshell, local_proper_status, Boards.clamshell);

               status_boards = null;
               status_boards = new String[4];

               status_boards[3] = Helper.Get_Card_Staus_Board(last_Card_Status, Boards.clamshell);
               // From here on, Status_Slave and Status_Clamshell refer to the same object, so
               // anything reading or writing the slave status sees the clamshell readings.
               Status_Slave = Status_Clamshell;

               Status_Complex.IS_SLAVE_ONLINE = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Detect230));
               Status_Complex.IS_COMPLEX_COMMAND_CALIBRATING = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_Open));
               Status_Complex.IS_COMPLEX_COMMAND_FINDING_HOME = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_EncoderStatus));
               Status_Complex.IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CCheckState(Helper.Get_Card_Status_Value(local_proper_status, Boards.complex, Sections.inputs_Digital, Pins.inpD_DomeAtHome));
            }

            // IP, COM and board-reported errors count toward the disconnect threshold. The counter
            // is capped at 3, and three failures in a row mark the boards as disconnected. Other
            // statuses fall into the success branch and reset the counter.
            if (last_command_Error_Status == command_error_status.IP_command_error || last_command_Error_Status == command_error_status.adruino_command_error
                || last_command_Error_Status == command_error_status.no_responce_from_COM_port || last_command_Error_Status == command_error_status.unknown_error_on_COM_port)
            {
                error_counter++;

                if (error_counter > 2)
                {
                    error_counter = 3;
                }
            }
            else
            {
                error_counter = 0;
                //---------------------------------------

                if (DetectedBoardMode == Boards.master)
                {
                    Status_Master.isConnected = CheckState.Checked;
                }

                // Order matters here. This else unchecks the slave for every case except a master
                // with the slave online, and the slave branch right after checks it again. In
                // clamshell mode, the shared object is unchecked here and then checked by the
                // clamshell branch, so it ends Checked.
                if (DetectedBoardMode == Boards.master && Status_Complex.IS_SLAVE_ONLINE == CheckState.Checked)
                {
                    Status_Slave.isConnected = CheckState.Checked;
                }
                else
                {
                    Status_Slave.isConnected = CheckState.Unchecked;
                }

                if (DetectedBoardMode == Boards.slave)
                {
                    Status_Slave.isConnected = CheckState.Checked;
                }

                if (DetectedBoardMode == Boards.clamshell)
                {
                    Status_Clamshell.isConnected = CheckState.Checked;
                }


            }

            // Applies after successes and failures alike: the online flag from the latest status
            // reply keeps overriding the slave's state for the commands that follow.
            if (Status_Complex.IS_SLAVE_ONLINE == CheckState.Unchecked)
            {
                Status_Slave.isConnected = CheckState.Unchecked;
            }

            // Failures on three calls in a row give counts 1, 2 and 3. The third marks the
            // detected board disconnected and resets the count to 0, and a later success marks the
            // board connected again.
            if (error_counter == 3)
            {
                if (DetectedBoardMode == Boards.master)
                {
                    Status_Master.isConnected = CheckState.Unchecked;
                    Status_Slave.isConnected = CheckState.Unchecked;
                }

                if (DetectedBoardMode == Boards.slave)
                {
                    Status_Slave.isConnected = CheckState.Unchecked;
                }

                if (DetectedBoardMode == Boards.clamshell)
                {
                    Status_Clamshell.isConnected = CheckState.Unchecked;
                }

                error_counter = 0;
            }

            // Released at the end of every completed call; the early not-connected return releases
            // it as well.
            execute_lock = false;

            return Result;
        }

        //======================================
        // POWER SWITCH
        //======================================

        /// <summary>
        /// The part of a reply after its last '|', as "5.6" from "getFirmwareVersion | getFirmwareVersion|OK|5.6".
        /// </summary>
        private static String Reply_Value(String result)
        {
            // Without any '|', LastIndexOf gives -1 and the whole text is returned, for example
            // "card_is_not_connected" when there is no connection.
            return result.Substring(result.LastIndexOf('|') + 1);
        }

        /// <summary>
        /// Returns "?" whenever the command failed in any way, including a board reply containing
        /// ERR, instead of passing on the error text.
        /// </summary>
        public String getBootloaderVersion(Boards board)
        {
            String KQ = Reply_Value(execute(arduinodevice, board, Command_ToString(Commands.getBootloaderVersion)));
            if (last_command_Error_Status != command_error_status.no_Error) KQ = "?";
            return KQ;
        }

        /// <summary>
        /// The card clock runs in UTC, sent and read as seconds since 1970-01-01.
        /// </summary>
        public String setCardTime(Arduino card, Boards board)
        {
            // Whole seconds since the Unix epoch in UTC; the cast drops the fraction, so 90.7
            // seconds after the epoch is sent as "setCardTime=90".
            long seconds = (long)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalSeconds;
            return card.execute(card.arduinodevice, board, Command_ToString(Commands.setCardTime, seconds.ToString()));
        }

        /// <summary>
        /// An unreadable reply gives 1970-01-01 00:00:00, the time of a card whose clock was never set.
        /// </summary>
        public DateTime GetCardTime(Arduino card, Boards board)
        {
            long seconds = 0;
            // TryParse leaves 0 on failure, which yields the epoch. The resulting DateTime has
            // Kind Unspecified but holds UTC, so TimeZone() must be added for local display.
            long.TryParse(Reply_Value(card.execute(card.arduinodevice, board, Command_ToString(Commands.getCardTime))), out seconds);
            return new DateTime(1970, 1, 1).AddSeconds(seconds);
        }

        /// <summary>
        /// The offset of this computer's local time from UTC, to be added to GetCardTime.
        /// </summary>
        public TimeSpan TimeZone()
        {
            // Uses the offset in force at the moment of the call, and Card_Minutes uses the same
            // value. A daylight-saving change after that point is not reflected in times already
            // converted.
            return TimeZoneInfo.Local.GetUtcOffset(DateTime.Now);
        }

        /// <summary>
        /// on and off are local "HH:mm" times and go to the card as minutes of its UTC day;
        /// a blank or unreadable time goes as -1, which switches nothing.
        /// </summary>
        public String SetRelayOnOffTime(Arduino card, Boards board, pins_Relays relay, String on, String off)
        {
            // The relay goes as its number, for example Telescope_Light as 7. Card_Minutes never
            // returns blank, so all three parts always reach the card: on "07:30", off "" and a
            // +02:00 offset send "setRelayOnOffTime=7:330:-1".
            return card.execute(card.arduinodevice, board, Command_ToString(Commands.setRelayOnOffTime, ((int)relay).ToString(), Card_Minutes(on), Card_Minutes(off)));
        }

        /// <summary>
        /// Converts a local clock time to the matching minute of the UTC day, from 0 to 1439.
        /// </summary>
        private String Card_Minutes(String local_time)
        {
            TimeSpan t;
            // TimeSpan.TryParse reads a bare number as days, so "7" means seven days and is
            // rejected like any value of 24 hours or more. Negative spans and null also give -1.
            if (local_time == null || !TimeSpan.TryParse(local_time.Trim(), out t) || t.TotalMinutes >= 1440 || t.Ticks < 0) return "-1";
            // Subtracts the UTC offset and wraps the result into one day. C# % keeps the sign, so
            // 1440 is added before the second %: at +02:00, "01:00" gives 60 - 120 = -60, which
            // becomes 1380, or 23:00 UTC. At -05:00, "22:00" gives 1320 + 300 = 1620, wrapped to
            // 180. The int cast truncates toward zero, dropping seconds.
            int minutes = ((int)(t.TotalMinutes - TimeZone().TotalMinutes) % 1440 + 1440) % 1440;
            return minutes.ToString();
        }
    }
}
