/*
 * Finds and drives temperature controllers attached to serial ports. Search closes any devices
 * found earlier, then tries every port name the system reports. Each candidate opens its port at
 * 19200 baud 8N1 and counts as found only if a temperature read over it succeeds. Every public
 * getter and setter on a found device builds a short command payload and passes it to Command,
 * which retries _Command. _Command wraps the payload in a 0x02 … 0x03 frame with an XOR checksum,
 * writes it, reads back a framed reply and hands out its payload. Replies are ASCII text, which is
 * parsed as a number, matched against fixed words or checked as an echo.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO.Ports;
using System.Globalization;


namespace USBtermostate
    {
    /// <summary>
    /// Owns the list of found thermostats, and Search is the only code here that fills it.
    /// </summary>
    public class USBtermostateClass
        {
        /// <summary>
        /// Поиск термостатов на всех COM портах
        /// </summary>
        /// <returns>Количество найденных термостатов</returns>
        public int Search()
        {
            // Closing the previous ports first lets the new probe reopen them; a port still held
            // open would make Open fail, and Connect would report that device as not found.
            foreach (TermostatClass termostat in TermostatsList)
            {
                termostat.Disconnect();
            }
            TermostatsList.Clear();

            // Each name gets its own fresh TermostatClass, and failed candidates are dropped
            // without being kept anywhere.
            string[] portNames = SerialPort.GetPortNames();
            foreach (string portName in portNames)
            {
                TermostatClass termostat = new TermostatClass();
                if (termostat.Connect(portName))
                {
                    TermostatsList.Add(termostat);
                }
            }
            // Equals the number of ports whose probe answered, which is zero when no ports exist
            // or none responded.
            return TermostatsList.Count();
        }

        /// <summary>
        /// Rebuilt from scratch by each Search call; entries keep their ports open until Disconnect
        /// or the next Search.
        /// </summary>
        public List<TermostatClass> TermostatsList = new List<TermostatClass>();

        /// <summary>
        /// One instance per port; Connect must succeed before any other call, since every request
        /// writes through Port.
        /// </summary>
        public class TermostatClass
        {
            /// <summary>
            /// Created by Connect and used by every command; it stays null until Connect runs.
            /// </summary>
            private SerialPort Port;
 
 
            /// <summary>
            /// Работа с СOM портами
            /// </summary>
            public bool Connect(string PortName)
            {
                try
                {
                    // The timeouts bound how long a silent port can stall a probe: a Read with
                    // nothing arriving for 200 ms throws TimeoutException, which _Command turns
                    // into false.
                    Port = new SerialPort(PortName, 19200, Parity.None, 8, StopBits.One);
                    Port.ReadTimeout = 200;
                    Port.WriteTimeout = 100;
                    Port.Open();
                    Double tmpTemp = 0.0;


                    // The probe is a valid framed reply to an internal temperature read, which is
                    // what identifies a thermostat on this port; the value itself is discarded.
                    bool result = GetTempIn(ref tmpTemp);
                    if (!result) Port.Close();
                    return result;
                }
                catch
                {
                    // Open failures, such as a port that is already in use, land here and report
                    // the port as not found.
                    return false;
                }

            }
            public bool Disconnect()
            {
                // A second call finds the port closed and does nothing, but Port is null before
                // Connect and this check would then throw.
                if (Port.IsOpen)
                {
                    Port.Close();
                }
                return true;
            }
            /// <summary>
            /// Задает минимальную температуру который можно установить на регуляторе
            /// </summary>
            /// <param name="temp">Минимальная температура</param>

            public bool SetPotOnMin(double temp)
            {
                // The four limit setters differ only in command byte; WriteTemp sends the value as
                // one-decimal text and succeeds only on an exact echo.
                return WriteTemp(0x42, temp);
            }
            /// <summary>
            /// Задает максимальную температуру который можно установить на регуляторе
            /// </summary>
            /// <param name="temp">Максимальная температура регулирования</param>
            public bool SetPotOnMax(double temp)
            {
                return WriteTemp(0x43, temp);
            }
            public bool SetPotOffMin(double temp)
            {
                return WriteTemp(0x44, temp);
            }
            public bool SetPotOffMax(double temp)
            {
                return WriteTemp(0x45, temp);
            }
            public bool GetPotOnMin(ref double temp)
            {
                // The matching getters read the limits back through ReadTemp, which yields
                // PositiveInfinity when the device answers Err.
                return ReadTemp(0x46, ref temp);
            }
            public bool GetPotOnMax(ref double temp)
            {
                return ReadTemp(0x47, ref temp);
            }
            public bool GetPotOffMin(ref double temp)
            {
                return ReadTemp(0x48, ref temp);
            }
            public bool GetPotOffMax(ref double temp)
            {
                return ReadTemp(0x49, ref temp);
            }

            public bool GetTempOn(ref double pot)
            {
                return ReadTemp(0x33, ref pot);
            }
            public bool GetTempOff(ref double pot)
            {
                return ReadTemp(0x34, ref pot);
            }
            /// <summary>
            /// Connect also uses this read as the probe that decides whether a port holds a
            /// thermostat.
            /// </summary>
            public bool GetTempIn(ref double temp)
            {
                return ReadTemp(0x31, ref temp);
            }
            public bool GetTempExt(ref double temp)
            {
                return ReadTemp(0x32, ref temp);
            }
            /// <summary>
            /// Задает режим работы регулятора
            /// </summary>
            /// <param name="wm">WorkMode</param>
            public bool SetWorkMode(WorkMode wm)
            {
                byte[] data= new byte[2];
                byte[] ret = new byte[1];

                data[0] = 0x36;
                // The mode number is sent as its ASCII digit, so Automatic (1) goes out as 0x31.
                data[1] =(byte)((byte)wm+0x30);

                if (Command(data, ref ret) == true)
                {


                    // Success needs the first reply byte to equal the plain enum value (1 for
                    // Automatic), not the digit that was sent.
                    if (ret[0] == (byte)wm)
                        return true;
                    else
                        return false;                

                }
                else
                {
                    return false;
                }

            }
            public bool GetWorkMode(ref WorkMode wm)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];

                data[0] = 0x57;
              
                if(Command(data, ref ret)==true)
                {
                    // The whole reply payload is taken as text, so it must match a mode name
                    // exactly; any other text returns false and leaves wm unchanged.
                    string strWorkMode = System.Text.Encoding.UTF8.GetString(ret);

                    switch (strWorkMode)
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
                        default:
                            return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }


            /// <summary>
            /// SetWorkMode turns these numeric values into the digit it transmits.
            /// </summary>
            public enum WorkMode : int
            {
                Automatic = 1,
                PCControl = 2,
                PCManual = 3
            }
            public enum Sensor : int
            {
                Internal = 1,
                External = 2
            }

            /// <summary>
            /// Задает датчик регулирования
            /// </summary>
            /// <param name="tr">Sensor</param>
            public bool SetSensor(Sensor tr)
            {
                byte[] data = new byte[2];
                byte[] ret = new byte[1];

                data[0] = 0x37;
                // Uses the same digit encoding as SetWorkMode: External (2) becomes 0x32, and the
                // reply is checked against the plain value 2.
                data[1] = (byte)((byte)tr+0x30);
             
                if (Command(data, ref ret) == true)
                {
                    if (ret[0] == (byte)tr)
                        return true;
                    else
                        return false;

                }
                else
                {
                    return false;
                }
               
            }
            public bool GetSensor(ref Sensor IntExt)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];

                data[0] = 0x53;

                if (Command(data, ref ret) == true)
                {
                    // Only the exact words Internal or External are accepted; otherwise IntExt is
                    // left unchanged and false is returned.
                    string strSensor = System.Text.Encoding.UTF8.GetString(ret);

                    switch (strSensor)
                    {
                        case "Internal" :
                            IntExt = Sensor.Internal;
                            break;
                        case "External":
                            IntExt = Sensor.External;
                            break;
                        default:
                            return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }
            }

            /// <summary>
            /// Задает температуру включения регулятора в PC режиме
            /// </summary>
            /// <param name="temp">Температура включения</param>
            public bool SetTempOn(double temp)
            {
                return WriteTemp(0x38, temp);
            }
            /// <summary>
            /// Задает температуру выключения регулятора в PC режиме
            /// </summary>
            /// <param name="temp">Температура выключения</param>
            public bool SetTempOff(double temp)
            {
                return  WriteTemp(0x39, temp);
            }

            public bool GetTempOn_PC_Controll(ref double temp)
            {
                return ReadTemp(0x4F, ref temp);
            }

            public bool GetTempOff_PC_Controll(ref double temp)
            {
                return ReadTemp(0x50, ref temp);
            }

            /// <summary>
            /// Получает состояние реле. 
            /// </summary>
            /// <param name="rel">Состояние реле: вкл выкл</param>
            public bool GetRel(ref bool rel)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];

                data[0] = 0x35;              
                if (Command(data,ref ret) == true)
                {
                    // The reply must be exactly Relay ON or Relay OFF; anything else returns
                    // false, and rel keeps its prior value.
                    string strRel = System.Text.Encoding.UTF8.GetString(ret);

                    switch (strRel)
                    {
                        case "Relay ON":
                            rel = true;
                            break;
                        case "Relay OFF":
                            rel = false;
                            break;
                        default:
                            return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }
            }

            /// <summary>
            /// Включает/выключает реле
            /// </summary>
            /// <param name="rel">Состояние реле:вкл/выкл</param>
            public bool SetRel(bool rel)
            {
                byte[] data = new byte[2];
                byte[] ret = new byte[1];

                string strRet;

                data[0] = 0x41;

                // 0x31 requests on and 0x30 requests off, the same digit encoding the mode and
                // sensor setters use.
                if (rel == true)
                {
                    data[1] = 0x31;
                }
                else
                {
                    data[1] = 0x30;
                }
                if (Command(data, ref ret) == true)
                {
                    strRet = System.Text.Encoding.UTF8.GetString(ret);

                    // The device reports the state it ended in, and success means that state
                    // matches the request, so a reply of Relay OFF after asking for on returns
                    // false.
                    switch (strRet)
                    {
                        case "Relay ON":
                            if (rel == true)
                            {
                                return true;
                            }
                            else
                            {
                                return false;
                            }

                        case "Relay OFF":
                            if (rel == false)
                            {
                                return true;
                            }
                            else
                            {
                                return false;
                            }

                        default:
                            return false;
                    }
                }
                else
                {
                    return false;
                }

            }

            public bool GetPortName(ref string PortName)
            {
                // The catch turns the null Port of an unconnected instance into false instead of
                // an exception.
                try
                {
                    PortName = Port.PortName;
                    return true;
                }
                catch
                {
                    return false;
                }
            }

            public bool GetFirmwareVer(ref string Ver)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];

                data[0] = 0x56;

                if (Command(data, ref ret) == true)
                {
                    // The reply payload is returned as text without any checking.
                    Ver = System.Text.Encoding.UTF8.GetString(ret);
                    return true;
                }
                else
                {
                    return false;
                }
            }

            /// <summary>
            /// Чтение ID термостата
            /// </summary>
            public bool GetID(ref string id)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];

                data[0] = 0x4E;

                if (Command(data, ref ret) == true)
                {
                    // As with GetFirmwareVer, any reply text is accepted verbatim.
                    id = System.Text.Encoding.UTF8.GetString(ret);
                    return true;
                }
                else
                {
                    return false;
                }

            }
            /// <summary>
            /// Задает ID термостата.
            /// </summary>
            /// <param name="id">Строка, используются первые 32 символа</param>
            public bool SetID(string id)
            {
                // A null id throws here, outside any catch. Truncation counts UTF-16 chars, so 32
                // chars give at most 96 UTF-8 bytes, and the length always fits the two digits
                // below.
                id = id.Substring(0, Math.Min(id.Length, 32));
                byte[] idBytes = Encoding.UTF8.GetBytes(id);
                // The payload is the command byte, then two length digits, then the id bytes.
                byte[] data = new byte[idBytes.Length + 1 + 2];
                byte[] ret = new byte[1];
                data[0] = 0x4D;

                // Example: an id of Pump1 is 5 bytes, which gives the digits '0' and '5', so the
                // payload is 0x4D '0' '5' followed by the five id bytes.
                string LenAsString = idBytes.Length.ToString("d2");
                data[1] = (byte)LenAsString[0];
                data[2] = (byte)LenAsString[1];

                for (int i = 0; i < idBytes.Length; i++)
                {
                    data[3 + i] = idBytes[i];
                }

                if (Command(data, ref ret) == true)
                {
                    // Success is judged only by the first reply byte echoing the command byte
                    // 0x4D.
                    if (data[0] != ret[0])
                    {
                        return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }


            /// <summary>
            /// Чтение температуры и преобразование ее в double
            /// </summary>
            /// <param name="command"> Приходит код команды</param>
            /// <param name="temp">Переменная куда попадет преобразованная температура</param>
            private bool ReadTemp(byte command, ref double temp)
            {
                byte[] data = new byte[1];
                byte[] ret = new byte[1];
                byte dec;

                data[0] = command;
                if (Command(data, ref ret) == true)
                {
                    dec = (byte)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator[0];
                
                    for (int i = 0;i < ret.Length;i++) {
                        if (ret[i] == '.')
                            ret[i] = dec;
                        }
                    

                    string result = System.Text.Encoding.UTF8.GetString(ret);
                    // Err is reported as success with PositiveInfinity, so callers must test the
                    // value and not just the return.
                    if (result == "Err")
                    {
                        temp = double.PositiveInfinity;
                    }
                    else
                    {
                        try
                        {
                            // Unparseable text returns false and leaves temp untouched.
                            temp = Convert.ToDouble(result);
                        }
                        catch
                        {
                            return false;
                        }
                    }
                    return true;
                }
                else
                {
                    return false;
                }
            }

            
            private bool WriteTemp(byte command, double temp)
            {
                
                // F1 fixes one decimal in the current culture, so 21 becomes 21.0 or 21,0, which
                // always contains a separator for the replacement below.
                string strTemp = temp.ToString("F1");//Форматная конвертация
                byte[] data = new byte[strTemp.Length + 2];
                byte[] ret = new byte[1];

                data[0] = command;
                // The length is sent as one character, 0x30 plus the count, so 21.0 (4 chars) goes
                // out as 0x34; this gives a decimal digit only for texts of up to 9 characters.
                data[1] = (byte)((byte)strTemp.Length+0x30);
                byte dec = (byte)System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator[0];
                // The device receives '.' whatever the local culture, which matches what ReadTemp
                // expects back.
                strTemp = ReplaceAtIndex(strTemp.IndexOf((char)dec), '.', strTemp);
                for (int i = 0; i < strTemp.Length; i++)
                {
                    data[2 + i] = (byte)strTemp[i];
                }

                if (Command(data, ref ret) == true)
                {
                    // Success requires the reply to echo the sent text byte for byte. A reply
                    // shorter than the text counts as a mismatch.
                    for (int i = 0; i < strTemp.Length; i++)
                    {
                        if (i >= ret.Length || strTemp[i] != ret[i])
                        {
                            return false;
                        }
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }

            /// <summary>
            /// The index must lie within the string, because IndexOf returning -1 would make the
            /// array assignment throw.
            /// </summary>
            private static string ReplaceAtIndex(int index, Char NewChar, string str)
                {
                    char[] chars = str.ToCharArray();
                    chars[index] = NewChar;
                    return string.Join("", chars);
                }
            
                private bool Command(byte[] TxData, ref byte[] RxData)
                {
                    bool ret = false;
                    // _Command runs at most four times: once, then again while the countdown from
                    // 3 stays above zero, and the loop stops at the first success.
                    int retry = 3;
                    do
                    {
                        ret = _Command(TxData, ref RxData);
                    } while ((ret == false) && (retry-- > 0));
                    return ret;
                }

                private bool _Command(byte[] TxData, ref byte[] RxData)
                {
                    // A frame is 0x02, the payload, 0x03 and then one checksum byte, hence three
                    // bytes more than the payload.
                    byte[] data = new byte[3 + TxData.Length];
                    byte[] buf = new byte[100];
                    int len = 0, i;
                    int retry;
                    data[len++] = 0x02;
                    // len starts at 1 after the 0x02, so the loop copies every payload byte into
                    // positions 1 onward.
                    for (i = 0; len < TxData.Length + 1; i++)
                    {
                        data[len++] = TxData[i];
                    }
                    data[len++] = 0x03;
                    // The checksum XORs every byte before it, the start and end markers included.
                    // For payload 0x31 the frame is 02 31 03, and the checksum is 02^31^03 = 30.
                    data[len] = xor(data, data.Length - 1);
                    try
                    {
                        // Clearing both buffers drops leftovers from an earlier attempt, so the
                        // reply read next belongs to this request.
                        Port.DiscardInBuffer();
                        Port.DiscardOutBuffer();
                        Port.Write(data, 0, data.Length);
                        len = 0;
                        retry = 0;
                        do
                        {
                            // Reads up to 15 bytes at a time, appending after what has already
                            // arrived; a timeout or a read past the 100-byte buffer throws and
                            // ends in the catch as false.
                            len += Port.Read(buf, len, 15);
                            for (i = 1; i < len; i++)
                            {
                                // The first 0x03 with at least one byte after it (the checksum)
                                // ends the frame. len becomes the payload length, meaning the
                                // bytes between the 0x02 at index 0 and that 0x03.
                                if (buf[i] == 0x03)
                                {
                                    if ((i + 1) < len)
                                    {

                                        // Setting retry to 50 makes the loop condition fail and
                                        // stops reading.
                                        retry = 50;
                                        len = i - 1;
                                        break;
                                    }
                                }
                            }
                        }
                        while (retry++ < 50);
                        // The checksum sits right after the 0x03 at len+2 and is recomputed over
                        // buf[0] through buf[len+1]. Example: reply 02 41 42 03 xx gives len 2 and
                        // compares buf[4] with 02^41^42^03.
                        if (buf[len + 2] == xor(buf, len + 2))
                        {
                            i = 0;
                            // The new array means callers always get exactly the payload length,
                            // whatever array they passed in.
                            RxData = new byte[len];
                            for (int j = 1; j <= len; j++)
                            {
                                RxData[i++] = buf[j];//Записывает входящие данные из порта в буфер
                            }
                            return true;
                        }
                        return false;
                    }
                    catch
                    {
                        // Timeouts, closed ports and out-of-range buffer indexes all end here as a
                        // failed attempt, which Command may retry.
                        return false;
                    }
                }

                private byte xor(byte[] data, int DataLen)
                {
                    // XORs data[0] through data[DataLen-1]; with DataLen 0 or 1 it returns data[0]
                    // alone.
                    byte ret = data[0];
                    for (int i = 1; i < DataLen; i++)
                    {
                        ret ^= data[i];
                    }
                    return ret;
                }
            }

    }
}
