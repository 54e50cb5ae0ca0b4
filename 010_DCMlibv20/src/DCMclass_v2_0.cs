using System;
using System.Text;
using System.Runtime.InteropServices;
using System.IO;

namespace DCMlib_v2_0
{
    public class DCMClass_v2_0
    {
        #region DLL

        #region FTD2XX DLL function definition
        /// <summary>
        /// FTHandle is declared as uint, so handles are 32 bits in this binding.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_OpenEx(void* pSerialNumber, uint Flags, ref uint FTHandle);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Close(uint FTHandle);
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(void* pNumDevices, void* Arg, uint Flags);
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_ListDevices(uint IndexDevice, void* pSerialNumber, uint Flags);
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Write(uint FTHandle, void* Buffer, uint BytesToWrite, ref uint BytesWritten);
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_Read(uint FTHandle, void* Buffer, uint BytesToRead, ref uint BytesReturned);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetTimeouts(uint FTHandle, uint ReadTimeout, uint WriteTimeout);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDivisor(uint FTHandle, ushort Divisor);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetBaudRate(uint FTHandle, uint dwBaudRate);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetDataCharacteristics(uint FTHandle, byte WordLength, byte StopBits, byte Parity);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetFlowControl(uint FTHandle, ushort FlowControl, byte Xon, byte Xoff);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_Purge(uint FTHandle, uint Mask);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_GetStatus(uint FTHandle, ref uint AmountInRxQueue, ref uint AmountInTxQueue, ref uint EventStatus);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetUSBParameters(uint FTHandle, uint InTransferSize, uint OutTransferSize);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_ResetDevice(uint FTHandle);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetChars(uint ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_SetLatencyTimer(uint ftHandle, byte Timer);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_CyclePort(uint ftHandle);
        [DllImport("ftd2xx.dll")]
        private static extern unsafe uint FT_GetDeviceInfo(uint FTHandle, ref uint FT_DEVICE, ref uint FT_ID, void* pSerialNumber, void* pDescription, void* nic);
        [DllImport("ftd2xx.dll")]
        private static extern uint FT_GetComPortNumber(uint FTHandle, ref short ReadTimeout);
        #endregion

        #region Const DLL
        //FT_ListDevices Flags
        const uint FT_LIST_NUMBER_ONLY = 0x80000000;
        /// <summary>
        /// FT_OPEN_BY_DESCRIPTION makes FT_OpenEx take a device description string instead of a
        /// serial number.
        /// </summary>
        const uint FT_OPEN_BY_DESCRIPTION = 0x00000002;
        const uint FT_LIST_BY_INDEX = 0x40000000;
        const uint FT_LIST_ALL = 0x20000000;

        //FT_SetFlowControl
        const ushort FT_FLOW_NONE = 0x0000;
        const ushort FT_FLOW_RTS_CTS = 0x0100;

        //FT_Purge
        const uint FT_PURGE_TX = 2;

        //Serial port settings
        const uint CReadTimeout = 30;
        /// <summary>
        /// These values are passed unchanged to the D2XX setters in ConnectionSettings.
        /// </summary>
        const uint CWriteTimeout = 1;
        const uint CBaudRate = 115200;
        const byte CWordLength = 8;
        const byte CStopBits = 0;
        const byte CParity = 0;
        /// <summary>
        /// CDeadmanTimeout is not read by any code here.
        /// </summary>
        const uint CDeadmanTimeout = 2;
        const byte CLatencyTimer = 16;
        #endregion


        //Connection constant STATUS
        public uint CurFTHandle = 0;

        #region Private settings protocol

        /// <summary>
        /// Settings usb-connection
        /// </summary>
        /// <returns>FT_OK or other error</returns>
        private uint ConnectionSettings()
        {
            // Each setting is applied only if the previous one returned FT_OK (0). The first
            // failing status is returned, and the later settings are not applied.
            uint Status = (uint)e.NO_ERROR;

            // The device is reset before configuration so that the settings below start from a
            // known state.
            Status = FT_ResetDevice(CurFTHandle);
            if (Status == (uint)e.NO_ERROR)
            {                
                // The USB IN transfer size is 64 bytes. 0 is passed for OUT.
                Status = FT_SetUSBParameters(CurFTHandle, 64, 0);
                if (Status == (uint)e.NO_ERROR)
                {
                    // The latency timer is 16 ms. The driver flushes short IN packets after this
                    // time, which adds to each reply's round trip.
                    Status = FT_SetLatencyTimer(CurFTHandle, CLatencyTimer);

                    if (Status == (uint)e.NO_ERROR)
                    {
                        Status = FT_SetBaudRate(CurFTHandle, CBaudRate);

                        if (Status == (uint)e.NO_ERROR)
                        {
                            // In the D2XX constants, 8 bits with StopBits 0 and Parity 0 mean 8
                            // data bits, one stop bit and no parity (8N1).
                            Status = FT_SetDataCharacteristics(CurFTHandle, CWordLength, CStopBits, CParity);
                            if (Status == (uint)e.NO_ERROR)
                            {
                                // Read timeout 30 ms, write timeout 1 ms. Read and Write each make
                                // a single call, so these bound one attempt.
                                Status = FT_SetTimeouts(CurFTHandle, CReadTimeout, CWriteTimeout);
                                if (Status == (uint)e.NO_ERROR)
                                {
                                    // No flow control. The Xon and Xoff characters passed are not
                                    // used in this mode.
                                    Status = FT_SetFlowControl(CurFTHandle, FT_FLOW_NONE, 0x01, 0x02);
                                    if (Status == (uint)e.NO_ERROR)
                                    {
                                        // Event and error characters are disabled, so data bytes
                                        // are never treated as special characters.
                                        Status = FT_SetChars(CurFTHandle, 0, 0, 0, 0);
                                    }
                                }
                            }
                        }
                    }
                }                           
            }

            return Status;  
        }

        /// <summary>
        /// Clear serial queue input
        /// </summary>
        /// <param name="FTHandle">Handle of FT device</param>
        /// <returns>On success, an error code corresponding to the response from FT_Read</returns>
        private unsafe uint ClearQueue(uint FTHandle)
        {
            uint Status = (uint)e.NO_ERROR;
            uint RxBytes = 0;
            uint TxBytes = 0;
            uint EventDWord = 0;

            Status = FT_GetStatus(FTHandle, ref RxBytes, ref TxBytes, ref EventDWord);

            // RxBytes is a snapshot from FT_GetStatus. Bytes that arrive after it are not drained.
            // FT_Read is called once, because timer starts at 1.
            if (RxBytes != 0)
            {
                uint BytesRead = 0;
                Byte[] RxBuffer = new Byte[RxBytes];
                fixed (byte* prx = RxBuffer)
                {
                    int timer = 1;
                    do
                    {
                        Status = FT_Read(FTHandle, prx, RxBytes, ref BytesRead);
                        timer--;
                    } while ((Status == (uint)e.NO_ERROR) && (BytesRead != RxBytes) && (timer > 0));
                }
            }

            // Only the transmit buffer is purged. The receive side was emptied by the read above.
            if (TxBytes != 0)
            {
                FT_Purge(FTHandle, FT_PURGE_TX);               
            }

            return Status;
        }
    
        /// <summary>
        /// Write data in USB
        /// </summary>
        /// <param name="Command">Command number from instruction set</param>
        /// <param name="Buff">Input buffer with data to write</param>
        /// <returns>On success, an error code corresponding to the response from FT_Write</returns>
        private unsafe uint Write(Byte Command, Byte[] Buff)
        {
            uint Status = (uint)e.NO_ERROR;
            // The frame is 4 header bytes plus the payload. The payload length goes into a single
            // byte, so payloads must stay under 256 bytes.
            UInt32 Length_Buff = Convert.ToUInt32(Buff.Length + 4);
            UInt32 BytesWritten = 0;

            //Clear queue before new comand
            ClearQueue(this.CurFTHandle);
            //***
            BytesWritten = 0;

            //write Data
            Byte[] WriteBuffer = new Byte[Length_Buff];
            // The packet is header, payload length, command, XOR checksum, then payload. The
            // checksum byte starts at zero in the new array and is XORed with every other byte, so
            // it must sit at index 3 and be folded before the payload is copied. Example:
            // SetDigitalChannel with wire channel 2 sends AA 02 09 A3 02 00, because
            // AA^02^09^02^00 = A3.
            WriteBuffer[0] = header;
            WriteBuffer[3] ^= WriteBuffer[0];
            WriteBuffer[1] = (byte)Buff.Length;
            WriteBuffer[3] ^= WriteBuffer[1];
            WriteBuffer[2] = Command;
            WriteBuffer[3] ^= WriteBuffer[2];
            for (uint i = 0; i < Buff.Length; i++)
            {
                WriteBuffer[i + 4] = Buff[i];
                WriteBuffer[3] ^= Buff[i];
            }
            fixed (Byte* pbtBuffer = WriteBuffer)
            {
                int timer = 1;
                do
                {
                    Status = FT_Write(CurFTHandle, pbtBuffer, Length_Buff, ref BytesWritten);
                    timer--;
                } while ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesWritten) && (timer > 0));
                //Transmit of data have been complite witn error
                if ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesWritten))
                {
                    Status = (uint)e.WRITE_TIMEOUT_ERROR;
                }
            }
            return Status;
        }


        /// <summary>
        /// Write data in USB
        /// </summary>
        /// <param name="Command">Command number from instruction set</param>
        /// <returns>On success, an error code corresponding to the response from FT_Write</returns>
        private unsafe uint Write(Byte Command)
        {
            uint Status = (uint)e.NO_ERROR;
            UInt32 Length_Buff = 4;
            UInt32 BytesWritten = 0;

            //Clear queue before new comand
            ClearQueue(this.CurFTHandle);
            //***

            //write Data
            Byte[] WriteBuffer = new Byte[Length_Buff];
            // A command with no payload is four bytes. Example: ConnectionTest is AA 00 05 AF,
            // because AA^00^05 = AF.
            WriteBuffer[0] = header;
            WriteBuffer[3] ^= WriteBuffer[0];
            WriteBuffer[1] = 0;
            WriteBuffer[3] ^= WriteBuffer[1];
            WriteBuffer[2] = Command;
            WriteBuffer[3] ^= WriteBuffer[2];

            fixed (Byte* pbtBuffer = WriteBuffer)
            {
                int timer = 1;
                do
                {
                    Status = FT_Write(CurFTHandle, pbtBuffer, Length_Buff, ref BytesWritten);
                    timer--;
                } while ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesWritten) && (timer > 0));
                //Transmit of data have been complite witn error
                if ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesWritten))
                {
                    Status = (uint)e.WRITE_TIMEOUT_ERROR;
                }
            }
            return Status;
        }

        /// <summary>
        /// Read data from USB
        /// </summary>
        /// <param name="Command">Command number from instruction set</param>
        /// <param name="Buff">Output buffer for data from the device</param>
        /// <returns>On success, an error code corresponding to the response from FT_Read</returns>
        private unsafe uint Read(ref Byte Command, ref Byte[] Buff)
        {
            uint Status = (uint)e.NO_ERROR;
            // The expected frame is the 4-byte header plus exactly Buff.Length payload bytes. The
            // caller sizes Buff to the reply it expects for that command.
            UInt32 Length_Buff = Convert.ToUInt32(Buff.Length + 4);
            Byte[] ReadBufferByte = new Byte[Length_Buff];
            UInt32 BytesReceived = 0;

            // timer starts at 1, so the loop calls FT_Read exactly once. FT_Read returns when
            // Length_Buff bytes arrive or when the 30 ms read timeout set in ConnectionSettings
            // expires. A short count then becomes READ_TIMEOUT_ERROR below.
            int timer = 1;
            fixed (Byte* pbtBuffer = ReadBufferByte)
            {
                do
                {
                    BytesReceived = 0;
                    Status = FT_Read(CurFTHandle, pbtBuffer, Length_Buff, ref BytesReceived);
                    timer--;
                } while ((Status == (uint)e.NO_ERROR) && (Length_Buff > BytesReceived) && (timer > 0));
            }
            
            //Read butes have been complite witn error
            if ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesReceived))
            {
                // Fewer bytes than the full frame within the read timeout is reported as
                // READ_TIMEOUT_ERROR, and Buff is left untouched.
                Status = (uint)e.READ_TIMEOUT_ERROR;
            }
                //Read all butes succesfull
            else if (Status == (uint)e.NO_ERROR)
            {
                
                // The reply checksum is the XOR of header, length, command and payload, and it
                // must equal byte 3. The payload is copied into Buff before the check, so the
                // caller's buffer is filled even when the status reports an error.
                Byte Check = ReadBufferByte[0];
                Check ^= ReadBufferByte[1];
                Command = ReadBufferByte[2];
                Check ^= ReadBufferByte[2];

                for (int i = 0; i < Buff.Length; i++)
                {
                    Buff[i] = ReadBufferByte[i + 4];
                    Check ^= ReadBufferByte[i + 4];
                }
                if (ReadBufferByte[3] != Check)
                {
                    Status = (uint)e.CHECKSUM_ERROR;
                }
                // The length test runs after the checksum test and overwrites its status. A reply
                // whose length differs from Buff.Length is reported as a length error, or as
                // unsupported if the device answered with FunctionNotSupported, even if the
                // checksum was also bad.
                if (ReadBufferByte[1] != Buff.Length)
                {
                    // FunctionNotSupported replies carry no payload, so they always fail the
                    // length test when a payload is expected. They are then reported as
                    // unsupported by the firmware.
                    if (ReadBufferByte[2] == (byte)c.FunctionNotSupported)
                    {
                        Status = (uint)e.FUNCTION_NOT_SUPPORTED_BY_FIRMWARE;
                    }
                    else
                    {
                        Status = (uint)e.PACKET_LENGTH_ERROR;
                    }
                }
            }

            return Status;
        }

        /// <summary>
        /// Read data from USB
        /// </summary>
        /// <param name="Command">Command number from instruction set </param>
        /// <returns>On success, an error code corresponding to the response from FT_Read</returns>
        private unsafe uint Read(ref Byte Command)
        {
            uint Status = (uint)e.NO_ERROR;
            UInt32 Length_Buff = 4;
            Byte[] ReadBufferByte = new Byte[4];
            UInt32 BytesReceived = 0;

            int timer = 1;
            fixed (Byte* pbtBuffer = ReadBufferByte)
            {
                do
                {
                    BytesReceived = 0;
                    Status = FT_Read(CurFTHandle, pbtBuffer, Length_Buff, ref BytesReceived);
                    timer--;
                } while ((Status == (uint)e.NO_ERROR) && (Length_Buff > BytesReceived) && (timer > 0));
            }

            //Read butes have been complite witn error
            if ((Status == (uint)e.NO_ERROR) && (Length_Buff != BytesReceived))
            {
                Status = (uint)e.READ_TIMEOUT_ERROR;
            }
            //Read all butes succesfull
            else if (Status == (uint)e.NO_ERROR)
            {
                
                // A payload-less reply must carry length 0 and a matching checksum. The switch
                // below runs even after a checksum error, so a device code of 2, 3 or 4 replaces
                // CHECKSUM_ERROR with the matching e value.
                Byte Check = ReadBufferByte[0];
                Check ^= ReadBufferByte[1];
                Command = ReadBufferByte[2];
                Check ^= ReadBufferByte[2];
                if ((ReadBufferByte[3] != Check) || (ReadBufferByte[1] != 0))
                {
                    Status = (uint)e.CHECKSUM_ERROR;
                }
                // Device reply codes (c values) are translated here into library error codes (e
                // values). Any other code leaves the status unchanged, and the caller compares it
                // with ACK_c.
                switch (ReadBufferByte[2])
                {
                    case (byte)c.FunctionNotSupported:
                        Status = (uint)e.FUNCTION_NOT_SUPPORTED;
                        break;
                    case (byte)c.MontionConflict:
                        Status = (uint)e.MONTION_CONFLICT;
                        break;
                    case (byte)c.ParamError:
                        Status = (uint)e.PARAM_ERROR;
                        break;
                }
            }

            return Status;
        }
        #endregion 


        #region Functions
        /// <summary>
        /// Write Read command DCM
        /// </summary>
        /// <param name="Command">Command</param>
        /// <param name="Buff">Buffer write</param>
        /// <returns>FT_OK or other error</returns>
        private uint WriteCommand(byte Command, Byte[] Buff)
        {
            uint Error = (uint)e.NO_ERROR;
            uint i = 0;
            Byte Res = new Byte();

            // Every exchange is bracketed by card_busy. WaitForFree waits up to busy_time for
            // another exchange to finish, and card_busy is cleared on every exit path below.
            if (WaitForFree(ref Error))
            {
                card_busy = true;
                // Up to five write/read attempts. The loop returns on the first reply that is both
                // well formed and ACK_c.
                do
                {
                    i++;
                    Error = Write(Command, Buff);
                    if (Error == (uint)e.NO_ERROR)
                    {
                        Error = Read(ref Res);
                        if ((Error == (uint)e.NO_ERROR) && (Res == (byte)c.ACK_c))
                        {
                            card_busy = false;
                            return (uint)e.NO_ERROR;
                        }
                        else if (Error == (uint)e.NO_ERROR)
                        {
                            // A well-formed reply that is not ACK_c is returned as its raw command
                            // byte, so Error then holds a c value, not an e value. Example: a
                            // ParamError reply is caught in Read and becomes PARAM_ERROR (7). Any
                            // other non-ACK command byte is passed through as is.
                            Error = Res;
                        }
                    }
                } while (i < 5);
                // A failure is logged only once, after all attempts. The command name comes from
                // enum c.
                if (Error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)(Command)).ToString("F"), Error);
                }
                card_busy = false;
            }

            return Error;
        }

        /// <summary>
        /// Write Read command DCM
        /// </summary>
        /// <param name="Command">Command number</param>
        /// <returns>FT_OK or other error</returns>
        private uint WriteCommand(byte Command)
        {
            uint Error = (uint)e.NO_ERROR;
            uint i = 0;
            Byte Res = new Byte();

            if (WaitForFree(ref Error))
            {
                card_busy = true;
                do
                {
                    i++;
                    // If Write fails, Error holds the status that Write returned.
                    Error = Write(Command);
                    if (Error == (uint)e.NO_ERROR)
                    {
                        Error = Read(ref Res);
                        if ((Error == (uint)e.NO_ERROR) && (Res == (byte)c.ACK_c))
                        {
                            card_busy = false;
                            return (uint)e.NO_ERROR;
                        }
                        else if (Error == (uint)e.NO_ERROR)
                        {
                            Error = Res;
                        }
                    }
                } while (i < 5);
                if (Error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)(Command)).ToString("F"), Error);
                }
                card_busy = false;
            }

            return Error;
        }

        /// <summary>
        /// Read command DCM
        /// </summary>
        /// <param name="Command">Command number</param>
        /// <param name="Buff">Buffer read</param>
        /// <returns>FT_OK or other error</returns> 
        private uint ReadCommand(byte Command, ref Byte[] Buff)
        {
            uint Error = (uint)e.NO_ERROR;
            uint i = 0;
            Byte Res = new Byte();

            if (WaitForFree(ref Error))
            {
                card_busy = true;
                // Here the loop runs while i <= 5, giving up to six attempts.
                do
                {
                    i++;
                    Error = Write(Command);
                    if (Error == (uint)e.NO_ERROR)
                    {
                        // Buff is filled even on a failed attempt, so after an error the caller
                        // reads whatever the last reply held, or zeros.
                        Error = Read(ref Res, ref Buff);

                        if ((Error == (uint)e.NO_ERROR) && (Res == (byte)c.ACK_c))
                        {
                            card_busy = false;
                            return (uint)e.NO_ERROR;
                        }
                        else if (Error == (uint)e.NO_ERROR)
                        {
                            card_busy = false;
                            Error = Res;
                        }
                    }
                } while (i <= 5);
                if (Error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)(Command)).ToString("F"), Error);
                }
                card_busy = false;
            }

            return Error;
        }
        /// <summary>
        /// Write Read command DCM
        /// </summary>
        /// <param name="Command">Command number</param>
        /// <param name="Buff_write">Buffer write</param>
        /// <param name="Buff_read">Buffer read</param>
        /// <returns>FT_OK or other error</returns>
        private uint ReadCommand(byte Command, byte[] Buff_write, ref Byte[] Buff_read)
        {
            uint Error = (uint)e.NO_ERROR;
            uint i = 0;
            Byte Res = new Byte();

            if (WaitForFree(ref Error))
            {
                card_busy = true;
                do
                {
                    i++;
                    // The request payload and the reply buffer are separate. The reply length is
                    // fixed by Buff_read.Length.
                    Error = Write(Command, Buff_write);
                    if (Error == (uint)e.NO_ERROR)
                    {
                        Error = Read(ref Res, ref Buff_read);

                        if ((Error == (uint)e.NO_ERROR) && (Res == (byte)c.ACK_c))
                        {
                            card_busy = false;
                            return (uint)e.NO_ERROR;
                        }
                        else if (Error == (uint)e.NO_ERROR)
                        {
                            card_busy = false;
                            Error = Res;
                        }
                    }
                } while (i <= 5);
                if (Error != (uint)e.NO_ERROR)
                {
                    WriteToLog(((c)(Command)).ToString("F"), Error);
                }
                card_busy = false;
            }

            return Error;
        }
        /// <summary>
        /// Function wait DCM to finish other functions
        /// </summary>
        /// <param name="Res">Error</param>
        /// <returns>TRUE when the error does not exist</returns>
        private bool WaitForFree(ref uint Res)
        {
            // DateTime ticks are 100 ns, so Ticks / 10 is in microseconds, and busy_time of 400 is
            // a 400 µs wait. The loop spins without sleeping.
            long start_time = DateTime.Now.Ticks / 10 ;
            long end_time;
            do
            {
                if (!card_busy)
                    break;
                end_time = start_time + busy_time;
            } while (end_time > DateTime.Now.Ticks / 10);
            
            // The card is reported busy only if it is still flagged after the full wait.
            // BUSY_ERROR is logged, and the caller skips the exchange.
            if (card_busy && ((start_time + busy_time) <= ((DateTime.Now.Ticks / 10))))
            {
                Res = (uint)e.BUSY_ERROR;
                this.WriteToLog("WaitForFree", Res);
                return false;
            }

            return true;
        }
        #endregion
        #endregion

        #region Classes & Structs
        /// <summary>
        /// Command and reply codes share one byte space. Values 1 to 4 appear only as reply codes
        /// from the device, and 5 and above are requests.
        /// </summary>
        public enum c : int
        {
            ACK_c = 0x01,
            FunctionNotSupported = 0x02,
            MontionConflict = 0x03,
            ParamError = 0x04,
            ConnectionTest = 0x05,
            SetAllDigital = 0x06,
            ClearDigitalChannel = 0x07,
            ClearAllDigital = 0x08,
            SetDigitalChannel = 0x09,
            GetDigitalChannel = 0x0A,
            GetAllDigital = 0x0B,
            GetCounter = 0x0C,
            ResetCounter = 0x0D,
            SetCounterDebounceTime = 0x0E,
            SetCounterMax = 0x0F,
            GetCounterMax = 0x10,
            SetCounterMin = 0x11,
            GetCounterMin = 0x12,
            CCWRotation = 0x13,
            CWRotation = 0x14,
            GetAnalogChannel = 0x15,
            OutputAnalogChannel1 = 0x16,
            OutputAnalogChannel2 = 0x17,
            OutputAllAnalog = 0x18,
            ClearAnalogChannel = 0x19,
            SetAllAnalog = 0x1A,
            ClearAllAnalog = 0x1B,
            SetAnalogChannel = 0x1C,
            GetVersionFirmware = 0x1D,
            SetAllRelays = 0x1E,
            ClearRelay = 0x1F,
            SetRelay = 0x20,
            GetStatus = 0x21,
            GetTemp1 = 0x22,
            GetTemp2 = 0x23,
            GetTemp3 = 0x24,
            GetTemp4 = 0x25,
            GetTemp5 = 0x26,
            GetDscnt = 0x27,
            GetHum = 0x28,
            GetTempHum = 0x29,
            GetAnalog1 = 0x2A,
            GetAnalog2 = 0x2B,
            Get230 = 0x2C,
            EnableAutoClose = 0x2D,
            DisableAutoClose = 0x2E,
            GetAutoClose = 0x2F,
            EnablePosSave = 0x30,
            DisablePosSave = 0x31,
            GetPosSave = 0x32,
            GetCounterExt = 0x33, 
            ResetCounterExt = 0x34,
            SetCounterDebounceTimeExt = 0x35,
            SetCounterMaxExt = 0x36, 
            GetCounterMaxExt = 0x37,
            SetCounterMinExt = 0x38,  
            GetCounterMinExt = 0x39,
            GetAllDigitalExt = 0x3A,
            StandbyOff = 0x3B,
            StandbyOn = 0x3C,
            GetPowerState = 0x3D,
            SetImpPerTurn = 0x3E,
            UpdateFirmware = 0x3F,
            UpdateRotaryFirmwareSerial = 0x40,
            UpdateRotaryFirmwareRf = 0x41,
            GoHome = 0x42,
            GetMainAnalog1 = 0x43,
            GetMainAnalog2 = 0x44,
            GetPressure = 0x45,
            GetTempIn = 0x46,
            GetTempOut = 0x47,
            GetRotaryCounter1 = 0x48,
            GetRotaryCounter2 = 0x49,
            ResetRotaryCounter1 = 0x4A,
            ResetRotaryCounter2 = 0x4B,
            RotaryAutoOpen1 = 0x4C,
            RotaryAutoOpen2 = 0x4D,
            RotaryAutoClose1 = 0x4E,
            RotaryAutoClose2 = 0x4F,
            GetLinkStrength = 0x50,
            GetLowVoltageMain = 0x51,
            SetLowVoltageMain = 0x52,
            GetLowVoltageRotary = 0x53,
            SetLowVoltageRotary = 0x54,
            GetHomeSensorPosition = 0x55,
            SetHomeSensorPosition = 0x56,
            GetImpPerTurn = 0x57,
            Stop = 0x58,
            GetStartCnt = 0x59,
            Ready = 0x5A,
            SetStopTime = 0x5B,
            GetStopTime = 0x5C,
            GetCounterDebounceTimeExt = 0x5D,
            SetDebounceTimeInputs = 0x5E,
            GetDebounceTimeInputs = 0x5F,
            FindHome = 0x60,
            NegHomeSensorActiveState = 0x61,
            PowerOnlyAtHome = 0x62,
            SetAutoCloseEvents = 0x63,
            GetAutoCloseEvents = 0x64,
            SetAutoCloseTime = 0x65,
            GetAutoCloseTime = 0x66,
            SetShutterConfig = 0x67,
            GetShutterConfig = 0x68,
            GetVersionFirmwareRotary = 0x69,
            GetCommunicationMode = 0x6A,
            SetCommunicationMode = 0x6B,
            SetTherm1Mode = 0x6C,
            SetTherm1Out1 = 0x6D,
            SetTherm1Out2 = 0x6E,
            SetTherm1Hist = 0x6F,
            SetTherm1VAL = 0x70,
            GetTherm1Mode = 0x71,
            GetTherm1Out1 = 0x72,
            GetTherm1Out2 = 0x73,
            GetTherm1Hist = 0x74,
            GetTherm1VAL = 0x75,
            SetTherm2Mode = 0x76,
            SetTherm2Out1 = 0x77,
            SetTherm2Out2 = 0x78,
            SetTherm2Hist = 0x79,
            SetTherm2VAL = 0x7A,
            GetTherm2Mode = 0x7B,
            GetTherm2Out1 = 0x7C,
            GetTherm2Out2 = 0x7D,
            GetTherm2Hist = 0x7E,
            GetTherm2VAL = 0x7F,
            SetTherm3Mode = 0x80,
            SetTherm3Out1 = 0x81,
            SetTherm3Out2 = 0x82,
            SetTherm3Hist = 0x83,
            SetTherm3VAL = 0x84,
            GetTherm3Mode = 0x85,
            GetTherm3Out1 = 0x86,
            GetTherm3Out2 = 0x87,
            GetTherm3Hist = 0x88,
            GetTherm3VAL = 0x89,
        }

        /// <summary>
        /// Library error codes. WriteCommand and ReadCommand can also return a raw c value when the
        /// device replies with a code that Read does not translate.
        /// </summary>
        public enum e
        {
            NO_ERROR = 0,
            NO_CONNECTION = 1,
            READ_TIMEOUT_ERROR = 2,
            WRITE_TIMEOUT_ERROR = 3, 
            CHECKSUM_ERROR = 4,
            PACKET_LENGTH_ERROR = 5,
            FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 6,
            PARAM_ERROR = 7,
            BUSY_ERROR = 8,
            AUTHORISATION_ERROR = 9, 
            MONTION_CONFLICT = 10,             
            FUNCTION_NOT_SUPPORTED= 11,
        }
        #endregion

        #region Class_function

        /// <summary>
        /// Close the device with the handle "CurFTHandle"
        /// </summary>
        /// <param name="Error">Error info</param>
        /// <returns>true if closed</returns>
        public bool CloseDevice(ref uint Error)
        {
            if (WaitForFree(ref Error))
            {
                card_busy = true;
                // The close is guarded by card_busy, so it cannot interleave with a command
                // exchange that sets the flag.
                Error = FT_Close(CurFTHandle);
                card_busy = false;

                if (Error != (uint)e.NO_ERROR)
                {
                    this.WriteToLog("CloseDevice", Error);
                    // The handle is cleared even if FT_Close failed, so later calls do not reuse
                    // it.
                    CurFTHandle = 0;
                    return false;
                }
                else
                {
                    CurFTHandle = 0;
                    return true;
                }
            }

            return false;
        }
        /// <summary>
        /// Check to see if a device with the handle "CurFTHandle" is connected to system
        /// </summary>
        /// <param name="Error">Error info</param>
        /// <returns>true if suppose</returns>
        public bool IsDeviceOpen(ref uint Error)
        {
            // If the handle is 0, no exchange happens and Error is left as passed in. Otherwise
            // this sends ConnectionTest, which can take up to five attempts.
            return (CurFTHandle != 0 && ConnectionTest(ref Error)) ? true : false;            
        }

        /// <summary>
        /// Connects to the device and checks that the device exists, return com port of device 
        /// </summary>
        /// <param name="Error"> Error info </param>
        /// <returns>string com port, if device not connected(error) return empty string </returns>
        public string GetPortCom(ref uint Error)
        {
            short Port = 0;
            uint Status = (uint)e.NO_ERROR;
            // The driver reports -1 when no COM port is assigned. That case and a failed call both
            // return "". Error is never written here.
            Status = FT_GetComPortNumber(CurFTHandle, ref Port);
            if (Status == (uint)e.NO_ERROR)
            {
                if (Port == -1)
                {
                    return "";
                }
                else
                {
                    return "COM" + Convert.ToString(Port);
                }
            }
            return "";
        }

        /// <summary>
        /// Get version of DLL
        /// </summary>
        /// <returns> real number version </returns>
        public double ReadVersionDll()
        {
            return CVersion;
        }

        /// <summary>
        /// Connects to the device and checks that the device exists 
        /// </summary>
        /// <param name="Error"> Error info </param>
        /// <returns> true if device existence, else false </returns>
        public bool ConnectionTest(ref uint Error)
        {
            // true only when the device acknowledged with ACK_c within the retry limit.
            Error = WriteCommand((byte)c.ConnectionTest);
            if (Error == (uint)e.NO_ERROR)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Sets all the outputs
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void SetAllDigital(ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAllDigital);
        }

        /// <summary>
        /// Clear digital outputs
        /// </summary>
        /// <param name="Channel">Digital output channel</param>
        /// <param name="Error">Error Info</param>
        public void ClearDigitalChannel(byte Channel, ref uint Error)
        {
            // Out-of-range channels are clamped, not rejected. The 1-based channel becomes 0-based
            // on the wire. Example: 0 is sent as 0 (clamped to 1 first), 3 as 2, 40 as 35.
            RangeCheck(ref Channel, (byte)1, (byte)36);
            Channel--;
            // The channel goes out as a 2-byte little-endian short. Example: channel 3 sends 02
            // 00.
            Error = WriteCommand((byte)c.ClearDigitalChannel, BitConverter.GetBytes((short)Channel));
        }

        /// <summary>
        /// ClearAllDigital
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void ClearAllDigital(ref uint Error)
        {
            Error = WriteCommand((byte)c.ClearAllDigital);
        }

        /// <summary>
        /// Sets digital outputs
        /// </summary>
        /// <param name="Channel">Digital output channel</param>
        /// <param name="Error">Error Info</param>
        public void SetDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, (byte)1, (byte)36);
            Channel--;
            Error = WriteCommand((byte)c.SetDigitalChannel, BitConverter.GetBytes((short)Channel));
        }

        /// <summary>
        /// Request state of the digital output
        /// </summary>
        /// <param name="Channel">Digital output channel</param>
        /// <param name="Error">Error Info</param>
        /// <returns>State of pin</returns>
        public bool GetDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, (byte)1, (byte)36);
            Channel--;
            byte[] Buff = new byte[1];

            Error = ReadCommand((byte)c.GetDigitalChannel, BitConverter.GetBytes((short)Channel), ref Buff);

            // Any nonzero state byte reads as true.
            return Convert.ToBoolean(Buff[0]);
        }


        /// <summary>
        /// Request value of all digital outputs
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value state of pins</returns>
        public UInt64 GetAllDigitalExt(ref uint Error)
        {
            byte[] Buff = new byte[5];
            Error = ReadCommand((byte)c.GetAllDigitalExt, ref Buff);
            
            // Five bytes are requested, and the reply must be five long. All five form the
            // returned value, little-endian.
            return BitConverter.ToUInt32(Buff, 0) | ((UInt64)Buff[4] << 32);
        }

        /// <summary>
        /// Reset impulse counter
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void ResetCounter(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetCounter);
        }

        /// <summary>
        /// Get actual value of impulse counter.
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Actual value of impulse counter</returns>
        public short GetCounter(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetCounter, ref Buff);
            
            // Multi-byte values use BitConverter, so they follow host byte order, which is
            // little-endian on the x86 hosts .NET Framework runs on. Example: reply bytes 10 27
            // give 10000.
            return BitConverter.ToInt16(Buff, 0);
        }

        /// <summary>
        /// CCW Rotation
        /// </summary>
        /// <param name="Step">Step</param>
        /// <param name="Error">Error Info</param>
        public void CCWRotation(ushort Step, ref uint Error)
        {
            // Step goes out as 2 little-endian bytes. Example: 300 sends 2C 01.
            Error = WriteCommand((byte)c.CCWRotation, BitConverter.GetBytes((ushort)Step));
        }

        /// <summary>
        /// CW Rotation
        /// </summary>
        /// <param name="Step">Step</param>
        /// <param name="Error">Error Info</param>
        public void CWRotation(ushort Step, ref uint Error)
        {  
            Error = WriteCommand((byte)c.CWRotation, BitConverter.GetBytes((ushort)Step));
        }

        /// <summary>
        /// Get maximum impulse limit
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Maximum impulse limit</returns>
        public short GetCounterMax(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetCounterMax, ref Buff);

            return BitConverter.ToInt16(Buff, 0);
        }

        /// <summary>
        /// Get minimum impulse limit
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Minimum impulse limit</returns>
        public short GetCounterMin(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetCounterMin, ref Buff);

            return BitConverter.ToInt16(Buff, 0);
        }

        /// <summary>
        /// Get version of firmware
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of firmware version</returns>
        public double GetVersionFirmware(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetVersionFirmware, ref Buff);
            
            // The firmware byte is offset by 9 and scaled by 1/10. Example: byte 11 gives
            // (11+9)/10 = 2.0.
            return (Convert.ToDouble(Buff[0] + 9))/10;       
        }


//************
        //SHTXX
        //Sensor
        /// <summary>
        /// Get humidity RH
        /// </summary>
        /// <param name="Error">Error Info</param>
        public float GetHum(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetHum, ref Buff);

            // The four payload bytes are taken as an IEEE single in host byte order.
            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get temperature C
        /// </summary>
        public float GetTempHum(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempHum, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

//***********
        /// <summary>
        /// Get first analog channel
        /// </summary>
        /// <param name="Error">Error Info</param>
        public float GetAnalog1(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetAnalog1, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get second analog channel
        /// </summary>
        /// <param name="Error">Error Info</param>
        public float GetAnalog2(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetAnalog2, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Voltage in device
        /// </summary>
        /// <param name="Error">Error Info</param>
        public bool Get230(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.Get230, ref Buff);

            // Any nonzero byte reads as true.
            return Convert.ToBoolean(Buff[0]);
        }

        /// <summary>
        /// Enable AutoClose
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void EnableAutoClose(ref uint Error)
        {
            Error = WriteCommand((byte)c.EnableAutoClose);
        }

        /// <summary>
        /// Disable AutoClose
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void DisableAutoClose(ref uint Error)
        {
            Error = WriteCommand((byte)c.DisableAutoClose);
        }

        /// <summary>
        /// Request state AutoClose
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value state AutoClose</returns>
        public bool GetAutoClose(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoClose, ref Buff);

            return Convert.ToBoolean(Buff[0]);
        }

        /// <summary>
        /// Enable position save
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void EnablePosSave(ref uint Error)
        {
            Error = WriteCommand((byte)c.EnablePosSave);
        }

        /// <summary>
        /// Disable position save
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void DisablePosSave(ref uint Error)
        {
            Error = WriteCommand((byte)c.DisablePosSave);
        }

        /// <summary>
        /// Request value position save
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value position save</returns>
        public bool GetPosSave(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetPosSave, ref Buff);

            return Convert.ToBoolean(Buff[0]);
        }

        /// <summary>
        /// Get value of acctual impulse counter (from main FDC)
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of acctual impulse counter</returns>
        public Int32 GetCounterExt(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterExt, ref Buff);

            // Four bytes are read as a signed little-endian value. Example: FF FF FF FF gives -1.
            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Reset impulse counter(from main FDC)
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void ResetCounterExt(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetCounterExt);
        }

        /// <summary>
        /// Set minimum impulse limit(from main FDC)
        /// </summary>
        /// <param name="Min">Minimum impulse limit</param>
        /// <param name="Error">Error Info</param>
        public void SetCounterMinExt(Int32 Min, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetCounterMinExt, BitConverter.GetBytes(Min));
        }

        /// <summary>
        /// Set maximum impulse limit(from main FDC)
        /// </summary>
        /// <param name="Min">Maximum impulse limit</param>
        /// <param name="Error">Error Info</param>
        public void SetCounterMaxExt(Int32 Min, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetCounterMaxExt, BitConverter.GetBytes(Min));
        }

        /// <summary>
        /// Get value of minimum impulse limit(from main FDC)
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of minimum impulse limit</returns>
        public Int32 GetCounterMinExt(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterMinExt, ref Buff);

            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Get value of maximum impulse limit(from main FDC)
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of maximum impulse limit</returns>
        public Int32 GetCounterMaxExt(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterMaxExt, ref Buff);

            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Set debounce time impuls counter(from main FDC)
        /// </summary>
        /// <param name="DebounceTime">Debounce time</param>
        /// <param name="Error">Error Info</param>
        public void SetCounterDebounceTimeExt(ushort DebounceTime, ref uint Error)
        {
            // Two little-endian bytes. Example: 20 sends 14 00.
            Error = WriteCommand((byte)c.SetCounterDebounceTimeExt, BitConverter.GetBytes(DebounceTime));
        }

        /// <summary>
        /// Get debounce time impuls counter(from main FDC)
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns> Value of debounce time</returns>
        public ushort GetCounterDebounceTimeExt(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetCounterDebounceTimeExt, ref Buff);
            // Two bytes are read as an unsigned little-endian value.
            return BitConverter.ToUInt16(Buff, 0);
        }

        /// <summary>
        /// Get value rotary counter in first fdc
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of rotary counter</returns>
        public Int32 GetRotaryCounter1(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetRotaryCounter1, ref Buff);

            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Get value rotary counter in second fdc
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of rotary counter</returns>
        public Int32 GetRotaryCounter2(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetRotaryCounter2, ref Buff);

            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Reset rotary counter in first fdc
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void ResetRotaryCounter1(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter1);
        }

        /// <summary>
        /// Reset rotary counter in second fdc
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void ResetRotaryCounter2(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter2);
        }

        /// <summary>
        /// Open first fdc automatic
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void RotaryAutoOpen1(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen1);
        }

        /// <summary>
        /// Open second fdc automatic
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void RotaryAutoOpen2(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen2);
        }

        /// <summary>
        /// Close first fdc automatic
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void RotaryAutoClose1(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoClose1);
        }

        /// <summary>
        /// Close second fdc automatic
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void RotaryAutoClose2(ref uint Error)
        {
            Error = WriteCommand((byte)c.RotaryAutoClose2);
        }

        /// <summary>
        /// Alignment
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void GoHome(ref uint Error)
        {
            // Only the command is acknowledged. Any movement that follows happens on the device
            // after this returns.
            Error = WriteCommand((byte)c.GoHome);
        }

        /// <summary>
        /// Stop rotary task
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void Stop(ref uint Error)
        {
            Error = WriteCommand((byte)c.Stop);
        }

        /// <summary>
        /// Get value of main analog channel #0
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of analog channel</returns>
        public float GetMainAnalog1(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetMainAnalog1, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get value of main analog channel #1
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of analog channel</returns>
        public float GetMainAnalog2(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetMainAnalog2, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get value of pressure in pipe
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of pressure</returns>
        public float GetPressure(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetPressure, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get value of temperature in TD in pipe
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of temperature</returns>
        public float GetTempIn(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempIn, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Get value of tsmperature in FDC motor
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value of temperature</returns>
        public float GetTempOut(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempOut, ref Buff);

            return BitConverter.ToSingle(Buff, 0);
        }

        /// <summary>
        /// Power save
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void StandByOff(ref uint Error)
        {
            Error = WriteCommand((byte)c.StandbyOff);
        }

        /// <summary>
        /// Normal operation
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void StandByOn(ref uint Error)
        {
            Error = WriteCommand((byte)c.StandbyOn);
        }

        /// <summary>
        /// Power button pressed
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>State of power button </returns>
        public byte GetPowerState(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetPowerState, ref Buff);

            // The raw byte is returned unchanged. Its meaning is set by the device.
            return Buff[0];
        }

        /// <summary>
        /// Set impuls counter resolution
        /// </summary>
        /// <param name="Max">Counter resolution</param>
        /// <param name="Error">Error Info</param>
        public void SetImpPerTurn(UInt32 Max, ref uint Error)
        {
            // Four little-endian bytes. Example: 1000 sends E8 03 00 00.
            Error = WriteCommand((byte)c.SetImpPerTurn, BitConverter.GetBytes(Max));
        }

        /// <summary>
        /// Get result impuls counter
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Result impuls counter</returns>
        public UInt32 GetImpPerTurn(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetImpPerTurn, ref Buff);

            return BitConverter.ToUInt32(Buff, 0);
        }

        /// <summary>
        /// Update firmware for main DCM
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void UpdateFirmware(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateFirmware);
        }

        /// <summary>
        /// Firmware update rotating module via serial connection
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void UpdateRotaryFirmwareSerial(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareSerial);
        }

        /// <summary>
        /// Firmware update rotating module via radio
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void UpdateRotaryFirmwareRF(ref uint Error)
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareRf);
        }

        /// <summary>
        /// Get value signal strength 
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value signal strength </returns>
        public byte GetLinkStrength(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetLinkStrength, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Work with value low voltage or main
        /// </summary>
        /// <param name="voltage">Value low voltage</param>
        /// <param name="Error">Error Info</param>
        public void SetLowVoltageMain(float voltage, ref uint Error)
        {
            // The voltage is sent in tenths as an unsigned 16-bit value. Convert rounds, so 11.54
            // V goes as 115 (bytes 73 00). Negative values or values above 6553.5 V throw
            // OverflowException.
            Error = WriteCommand((byte)c.SetLowVoltageMain, BitConverter.GetBytes(Convert.ToUInt16(voltage*10)));
        }

        /// <summary>
        /// Work with value low voltage or rotary
        /// </summary>
        /// <param name="voltage">Value low voltage</param>
        /// <param name="Error">Error Info</param>
        public void SetLowVoltageRotary(float voltage, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetLowVoltageRotary, BitConverter.GetBytes(Convert.ToUInt16(voltage * 10)));
        }

        /// <summary>
        /// Get value low voltage or main
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value low voltage</returns>
        public float GetLowVoltageMain(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetLowVoltageMain, ref Buff);

            // This reverses the tenths scaling. Example: raw 115 returns 11.5.
            return (Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 10);
        }

        /// <summary>
        /// Get value low voltage or rotary
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns> Value low voltage</returns>
        public float GetLowVoltageRotary(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetLowVoltageRotary, ref Buff);

            return (Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 10);
        }

        /// <summary>
        /// Set position sensor alignment
        /// </summary>
        /// <param name="data">Value position sensor</param>
        /// <param name="Error">Error Info</param>
        public void SetHomeSensorPosition(Int16 data, ref uint Error)
        {
            // Two bytes are written here, while GetHomeSensorPosition expects a four-byte reply.
            Error = WriteCommand((byte)c.SetHomeSensorPosition, BitConverter.GetBytes(data));
        }

        /// <summary>
        /// Get position sensor alignment
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Position sensor alignment</returns>
        public Int32 GetHomeSensorPosition(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetHomeSensorPosition, ref Buff);

            // Four bytes are read as a signed little-endian value.
            return BitConverter.ToInt32(Buff, 0);
        }

        /// <summary>
        /// Get value start count
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value start count</returns>
        public ushort GetStartCnt(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetStartCnt, ref Buff);

            return BitConverter.ToUInt16(Buff, 0);
        }

        /// <summary>
        /// Check trm
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value trm</returns>
        public bool Ready(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.Ready, ref Buff);

            // Any nonzero byte reads as true.
            return BitConverter.ToBoolean(Buff, 0);
        }

        /// <summary>
        /// Get value stop time
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value stop time</returns>
        public byte GetStopTime(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetStopTime, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Set stop time
        /// </summary>
        /// <param name="data">Value </param>
        /// <param name="Error">Error Info</param>
        public void SetStopTime(UInt32 data, ref uint Error)
        {
            // Four bytes are written here, while GetStopTime expects a one-byte reply.
            Error = WriteCommand((byte)c.SetStopTime, BitConverter.GetBytes(data));
        }

        /// <summary>
        /// Set debounce time inputs
        /// </summary>
        /// <param name="DebounceTime">Value debounce time</param>
        /// <param name="Error">Error Info</param>
        public void SetDebounceTimeInputs(ushort DebounceTime, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetDebounceTimeInputs, BitConverter.GetBytes(DebounceTime));
        }

        /// <summary>
        /// Get debounce time inputs
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value debounce time</returns>
        public ushort GetDebounceTimeInputs(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetDebounceTimeInputs, ref Buff);

            return BitConverter.ToUInt16(Buff, 0);
        }

        /// <summary>
        /// Start find home sensor
        /// </summary>
        /// <param name="Error">Error Info</param>
        public void FindHome(ref uint Error)
        {
            Error = WriteCommand((byte)c.FindHome);
        }

        /// <summary>
        /// Set NegHomeSensorActiveState
        /// </summary>
        /// <param name="data">Value</param>
        /// <param name="Error">Error Info</param>
        public void NegHomeSensorActiveState(byte data, ref uint Error)
        {
            // A byte option is widened to a 2-byte little-endian short, so the device receives a
            // 2-byte payload. Example: 1 sends 01 00.
            Error = WriteCommand((byte)c.NegHomeSensorActiveState, BitConverter.GetBytes((short)data));
        }

        /// <summary>
        /// Work with value power on home sensor state active
        /// </summary>
        /// <param name="data">Value</param>
        /// <param name="Error">Error Info</param>
        public void PowerOnlyAtHome(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.PowerOnlyAtHome, BitConverter.GetBytes((short)data));
        }

        /// <summary>
        /// Set state AutoClose
        /// </summary>
        /// <param name="data">Value state AutoClose</param>
        /// <param name="Error">Error Info</param>
        public void SetAutoCloseEvents(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAutoCloseEvents, BitConverter.GetBytes((short)data));
        }

        /// <summary>
        /// Get state AutoClose
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value state AutoClose</returns>
        public byte GetAutoCloseEvents(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseEvents, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Set AutoCloseTime
        /// </summary>
        /// <param name="data">Value AutoCloseTime</param>
        /// <param name="Error">Error Info</param>
        public void SetAutoCloseTime(byte data, ref uint Error)
        {
            // The time byte is sent as a 2-byte short. Example: 30 sends 1E 00.
            Error = WriteCommand((byte)c.SetAutoCloseTime, BitConverter.GetBytes((short)data));
        }

        /// <summary>
        /// Get AutoCloseTime
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value AutoCloseTime</returns>
        public byte GetAutoCloseTime(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseTime, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Set NegateOutputsForShutter
        /// </summary>
        /// <param name="data">Value</param>
        /// <param name="Error">Error Info</param>
        public void SetShutterConfig(byte data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetShutterConfig, BitConverter.GetBytes((short)data));
        }

        /// <summary>
        /// Get NegateOutputsForShutter
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value</returns>
        public byte GetShutterConfig(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetShutterConfig, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Request rotary firmware version
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value firmware version</returns>
        public float GetVersionFirmwareRotary(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetVersionFirmwareRotary, ref Buff);

            // Same encoding as GetVersionFirmware. Example: byte 6 gives 1.5.
            return (Convert.ToSingle(Buff[0] + 9)) / 10;
        }

        /// <summary>
        /// Get mode connection
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value mode connection</returns>
        public byte GetCommunicationMode(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetCommunicationMode, ref Buff);

            return Buff[0];
        }

        /// <summary>
        /// Set mode connection
        /// </summary>
        /// <param name="Mode">Value mode connection</param>
        /// <param name="Error">Error Info</param>
        public void SetCommunicationMode(byte Mode, ref uint Error)
        {
            // The mode byte is sent as a 2-byte short.
            Error = WriteCommand((byte)c.SetCommunicationMode, BitConverter.GetBytes((short)Mode));
        }

        #region Therm
        /// <summary>
        /// Set therm mode
        /// </summary>
        /// <param name="Mode">Value therm mode</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm1Mode(byte Mode, ref uint Error)
        {
            // The mode is clamped to 0..2 and sent as a 2-byte short. Example: 5 is sent as 2.
            RangeCheck(ref Mode, (byte)0, (byte)2);
            Error = WriteCommand((byte)c.SetTherm1Mode, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm1Out1(byte Mode, ref uint Error)
        {
            // The output number is clamped to 0..14.
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm1Out1, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm1Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm1Out2, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm histeresis
        /// </summary>
        /// <param name="data">Value histeresis</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm1Hist(float data , ref uint Error)
        {
            // Hysteresis is sent in hundredths as a signed 16-bit value. Example: 0.5 goes as 50
            // (32 00). Values outside -327.68..327.67 throw OverflowException before anything is
            // sent.
            Error = WriteCommand((byte)c.SetTherm1Hist, BitConverter.GetBytes(Convert.ToInt16(data*100)));
        }

        /// <summary>
        /// Set therm val
        /// </summary>
        /// <param name="data">Value Therm Val</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm1Val(float data, ref uint Error)
        {
            // The setpoint is sent in hundredths. Example: -12.25 goes as -1225 (bytes 37 FB).
            Error = WriteCommand((byte)c.SetTherm1VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }

        /// <summary>
        /// Get therm mode
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm mode</returns>
        public byte GetTherm1Mode(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm1Mode, ref Buff);
            // The reply byte is clamped to 0..2 whatever the device sent. After an error this is
            // the zero the buffer started with.
            RangeCheck(ref Buff[0], (byte)0, (byte)2);
            return Buff[0];
        }

        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm1Out1(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out1, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }

        
        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm1Out2(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out2, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }

        /// <summary>
        /// Get therm histeresis
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm histeresis</returns>
        public float GetTherm1Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm1Hist, ref Buff);

            // Hysteresis is read back as unsigned, but the setpoint below as signed. Example: raw
            // 50 gives 0.5.
            return Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;
        }

        /// <summary>
        /// Get therm val
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm val</returns>
        public float GetTherm1Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm1VAL, ref Buff);

            // Signed read. Example: raw FB37 (-1225) gives -12.25.
            return Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;
        }

        /// <summary>
        /// Set therm mode
        /// </summary>
        /// <param name="Mode">Value therm mode</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm2Mode(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)2);
            Error = WriteCommand((byte)c.SetTherm2Mode, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm2Out1(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm2Out1, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm2Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm2Out2, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm histeresis
        /// </summary>
        /// <param name="data">Value histeresis</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm2Hist(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm2Hist, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }

        /// <summary>
        /// Set therm val
        /// </summary>
        /// <param name="data">Value therm val</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm2Val(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm2VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }

        /// <summary>
        /// Get therm mode
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm mode</returns>
        public byte GetTherm2Mode(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm2Mode, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)2);
            return Buff[0];
        }

        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm2Out1(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out1, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }


        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm2Out2(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out2, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }

        /// <summary>
        /// Get therm histeresis
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm histeresis</returns>
        public float GetTherm2Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm2Hist, ref Buff);

            return Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;
        }

        /// <summary>
        /// Get therm val
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm val</returns>
        public float GetTherm2Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm2VAL, ref Buff);

            return Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;
        }

        /// <summary>
        /// Set therm mode
        /// </summary>
        /// <param name="Mode">Value therm mode</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm3Mode(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)2);
            Error = WriteCommand((byte)c.SetTherm3Mode, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm3Out1(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm3Out1, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm out
        /// </summary>
        /// <param name="Mode">Value therm out</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm3Out2(byte Mode, ref uint Error)
        {
            RangeCheck(ref Mode, (byte)0, (byte)14);
            Error = WriteCommand((byte)c.SetTherm3Out2, BitConverter.GetBytes((short)Mode));
        }

        /// <summary>
        /// Set therm histeresis
        /// </summary>
        /// <param name="data">Value histeresis</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm3Hist(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm3Hist, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }

        /// <summary>
        /// Set therm val
        /// </summary>
        /// <param name="data">Value therm val</param>
        /// <param name="Error">Error Info</param>
        public void SetTherm3Val(float data, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetTherm3VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }

        /// <summary>
        /// Get therm mode
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm mode</returns>
        public byte GetTherm3Mode(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm3Mode, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)2);
            return Buff[0];
        }

        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm3Out1(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out1, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }

        /// <summary>
        /// Get therm out
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm out</returns>
        public byte GetTherm3Out2(ref uint Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out2, ref Buff);
            RangeCheck(ref Buff[0], (byte)0, (byte)14);
            return Buff[0];
        }

        /// <summary>
        /// Get therm histeresis
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm histeresis</returns>
        public float GetTherm3Hist(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm3Hist, ref Buff);

            return Convert.ToSingle(BitConverter.ToUInt16(Buff, 0)) / 100;
        }

        /// <summary>
        /// Get therm val
        /// </summary>
        /// <param name="Error">Error Info</param>
        /// <returns>Value therm val</returns>
        public float GetTherm3Val(ref uint Error)
        {
            Byte[] Buff = new Byte[2];
            Error = ReadCommand((byte)c.GetTherm3VAL, ref Buff);

            return Convert.ToSingle(BitConverter.ToInt16(Buff, 0)) / 100;
        }
        #endregion
        #endregion
        #region Log file 
        /// <summary>
        /// Error Info 
        /// </summary>
        public string ErrorInfo
        {
            // Holds the last logged message, and is updated even when DCM.log does not exist.
            get { return m_error_info; }
            set { m_error_info = value ;}
        }

        /// <summary>
        /// Error Num
        /// </summary>
        public string ErrorNum
        {
            // The last logged error number, as decimal text.
            get { return m_error_num; } 
            set { m_error_num = value; } 
        }

        /// <summary>
        /// Function return and write DCM.log
        /// </summary>
        /// <param name="Message">Function Name</param>
        /// <param name="Error_Num">Message error</param>
        private void WriteToLog(string Message, uint Error_Num)
        {
            // ToString("F") prints the e name. A number with no e name, such as a raw reply byte
            // from WriteCommand, is printed as digits.
            Message = "Function: " + Message + "  Error: " + ((e)Error_Num).ToString("F");
            ErrorInfo = Message;
            ErrorNum = Error_Num.ToString();

            // An entry is written only if DCM.log already exists, in the current working
            // directory. Otherwise only ErrorInfo and ErrorNum are updated.
            if (File.Exists("DCM.log") == true)
            {
                FileInfo fileInfo = new FileInfo("DCM.log");
                // The log is truncated once it passes 10485760 bytes (10 MiB), and the new line is
                // written to the empty file.
                if (fileInfo.Length > 10485760)
                {
                    FileStream fileStream = new FileStream("DCM.log", FileMode.Truncate);
                    fileStream.Close();
                    File.AppendAllText("DCM.log", DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
                else
                {
                    File.AppendAllText("DCM.log", DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
            }
        }
        #endregion

        #region Protocol
        /// <summary>
        /// pt_rep, Ft_rep and enc are not read by any code here.
        /// </summary>
        private const Byte pt_rep = 0x05;
        private const Byte Ft_rep = 0x01;
        /// <summary>
        /// busy_time is in microseconds because WaitForFree compares Ticks / 10.
        /// </summary>
        private const long busy_time = 400;
        /// <summary>
        /// Every outgoing frame starts with this byte, and it is folded into the checksum.
        /// </summary>
        private const Byte header = 0xAA;
        ASCIIEncoding enc = new ASCIIEncoding();
        private string m_error_info = "";
        private string m_error_num = "";
        #endregion
        #region Nonconstant var
        /// <summary>
        /// This flag is the only guard against overlapping exchanges. It is set and cleared by the
        /// command wrappers and CloseDevice.
        /// </summary>
        private bool card_busy = false;
        /// <summary>
        /// Returned by ReadVersionDll.
        /// </summary>
        public const double CVersion = 3;
        const string FTdesc = "MiveViaUSB Card v2";
        #endregion
        #region Range check

        /// <summary>
        /// The RangeCheck overloads clamp in place to [min, max] and never signal. A value below
        /// min becomes min, and a value above max becomes max.
        /// </summary>
        private void RangeCheck(ref byte data, byte min, byte max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        private void RangeCheck(ref UInt16 data, UInt16 min, UInt16 max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        private void RangeCheck(ref Int16 data, Int16 min, Int16 max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        private void RangeCheck(ref UInt32 data, UInt32 min, UInt32 max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        private void RangeCheck(ref int data, int min, int max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        private void RangeCheck(ref float data, float min, float max)
        {
            if (data < min) data = min;
            if (data > max) data = max;
        }
        #endregion
    }
}
