/*
 * Finds thermostat devices on the serial ports and exchanges framed byte commands with each one.
 * The outer class disconnects any earlier devices, then tries every port name the system reports
 * and keeps those that answer a temperature read. Each device object owns one SerialPort. Its
 * getters and setters build a short payload and hand it to Command, which retries _Command;
 * _Command wraps the payload as STX, data, ETX and an XOR checksum, writes it, and extracts the
 * payload from the reply frame. Temperatures travel as text with '.' as the decimal point, and
 * every setter succeeds only when the reply matches an expected value.
 */
using System;
using System.IO.Ports;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace USBthermostate
{
    /// <summary>
    /// Holds the connected thermostats; Search rebuilds the list and callers reach each device
    /// through TermostatsList.
    /// </summary>
    class USBthermostateClass
    {
        /// <summary>
        /// Rebuilds TermostatsList from scratch. Existing entries are disconnected and dropped
        /// before probing, so an object kept from an earlier search is left with a closed port.
        /// Each port name gets a fresh TermostatClass, and only those whose Connect succeeds are
        /// added; for example, three ports of which one answers gives 1.
        /// </summary>
        public int Search()
        {
            foreach (TermostatClass item in TermostatsList)
            {
                item.Disconnect();
            }
            TermostatsList.Clear();
            // With no port names the loop is skipped and Search returns 0.
            string[] PortsNames = SerialPort.GetPortNames();
            foreach (string item in PortsNames)
            {
                TermostatClass TheTermostat = new TermostatClass();
                // Connect closes the port itself when the probe fails, so a rejected candidate is
                // simply not added.
                if (TheTermostat.Connect(item))
                {
                    TermostatsList.Add(TheTermostat);
                }
            }
            return TermostatsList.Count();
        }
        /// <summary>
        /// Rewritten by Search; after a search it holds only the devices that answered the probe
        /// read.
        /// </summary>
        public List<TermostatClass> TermostatsList = new List<TermostatClass>();
        /*---------------------------------------------------------------------------------------*/
        /*---------------------------------------------------------------------------------------*/
        /*************************************************************************************************************/
        public class TermostatClass
        {
            /// <summary>
            /// Assigned by Connect and used by every command; it stays null until Connect runs.
            /// </summary>
            SerialPort Port;
            // Коннект «аданного порта, если не удалось закрыт порт
            public bool Connect(string PortName)
            {
                try
                {
                    // Opens at 19200 baud, 8 data bits, no parity and one stop bit. The 200 ms
                    // read timeout bounds each Port.Read in _Command, so a silent port fails with
                    // a timeout instead of blocking.
                    Port = new SerialPort(PortName, 19200,
                        Parity.None, 8, StopBits.One);
                    Port.ReadTimeout = 200;
                    Port.WriteTimeout = 100;
                    Port.Open();
                    double temp = 0;
                    // Probes the port with the GetTempIn read and discards the value; a port that
                    // does not return a valid frame and a number is not kept.
                    bool b = GetTempIn(ref temp);
                    if (!b)
                    {
                        Port.Close();
                    }
                    return b;
                }
                catch
                {
                    // Any exception, such as a port that is in use or cannot be opened, maps to
                    // false.
                    return false;
                }
            }
            // ќтсоединитьс€ от порта если св€зь была успешно установлена, отключитьс€
            public bool Disconnect()
            {
                // Closes only an open port, so a second call does nothing more; the result is true
                // in every case.
                if (Port.IsOpen == true)
                {
                    Port.Close();
                }
                return true;
            }
            //---------------------------------------------------------------------------------------
            // ”становить порог включени€ минимального потенциометра 
            public bool SetPotOnMin(double temp)
            {
                // The four threshold setters differ only in the command byte handed to WriteTemp;
                // success means the device echoed the formatted value back.
                return WriteTemp(66, temp);
            }
            // ”становить порог включени€ максимального потенциометра 
            public bool SetPotOnMax(double temp)
            {
                return WriteTemp(67, temp);
            }
            // ”становить порог выключени€ минимального потенциометра 
            public bool SetPotOffMin(double temp)
            {
                return WriteTemp(68, temp);
            }
            // ”становить порог выключени€ максимального потенциометра 
            public bool SetPotOffMax(double temp)
            {
                return WriteTemp(69, temp);
            }
            // ѕрочитать порог включени€ минимального потенциометра 
            public bool GetPotOnMin(ref double temp)
            {
                // Each threshold getter sends its one command byte through ReadTemp and leaves
                // temp unchanged when the read fails.
                return ReadTemp(70, ref temp);
            }
            // ѕрочитать порог включени€ максимального потенциометра 
            public bool GetPotOnMax(ref double temp)
            {
                return ReadTemp(71, ref temp);
            }
            // ѕрочитать порог выключени€ минимального потенциометра 
            public bool GetPotOffMin(ref double temp)
            {
                return ReadTemp(72, ref temp);
            }
            // ѕрочитать порог выключени€ максимального потенциометра 
            public bool GetPotOffMax(ref double temp)
            {
                return ReadTemp(73, ref temp);
            }
            //---------------------------------------------------------------------------------------
            // ѕрочитать температуру включени€
            public bool GetTempOn(ref double pot)
            {
                // Uses the same ReadTemp path; a device reply of Err yields PositiveInfinity with
                // a true result.
                return ReadTemp(51, ref pot);
            }
            // ѕрочитать температуру выключени€
            public bool GetTempOff(ref double pot)
            {
                return ReadTemp(52, ref pot);
            }
            // ѕрочитать внутреннюю температуру
            public bool GetTempIn(ref double temp)
            {
                // Connect also uses this read as its probe for a working device.
                return ReadTemp(49, ref temp);
            }
            // ѕрочитать внешнюю температуру
            public bool GetTempExt(ref double temp)
            {
                return ReadTemp(50, ref temp);
            }
            //---------------------------------------------------------------------------------------
            public enum WorkMode { Automatic = 1, PCControl = 2, PCManual = 3 }
            // ”становить режим работы
            public bool SetWorkMode(WorkMode wm)
            {
                byte[] TxArr = new byte[2];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'6';
                // The mode goes out as an ASCII digit, so PCControl (2) is sent as 0x32, the
                // character '2'.
                TxArr[1] = (byte)((byte)wm + 0x30);
                if (Command(TxArr, ref RxArr))
                {
                    // The reply is compared with the raw enum value, not with the digit that was
                    // sent: PCControl succeeds only if the first payload byte is 2.
                    if (RxArr[0] == (byte)(wm))
                        return true;
                    return false;
                }
                return false;
            }
            // ѕрочитать режим работы
            public bool GetWorkMode(ref WorkMode wm)
            {
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'W';
                if (Command(TxArr, ref RxArr))
                {
                    // The whole payload is decoded and must equal a full mode name such as
                    // Automatic; any other text returns false and leaves wm as it was.
                    String strRes = Encoding.UTF8.GetString(RxArr);
                    switch (strRes)
                    {
                        case "Automatic":
                            wm = WorkMode.Automatic;
                            break;
                        case "PCControl":
                            wm = WorkMode.PCControl;
                            break;
                        case "PCManual":
                            wm = WorkMode.PCManual;
                            break;
                        default: return false;
                    }
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            public enum Sensor { Internal = 1, External = 2 }
            // ”становить датчик регулировани€ температуры
            public bool SetSensor(Sensor tr)
            {
                byte[] TxArr = new byte[2];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'7';
                // Uses the same digit encoding as SetWorkMode: External (2) goes out as '2', and
                // the check expects the raw value 2 back.
                TxArr[1] = (byte)((byte)tr + 0x30);
                if (Command(TxArr, ref RxArr))
                {
                    if (RxArr[0] == (byte)tr)
                        return true;
                    return false;
                }
                return false;
            }
            // ѕрочитать датчик регулировани€ температуры
            public bool GetSensor(ref Sensor IntExt)
            {
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'S';
                if (Command(TxArr, ref RxArr))
                {
                    // Only the exact texts Internal and External are accepted; for any other text
                    // IntExt is left untouched.
                    String strRes = Encoding.UTF8.GetString(RxArr);
                    switch (strRes)
                    {
                        case "Internal": IntExt = Sensor.Internal; break;
                        case "External": IntExt = Sensor.External; break;
                        default: return false;
                    }
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            // «адать температуру включени€ в режиме управлени€ по COM порту 
            public bool SetTempOn(double temp)
            {
                return WriteTemp(56, temp);
            }
            // «адать температуру выключени€ в режиме управлени€ по COM порту
            public bool SetTempOff(double temp)
            {
                return WriteTemp(57, temp);
            }
            // ѕрочитать температуру включени€ в режиме управлени€ по COM порту 
            public bool GetTempOn_PC_Controll(ref double temp)
            {
                return ReadTemp(79, ref temp);
            }
            // ѕрочитать температуру выключени€ в режиме управлени€ по COM порту
            public bool GetTempOff_PC_Controll(ref double temp)
            {
                return ReadTemp(80, ref temp);
            }
            //---------------------------------------------------------------------------------------
            //  ѕрочитать состо€ние реле
            public bool GetRel(ref bool rel)
            {
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'5';
                if (Command(TxArr, ref RxArr))
                {
                    // Only the reply texts Relay ON and Relay OFF set rel; anything else returns
                    // false and leaves rel unchanged.
                    String strRes = Encoding.UTF8.GetString(RxArr);
                    switch (strRes)
                    {
                        case "Relay ON": rel = true; break;
                        case "Relay OFF": rel = false; break;
                        default: return false;

                    }
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            // ”становить состо€ние 
            public bool SetRel(bool rel)
            {
                byte[] TxArr = new byte[2];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'A';
                // The requested state follows the command byte as the character '1' or '0'.
                if (rel == true)
                    TxArr[1] = (byte)'1';
                else
                    TxArr[1] = (byte)'0';
                if (Command(TxArr, ref RxArr))
                {
                    String strRes = Encoding.UTF8.GetString(RxArr);
                    // The reply text must match the requested state, so a device that answers
                    // Relay OFF to a request to switch on gives false.
                    switch (strRes)
                    {
                        case "Relay ON":
                            if (rel == true)
                                return true;
                            return false;
                        case "Relay OFF":
                            if (rel == false)
                                return true;
                            return false;
                        default: return false;
                    }
                }
                return false;
            }

            //---------------------------------------------------------------------------------------
            // получить им€ порта 
            public bool GetPortName(ref String PortName)
            {
                try
                {
                    // Reading the name while Port is still null throws, and the catch turns that
                    // into false.
                    PortName = Port.PortName;
                    return true;
                }
                catch
                {
                    return false;
                }
            }
            //---------------------------------------------------------------------------------------
            public bool GetFirmwareVer(ref String Ver)
            {
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'V';
                if (Command(TxArr, ref RxArr))
                {
                    // The full reply payload is returned as text with no parsing.
                    Ver = Encoding.UTF8.GetString(RxArr);
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            public bool GetID(ref String id)
            {
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'N';
                if (Command(TxArr, ref RxArr))
                {
                    id = Encoding.UTF8.GetString(RxArr);
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            public bool SetID(String id)
            {
                // Cuts the id to at most 32 UTF-16 characters, so a 40-character name keeps its
                // first 32.
                id = id.Substring(0, Math.Min(id.Length, 32));
                // The length sent is the UTF-8 byte count, not the character count. At most three
                // bytes per character, or four per surrogate pair, gives at most 96 bytes, so the
                // count always fits the two digits below.
                byte[] id_bytes = Encoding.UTF8.GetBytes(id);
                byte[] TxArr = new byte[id_bytes.Length + 3];
                byte[] RxArr = new byte[1];
                TxArr[0] = (byte)'M';
                // The payload is 'M', two decimal length digits, then the id bytes; for example
                // Room1 gives 'M', '0', '5' and then five bytes.
                String LenStr = id_bytes.Length.ToString("d2");
                TxArr[1] = (byte)LenStr[0];
                TxArr[2] = (byte)LenStr[1];
                for (int i = 0; i < id_bytes.Length; i++)
                {
                    TxArr[i + 3] = id_bytes[i];
                }
                if (Command(TxArr, ref RxArr))
                {
                    // Only the first reply byte is checked, and it must be the character M.
                    if ('M' != RxArr[0])
                        return false;
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------------------------
            private bool ReadTemp(byte command, ref double temp)
            {
                // Sends the one-byte command and parses the reply payload as a number; temp is
                // written only on a parsed value or on an Err reply.
                byte[] TxArr = new byte[1];
                byte[] RxArr = new byte[1];
                TxArr[0] = command;
                if (Command(TxArr, ref RxArr))
                {
                    byte DelSeparator = (byte)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.ToCharArray()[0];
                    for (int i = 0; i < RxArr.Length; i++)
                    {
                        if (RxArr[i] == (byte)'.')
                            RxArr[i] = DelSeparator;
                    }
                    String strRes = Encoding.UTF8.GetString(RxArr);
                    // A reply of exactly Err counts as success with PositiveInfinity, so callers
                    // must test for infinity rather than rely on the return value.
                    if (strRes == "Err")
                        temp = Double.PositiveInfinity;
                    else
                        try
                        {
                            // Unparsable text, including an empty payload, lands in the catch and
                            // returns false.
                            temp = Convert.ToDouble(strRes);
                        }
                        catch
                        {
                            return false;
                        }
                    return true;
                }
                return false;
            }

            //---------------------------------------------------------------------------------------
            private bool WriteTemp(byte command, double temp)
            {
                // F1 rounds to one decimal place in the current culture: 23.46 gives 23.5, or 23,5
                // where the separator is a comma.
                String StrTemp = temp.ToString("F1");
                byte[] TxArr = new byte[StrTemp.Length + 2];
                byte[] RxArr = new byte[1];

                TxArr[0] = command;
                // The second byte is the text length plus 0x30, so a four-character value like
                // 23.5 is announced as the digit '4'.
                TxArr[1] = (byte)((byte)(StrTemp.Length) + (byte)0x30);

                byte DelSeparator = (byte)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator.ToCharArray()[0];
                // The culture's separator is replaced with '.' so the device always receives a
                // dot; F1 output of a finite number contains exactly one separator to find.
                StrTemp = ReplaceAtIndex(StrTemp.IndexOf((char)DelSeparator), '.', StrTemp);

                for (int i = 0; i < StrTemp.Length; i++)
                {
                    TxArr[i + 2] = (byte)StrTemp[i];
                }
                if (Command(TxArr, ref RxArr))
                {
                    // The device must echo the value: every sent character must reappear at the
                    // same position in the reply. A reply of 23.4 or 23. to a sent 23.5 gives
                    // false, while extra trailing reply bytes are ignored.
                    for (int i = 0; i < StrTemp.Length; i++)
                    {
                        if (i >= RxArr.Length || StrTemp[i] != (char)RxArr[i])
                            return false;
                    }
                    return true;
                }
                return false;
            }
            //---------------------------------------------------------------------//--------------------------------
            private static string ReplaceAtIndex(int index, char NewChar, string str)
            {
                // The index must lie within str, or the array access throws.
                var chars = str.ToCharArray();
                chars[index] = NewChar;
                return string.Join("", chars);
            }
            //---------------------------------------------------------------------
            // выполнить комманду с повторными попытками
            private bool Command(byte[] TxData, ref byte[] RxData)
            {
                // Retries _Command until an attempt returns true. The counter is tested after each
                // try and decremented after the test, so a starting value of 3 allows four
                // attempts in total.
                bool RetValue = false;
                // varible to mark the number of attempts to connect
                int attempt = 3;
                do
                {
                    // RxData is replaced only by a successful attempt, so on failure the caller's
                    // array keeps its earlier contents.
                    RetValue = _Command(TxData, ref RxData);
                    if (RetValue == true) // просто выходим из функции
                        break;
                } while (attempt-- > 0);
                return RetValue;
            }
            //---------------------------------------------------------------------
            private bool _Command(byte[] TxData, ref byte[] RxData)
            {
                byte[] TxBuf;
                byte[] RxBuf = new byte[100];
                // The frame is STX (2), the payload, ETX (3) and one checksum byte; for example,
                // payload {49} becomes {2, 49, 3, 48}.
                TxBuf = new byte[2 + TxData.Length + 1];// 3 for STX ETX and Checksum
                int i = 0;
                TxBuf[i++] = 2;//STX
                int counter = 0;
                // i starts at 1, just after STX, and runs to TxData.Length, copying the payload in
                // order.
                for (; i < TxData.Length + 1; i++)
                {
                    TxBuf[i] = TxData[counter++];
                }
                TxBuf[i++] = 3;//ETX
                // The checksum XORs every byte before it, STX and ETX included.
                TxBuf[i] = xor(TxBuf, (TxBuf.Length - 1));

                try
                {
                    // Stale bytes are discarded first so the reply scan below starts at this
                    // command's answer.
                    Port.DiscardInBuffer();
                    Port.DiscardOutBuffer();
                    Port.Write(TxBuf, 0, TxBuf.Length);
                    int RxCount = 0;//for incomin bytes
                    int MarkerEndOfData = 0;
                    do
                    {
                        // Reads up to 15 bytes per call at the current fill position; a read that
                        // times out throws, and the catch returns false.
                        RxCount += Port.Read(RxBuf, RxCount, 15);

                        // Looks for an ETX that has at least one byte after it for the checksum;
                        // position 0 is taken to be STX and skipped.
                        for (int c = 1; c < RxCount; c++)
                        {
                            if ((RxBuf[c] == 3) && ((c + 1) < RxCount))//the end of pocket
                            {
                                MarkerEndOfData = 50;
                                // RxCount becomes the payload length, because with STX at 0 and
                                // ETX at c the payload spans positions 1 to c-1. Setting the
                                // marker to 50 ends the read loop, which otherwise stops after 50
                                // reads.
                                RxCount = c - 1;
                                break;
                            }
                        }
                    } while (MarkerEndOfData++ < 50);
                    // The byte after ETX, at RxCount + 2, must equal the XOR of STX, payload and
                    // ETX; for a reply of 23.5, ETX sits at 5 and the checksum at 6.
                    if (RxBuf[RxCount + 2] == xor(RxBuf, RxCount + 2))
                    {
                        int ind = 0;
                        // Payload bytes 1 to RxCount are copied into a new array sized exactly to
                        // the payload, so callers see a length of RxCount.
                        RxData = new byte[RxCount];
                        for (i = 1; i <= RxCount; i++)
                        {
                            RxData[ind++] = RxBuf[i];
                        }
                        return true;
                    }
                    return false;
                }
                catch
                {
                    return false;
                }
            }
            //---------------------------------------------------------------------
            private byte xor(byte[] data, int DataLen)
            {
                // XORs the first DataLen bytes of data; data[0] is read unconditionally, so data
                // must not be empty.
                byte RetVal = data[0];
                for (int i = 1; i < DataLen; i++)
                {
                    RetVal ^= data[i];
                }
                return RetVal;
            }
            /*---------------------------------------------------------------------*/
        }
        /***************************************************************************************/
    }
}
