/*
 * Talks to a USB card through the FTDI D2XX driver by exchanging checksummed frames laid out as
 * header 0xAA, payload length, command code, CRC-8, then payload. Set-style public methods go
 * through WriteCommand, which expects an empty echo of the command; get-style methods go through
 * ReadCommand, which expects a fixed-size payload. Both lock the instance, retry, reopen the
 * device after USB-level failures, and count and log errors. The device handle and most last-read
 * values are static, so all instances share them. Getters return the cached value when a read
 * fails, so callers must check Error. OpenDevice must run before any command.
 */
using System;
using System.Text;
using System.Threading;
using System.Runtime.InteropServices;

using System.IO;
using System.Xml.Serialization;



namespace DCMlib_3_51
{
    public class DCMClass_3_51   
    {
        #region Dll import
        /// <summary>
        /// Every import binds to the D2XX driver. Each call returns an FT_STATUS where 0 means
        /// success and other values line up with the FT_ codes 1 to 18 of enum e. The device handle
        /// used with them is kept in the UInt32 CurFTHandle.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_OpenEx(void* pSerialNumber, uint Flags, ref UInt32 FTHandle);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_Close(UInt32 FTHandle);
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_ListDevices(void* pNumDevices, void* Arg, UInt32 Flags);
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_ListDevices(UInt32 IndexDevice, void* pSerialNumber, UInt32 Flags);
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_Write(UInt32 FTHandle, void* Buffer, UInt32 BytesToWrite, ref UInt32 BytesWritten);
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_Read(UInt32 FTHandle, void* Buffer, UInt32 BytesToRead, ref UInt32 BytesReturned);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetTimeouts(UInt32 FTHandle, UInt32 ReadTimeout, UInt32 WriteTimeout);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetDivisor(UInt32 FTHandle, UInt16 Divisor);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetBaudRate(UInt32 FTHandle, UInt32 dwBaudRate);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetDataCharacteristics(UInt32 FTHandle, byte WordLength, byte StopBits, byte Parity);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetFlowControl(UInt32 FTHandle, UInt16 FlowControl, byte Xon, byte Xoff);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_Purge(UInt32 FTHandle, UInt32 Mask);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_GetStatus(UInt32 FTHandle, ref UInt32 AmountInRxQueue, ref UInt32 AmountInTxQueue, ref UInt32 EventStatus);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetUSBParameters(UInt32 FTHandle, UInt32 InTransferSize, UInt32 OutTransferSize);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_ResetDevice(UInt32 FTHandle);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetChars(UInt32 ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetLatencyTimer(UInt32 ftHandle, byte Timer);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_CyclePort(UInt32 ftHandle);
        [DllImport("ftd2xx.dll")]
        unsafe private static extern UInt32 FT_GetDeviceInfo(UInt32 FTHandle, ref UInt32 FT_DEVICE, ref UInt32 FT_ID, void* pSerialNumber, void* pDescription, void* nic);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_GetComPortNumber(UInt32 FTHandle, ref Int16 ReadTimeout);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_SetResetPipeRetryCount(UInt32 FTHandle, UInt32 dwRetryCount);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_GetLibraryVersion(ref UInt32 lpdwDLLVersion);
        [DllImport("ftd2xx.dll")]
        private static extern UInt32 FT_Reload(UInt16 wVID, UInt16 wPID);
        #endregion
        #region defines
        /// <summary>
        /// Reported unchanged by the DllVersion property; nothing is read from the card or the
        /// driver.
        /// </summary>
        private const double _CVersion = 3.51;    //version of dll
        /// <summary>
        /// Passed as ASCII bytes to FT_OpenEx with the open-by-description flag, so the card is
        /// found by its USB description text rather than by index or serial number. OpenDevice and
        /// ReOpenDevice both use it.
        /// </summary>
        private const string FTdesc = "MiveViaUSB Card v2"; //description of FT chip
        private const uint FT_LIST_NUMBER_ONLY = 0x80000000;  //just list numbers ORable
        /// <summary>
        /// This is the flags value for FT_OpenEx; ReOpenDevice passes the same value as the literal
        /// 0x00000002.
        /// </summary>
        private const uint FT_OPEN_BY_DESCRIPTION = 0x00000002;
        private const uint FT_LIST_BY_INDEX = 0x40000000;
        private const uint FT_LIST_ALL = 0x20000000;

        /// <summary>
        /// ConnectionSettings passes the literal 0x0000, equal to FT_FLOW_NONE, so no handshake is
        /// used and the Xon/Xoff characters it passes are not acted on.
        /// </summary>
        private const UInt16 FT_FLOW_NONE = 0x0000;
        private const UInt16 FT_FLOW_RTS_CTS = 0x0100;

        //Bit mask for FT_Purge
        private const uint FT_PURGE_TX = 2;     //clears the transmit buffer
        /// <summary>
        /// These are masks for FT_Purge. Both Write overloads purge only the receive side just
        /// before sending, so that a stale reply from an earlier exchange is not read as the answer
        /// to the new command.
        /// </summary>
        private const uint FT_PURGE_RX = 1;     //clears the receive buffer

        //cfg on FT232R
        private const uint CReadTimeout = 100;
        /// <summary>
        /// FT_SetTimeouts takes milliseconds: reads wait up to CReadTimeout (100 ms) and writes up
        /// to 1 ms. CReadTimeout is also reused as the x100 scale of the stop time and as the
        /// length of ReOpenDevice's retry window.
        /// </summary>
        private const uint CWriteTimeout = 1;
        /// <summary>
        /// ConnectionSettings applies CBaudRate. It writes word length, stop bits and parity as the
        /// literals 8, 0, 0, which equal CWordLength, CStopBits and CParity.
        /// </summary>
        private const uint CBaudRate = 115200;
        private const byte CWordLength = 8;
        private const byte CStopBits = 0;
        private const byte CParity = 0;

        private const uint CDeadmanTimeout = 5000; //timeout for protection in tracking and slewing mode
        /// <summary>
        /// Equal to the literal 16 ms that ConnectionSettings passes to FT_SetLatencyTimer.
        /// </summary>
        private const byte CLatencyTimer = 16;  //default value for driver
        /// <summary>
        /// Pipe reset retry count handed to the driver as the last step of ConnectionSettings.
        /// </summary>
        private const uint CPipeRetryCount = 50;

        private const byte pt_rep = 5;
        private const byte Ft_rep = 2;
        private const long busy_time = 550;
        private const byte header = 0xAA;

        #endregion
        

        #region global variables
        /// <summary>
        /// Turns FTdesc into the byte array handed to FT_OpenEx; characters outside ASCII would be
        /// replaced by '?'.
        /// </summary>
        ASCIIEncoding enc = new ASCIIEncoding();     //for parse string to byte[]

        /// <summary>
        /// Static, so every instance talks through the same opened device. 0 means no device is
        /// open; IsDeviceOpen tests for it, and CloseDevice restores it even when FT_Close fails.
        /// </summary>
        private static UInt32 CurFTHandle = 0;       //for FT driver

        /// <summary>
        /// Per-instance result of IsFullSystemCalReq, unlike the static caches below.
        /// </summary>
        bool FullSystemCalReq = false;
        #endregion

        #region variables for functions values
        /// <summary>
        /// Each ...Last field caches the most recent successful reply of its getter. When a read
        /// fails the getter returns this older value, which is 0 or false before the first success,
        /// so only the Error argument tells a fresh value from a stale one. The fields are static
        /// and shared across instances.
        /// </summary>
        private static UInt64 AllDigitalExtLast = 0;
        private static Int16 CounterLast = 0;
        private static Int16 GetCounterMaxLast = 0;
        private static Int16 CounterMinLast = 0;
        private static double VersionFirmwareLast = 0;

        private static float HumLast = 0;
        private static float TempHumLast = 0;
        private static float Analog1Last = 0;
        private static float Analog2Last = 0;
        private static bool Last230 = false;
        
        private static bool AutoCloseLast = false;
        private static bool PosSaveLast = false;

        private static Int32 CounterExtLast = 0;
        private static Int32 CounterMinExtLast = 0;
        private static Int32 CounterMaxExtLast = 0;
        private static UInt16 CounterDebounceTimeExtLast = 0;
        private static Int32 RotaryCounter1Last = 0;
        private static Int32 GetRotaryCounter2Last = 0;

        private static float MainAnalog1Last = 0;
        private static float MainAnalog2Last = 0;
        private static float PressureLast = 0;
        private static float TempInLast = 0;
        private static float TempOutLast = 0;

        private static byte PowerStateLast = 0;

        private static UInt32 ImpPerTurnLast = 0;

        private static byte LinkStrengthLast = 0;
        private static float LowVoltageMainLast = 0;
        private static float LowVoltageRotaryLast = 0;
        private static Int32 HomeSensorPosition = 0;

        private static UInt16 StartCntLast = 0;
        private static bool ReadyLast = false;

        private static UInt32 StopTimeLast = 0;
        private static UInt16 DebounceTimeInputsLast = 0;

        private static byte AutoCloseEventsLast = 0;
        private static byte AutoCloseTimeLast = 0;
        private static byte ShutterConfigLast = 0;
        private static float VersionFirmwareRotaryLast = 0;

        private static byte Therm1ModeLast = 0;
        private static byte Therm1Out1Last = 0;
        private static byte Therm1Out2Last = 0;
        private static float Therm1HistLast = 0;
        private static float Therm1ValLast = 0;
        private static byte Therm2ModeLast = 0;
        private static byte Therm2Out1Last = 0;
        private static byte Therm2Out2Last = 0;
        private static float Therm2HistLast = 0;
        private static float Therm2ValLast = 0;
        private static byte Therm3ModeLast = 0;
        private static byte Therm3Out1Last = 0;
        private static byte Therm3Out2Last = 0;
        private static float Therm3HistLast = 0;
        private static float Therm3ValLast = 0;

        /// <summary>
        /// Cache for GetStatus, holding the raw 16-bit word the card returned.
        /// </summary>
        private static UInt16 status= 0;

        /// <summary>
        /// Cache for GetAutoCloseOrder; it follows the same keep-on-failure rule as the ...Last
        /// fields.
        /// </summary>
        private static byte AutoCloseOrder = 0;
        #endregion


        /// <summary>
        /// Returns the _CVersion constant of this library, independent of card firmware or driver
        /// version.
        /// </summary>
        public double DllVersion
        {
            //get version of this library
            get { return _CVersion; }
        }
        /// <summary>
        /// Incremented once per WriteCommand or ReadCommand call, not once per retry. The increment
        /// is inside an unchecked block, so it wraps to 0 after UInt64.MaxValue.
        /// </summary>
        public UInt64 Commands_sent { get; set; }
        /// <summary>
        /// Incremented once per command that still fails after all its attempts, and by FtReload on
        /// failure. It wraps like Commands_sent.
        /// </summary>
        public UInt64 Commands_error{get; set;}

        /// <summary>
        /// Configures a freshly opened handle as a chain in which each D2XX call runs only if the
        /// previous one returned 0. The result is the status of the first failing step, or 0 when
        /// all succeed; settings after a failure are left unapplied. OpenDevice and ReOpenDevice
        /// call it right after FT_OpenEx.
        /// </summary>
        private UInt32 ConnectionSettings()                
        {
            uint Error = 0;
            // The reset is the first link of the chain, so every setting below is applied after
            // it.
            Error = FT_ResetDevice(CurFTHandle);  //after change cfg
            if (Error == 0)
            {
                // Requests 64-byte USB IN transfers. Replies in this protocol are 4 header bytes
                // plus at most a few payload bytes.
                Error = FT_SetUSBParameters(CurFTHandle, 64, 0);
                if (Error == 0)
                {
                    // Latency timer of 16 ms, the same value as CLatencyTimer. It bounds how long
                    // the chip holds a short reply before passing it to the host.
                    Error = FT_SetLatencyTimer(CurFTHandle, 16);
                    if (Error == 0)
                    {
                        // Sets 115200 baud. The next call sets 8 data bits, and the D2XX code 0
                        // for both stop bits and parity selects one stop bit and no parity.
                        Error = FT_SetBaudRate(CurFTHandle, CBaudRate);
                        if (Error == 0)
                        {
                            Error = FT_SetDataCharacteristics(CurFTHandle, 8, 0, 0);
                            if (Error == 0)
                            {
                                // FT_Read gives up after 100 ms and FT_Write after 1 ms. Read and
                                // Write turn the short byte counts this can leave into
                                // READ_TIMEOUT_ERROR or WRITE_TIMEOUT_ERROR.
                                Error = FT_SetTimeouts(CurFTHandle, CReadTimeout, CWriteTimeout);
                                if (Error == 0)
                                {
                                    // Flow control is none; the 0x01 and 0x02 Xon/Xoff characters
                                    // only matter under Xon/Xoff flow control.
                                    Error = FT_SetFlowControl(CurFTHandle, 0x0000, 0x01, 0x02);
                                    if (Error == 0)
                                    {
                                        // Disables the event and error characters so no byte value
                                        // inside a frame gets special driver handling.
                                        Error = FT_SetChars(CurFTHandle, 0, 0, 0, 0);
                                        if (Error == 0)
                                        {
                                            // This is the last link of the chain; its status
                                            // becomes the method's result when every earlier step
                                            // succeeded.
                                            Error = FT_SetResetPipeRetryCount(CurFTHandle, CPipeRetryCount);
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
            return Error;
        }
        /// <summary>
        /// Queries the driver's receive and transmit queue byte counts with FT_GetStatus and
        /// returns a D2XX status. Both Write overloads call it before building a frame, ignore its
        /// result, and then purge the receive queue themselves.
        /// </summary>
        private UInt32 ClearQueue(UInt32 FTHandle)
        {
            UInt32 Error = 0;
            UInt32 ERxQ = 0;
            UInt32 ETxQ = 0;
            UInt32 EEv = 0;

            Error = FT_GetStatus(FTHandle, ref ERxQ, ref ETxQ, ref EEv);
            if (ETxQ > 0 && Error != 0)
                Error = FT_Purge(FTHandle, FT_PURGE_TX);
            if (ERxQ > 0 && Error != 0)
                Error = FT_Purge(FTHandle, FT_PURGE_RX);
            return Error;
        }
        
        #region write/read on COM/USB

        /// <summary>
        /// Builds and sends one request frame of Buff.Length + 4 bytes, laid out as 0xAA, payload
        /// length, command, CRC-8 and payload. For example, command 19 with payload {5, 0} becomes
        /// AA 02 13 crc 05 00, six bytes. It returns 0, a D2XX status or WRITE_TIMEOUT_ERROR. It
        /// does not read the reply; WriteCommand and ReadCommand pair it with a Read.
        /// </summary>
        unsafe private UInt32 Write(byte Command, byte[] Buff)
        {
            UInt32 Error = 0;
            UInt32 BytesToWrite = (UInt32)Buff.Length + 4;
            UInt32 BytesWritten = 0;

            ClearQueue(CurFTHandle);    //fetch previous unsended bytes

            BytesWritten = 0;
            //create buffer with data to send
            byte[] Content = new byte[BytesToWrite];
            Content[0] = 0xAA;       //0 - header
            // The checksum is folded in the order header, length, command, payload, the same order
            // Read uses to verify replies. It starts from 0, so CRC(0, 0xAA) gives 0xD1 before the
            // length byte is folded in.
            Content[3] = CRC(0, Content[0]);     //3- checksum
            // Payloads built by the public methods here are 2 or 4 bytes long and fit this single
            // length byte.
            Content[1] = (byte)Buff.Length;               //1 - buffer length
            Content[3] = CRC(Content[3], Content[1]);
            Content[2] = Command;                //2 - command
            Content[3] = CRC(Content[3], Content[2]);

            for (UInt32 i = 0; i < Buff.Length; i++)
            {
                Content[i + 4] = Buff[i];             //4... - buffer content
                Content[3] = CRC(Content[3], Buff[i]);
            }
            // Drops unread bytes from the receive queue so the Read that follows sees only the
            // reply to this frame.
            FT_Purge(CurFTHandle, FT_PURGE_RX);
            // The array is pinned so its address stays valid while the driver copies it.
            fixed (byte* pBuff = Content)
            {
                // At most two FT_Write calls are made. The loop repeats only when the driver
                // reported success but wrote fewer bytes than asked, and each try passes the whole
                // frame from its first byte.
                int Retry = 2;
                do
                {
                    Error = FT_Write(CurFTHandle, pBuff, BytesToWrite, ref BytesWritten);
                    Retry--;
                } while ((Error == 0) && (BytesToWrite != BytesWritten) && (Retry > 0)); //try 2 times
                // A driver error is returned as is. Only a clean but short write becomes
                // WRITE_TIMEOUT_ERROR, the outcome of the 1 ms write timeout.
                if (Error == 0 && BytesToWrite != BytesWritten)
                    Error = (uint)e.WRITE_TIMEOUT_ERROR;
            }


            return Error;
        }
        /// <summary>
        /// Same frame as the payload overload with length 0, so every command-only request is
        /// exactly four bytes: AA 00 cmd crc.
        /// </summary>
        unsafe private UInt32 Write(byte Command)
        {
            UInt32 Error = 0;
            UInt32 BytesToWrite = 4;
            UInt32 BytesWritten = 0;

            ClearQueue(CurFTHandle);    //fetch previous unsended bytes

            //create buffer with data to send
            byte[] Content = new byte[BytesToWrite];
            Content[0] = 0xAA;       //0 - header
            Content[3] = CRC(0, Content[0]);     //3- checksum
            Content[1] = 0;               //1 - buffer length
            Content[3] = CRC(Content[3], Content[1]);
            Content[2] = Command;                //2 - command
            Content[3] = CRC(Content[3], Content[2]);

            FT_Purge(CurFTHandle, FT_PURGE_RX);
            fixed (byte* pBuff = Content)
            {
                int Retry = 2;
                do
                {
                    Error = FT_Write(CurFTHandle, pBuff, BytesToWrite, ref BytesWritten);
                    Retry--;
                } while ((Error == 0) && (BytesToWrite != BytesWritten) && (Retry > 0)); //try 2 times
                if (Error == 0 && BytesToWrite != BytesWritten)
                    Error = (uint)e.WRITE_TIMEOUT_ERROR;
            }


            return Error;
        }
        /// <summary>
        /// Reads exactly Buff.Length + 4 bytes in one FT_Read, so the caller must size Buff to the
        /// payload the command returns. Fewer bytes within the 100 ms read timeout give
        /// READ_TIMEOUT_ERROR. On a full frame it recomputes the CRC-8 over bytes 0 to 2 and the
        /// payload, returns the reply's command code through Command and copies the payload into
        /// Buff.
        /// </summary>
        unsafe private UInt32 Read(ref byte Command, ref byte[] Buff)
        {
            UInt32 Error = 0;
            UInt32 BytesToRead = (UInt32)Buff.Length + 4;
            byte[] Content = new byte[BytesToRead];     //bytes for received datas
            UInt32 BytesReturned = 0;

            //reading
            fixed (byte* pBuff = Content)
            {
                Error = FT_Read(CurFTHandle, pBuff, BytesToRead, ref BytesReturned);
            }
            if (Error == 0 && BytesToRead > BytesReturned)//if return less bytes then expected - reading error
                Error = (uint)e.READ_TIMEOUT_ERROR;
            else if (Error == 0)
            {
                byte CRC_T = CRC(0, Content[0]);
                CRC_T = CRC(CRC_T, Content[1]);
                Command = Content[2];
                CRC_T = CRC(CRC_T, Content[2]);

                // The payload is copied into Buff before the checksum is compared, so Buff holds
                // received bytes even when CHECKSUM_ERROR is returned. Callers only use it when
                // the result is 0.
                for (int i = 0; i < Buff.Length; i++)
                {
                    Buff[i] = Content[i + 4];
                    CRC_T = CRC(CRC_T, Content[i + 4]);
                }
                // Checks run in this order: checksum, then a FunctionNotSupported reply code, then
                // a declared length longer than Buff. A declared length shorter than Buff passes,
                // and the rest of Buff keeps whatever bytes the frame carried there.
                if (Content[3] != CRC_T) { Error = (uint)e.CHECKSUM_ERROR; return Error; }

                if (Command == (byte)c.FunctionNotSupported) { Error = (uint)e.FUNCTION_NOT_SUPPORTED_BY_FIRMWARE; return Error; }
                else if (Content[1] > Buff.Length) { Error = (uint)e.PACKET_LENGTH_ERROR;}
            }
            return Error;
        }
        /// <summary>
        /// Reads the four-byte acknowledgement that follows a request when no payload comes back.
        /// The frame must pass the checksum and declare length 0, and either failure is reported as
        /// CHECKSUM_ERROR. The reply code comes back through Command. Three codes become errors;
        /// any other code yields 0 and is left for the caller to compare with the sent command.
        /// </summary>
        unsafe private UInt32 Read(ref byte Command)
        {
            UInt32 Error = 0;
            UInt32 BytesToRead = 4;
            byte[] Content = new byte[4];     //bytes for received datas
            UInt32 BytesReturned = 0;

            //reading
            fixed (byte* pBuff = Content)
            {
                Error = FT_Read(CurFTHandle, pBuff, BytesToRead, ref BytesReturned);
            }
            if (Error == 0 && BytesToRead > BytesReturned)//if return less bytes then expected - reading error
                Error = (uint)e.READ_TIMEOUT_ERROR;
            else if (Error == 0)
            {
                byte CRC_T = CRC(0, Content[0]);
                CRC_T = CRC(CRC_T, Content[1]);
                Command = Content[2];
                CRC_T = CRC(CRC_T, Content[2]);

                if (Content[3] != CRC_T || Content[1] != 0) { Error = (uint)e.CHECKSUM_ERROR; return Error; }

                // MontionConflict, FunctionNotSupported and ParamError replies map to
                // MONTION_CONFLICT, FUNCTION_NOT_SUPPORTED and PARAM_ERROR. The payload overload
                // reports FunctionNotSupported as FUNCTION_NOT_SUPPORTED_BY_FIRMWARE instead.
                switch (Content[2])
                {
                    case (byte)c.MontionConflict:
                        Error = (uint)e.MONTION_CONFLICT;
                        break;
                    case (byte)c.FunctionNotSupported:
                        Error = (uint)e.FUNCTION_NOT_SUPPORTED;
                        break;
                    case (byte)c.ParamError:
                        Error = (uint)e.PARAM_ERROR;
                        break;
                    
                }
            }
            return Error;
        }

        /// <summary>
        /// Sends a command with payload and waits for its empty echo, holding the instance lock for
        /// the whole exchange so frames from different threads do not interleave. Up to five
        /// attempts are made. The first echo carrying the same command code returns 0 at once,
        /// without touching the error counter or the log. After the fifth failure the last error is
        /// logged through WriteToLog and Commands_error grows by one.
        /// </summary>
        unsafe private UInt32 WriteCommand(byte Command, byte[] Buff)
        {
            // lock(this) is reentrant for the same thread, so methods that already hold it, such
            // as IsDeviceOpen and OpenDevice, can call in.
            lock (this)
            {
                uint Error = 0;
                byte cmd = 0;
                unchecked
                {
                    Commands_sent++;
                }
                Error = 0;
                uint TryCnt = 0;
                cmd = 0;
                // Every failure, including checksum, timeout and sync errors, goes round again;
                // only a matching echo leaves the loop early.
                do
                {
                    TryCnt++;

                    Error = Write(Command, Buff);
                    if (Error == 0)
                    {
                        Error = Read(ref cmd);
                        if (Error == 0)
                        {
                            // A valid frame with another command code counts as COMMAND_SYNC_ERROR
                            // and is retried like any other error.
                            if (cmd == Command) return 0;
                            Error = (uint)e.COMMAND_SYNC_ERROR;
                        }
                    }
                    else if ((Error == (uint)e.FT_IO_ERROR) || (Error == (uint)e.FT_INVALID_HANDLE) || (Error == (uint)e.FT_DEVICE_NOT_OPENED))
                    {
                        // Only these three driver errors from Write trigger a close and reopen. On
                        // a successful reopen the attempt still counts as failed with CARD_REOPEN,
                        // and the next pass sends the frame on the new handle.
                        if (ReOpenDevice(ref Error))
                            Error = (uint)e.CARD_REOPEN;
                        WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                    }

                    // Reached after every failed attempt, so with WarningLevel above 0 each retry
                    // leaves a warning line.
                    WriteToLogWarning(((c)Command).ToString("F"), Error);

                } while (TryCnt < 5);

                // Error holds the last attempt's code here; codes from earlier attempts appear
                // only as warnings.
                if (Error != 0)
                {
                    WriteToLog(((c)Command).ToString("F"), Error);
                    unchecked
                    {
                        Commands_error++;
                    }
                }

                return Error;
            }
        }
        /// <summary>
        /// Same retry, reopen and logging rules as the payload overload, with five attempts, for
        /// commands sent without payload.
        /// </summary>
        unsafe private UInt32 WriteCommand(byte Command)
        {
            lock (this)
            {
                uint Error = 0;
                byte cmd = 0;
                unchecked
                {
                    Commands_sent++;
                }
                Error = 0;
                uint TryCnt = 0;
                cmd = 0;
                do
                {
                    TryCnt++;

                    Error = Write(Command);
                    if (Error == 0)
                    {
                        Error = Read(ref cmd);
                        if (Error == 0)
                        {
                            if (cmd == Command) return 0;
                            Error = (uint)e.COMMAND_SYNC_ERROR;
                        }
                    }
                    else if ((Error == (uint)e.FT_IO_ERROR) || (Error == (uint)e.FT_INVALID_HANDLE) || (Error == (uint)e.FT_DEVICE_NOT_OPENED))
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (uint)e.CARD_REOPEN;
                        WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                    }

                    WriteToLogWarning(((c)Command).ToString("F"), Error);

                } while (TryCnt < 5);

                if (Error != 0)
                {
                    WriteToLog(((c)Command).ToString("F"), Error);
                    unchecked
                    {
                        Commands_error++;
                    }
                }

                return Error;
            }
        }
        /// <summary>
        /// Sends a payload-free request and reads a reply whose payload must fill Buff, for example
        /// two bytes for GetCounter. The loop condition TryCnt &lt;= 5 allows six attempts, one
        /// more than WriteCommand. On success Buff holds the payload. On failure Buff may hold
        /// bytes from the last attempt's frame, so callers check the result first.
        /// </summary>
        unsafe private UInt32 ReadCommand(byte Command, ref byte[] Buff)
        {
            lock (this)
            {
                uint Error = 0;
                byte cmd = 0;
                unchecked
                {
                    Commands_sent++;
                }
                Error = 0;
                uint TryCnt = 0;
                cmd = 0;
                do
                {
                    TryCnt++;

                    // The request carries no payload; only the reply has one, sized by
                    // Buff.Length.
                    Error = Write(Command);
                    if (Error == 0)
                    {
                        Error = Read(ref cmd, ref Buff);
                        if (Error == 0)
                        {
                            if (cmd == Command) return 0;
                            Error = (uint)e.COMMAND_SYNC_ERROR;
                        }
                    }
                    else if ((Error == (uint)e.FT_IO_ERROR) || (Error == (uint)e.FT_INVALID_HANDLE) || (Error == (uint)e.FT_DEVICE_NOT_OPENED))
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (uint)e.CARD_REOPEN;
                        WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                    }

                    WriteToLogWarning(((c)Command).ToString("F"), Error);

                } while (TryCnt <= 5);

                if (Error != 0)
                {
                    WriteToLog(((c)Command).ToString("F"), Error);
                    unchecked
                    {
                        Commands_error++;
                    }
                }

                return Error;
            }
        }
        /// <summary>
        /// Sends Buff_write as the request payload and reads Buff_read.Length reply bytes, as
        /// GetDigitalChannel does with a two-byte channel index and a one-byte answer. It makes six
        /// attempts, like the other ReadCommand.
        /// </summary>
        unsafe private UInt32 ReadCommand(byte Command, byte[] Buff_write, ref byte[] Buff_read)
        {
            lock (this)
            {
                uint Error = 0;
                byte cmd = 0;
                unchecked
                {
                    Commands_sent++;
                }
                Error = 0;
                uint TryCnt = 0;
                cmd = 0;
                do
                {
                    TryCnt++;

                    Error = Write(Command, Buff_write);
                    if (Error == 0)
                    {
                        Error = Read(ref cmd, ref Buff_read);
                        if (Error == 0)
                        {
                            if (cmd == Command) return 0;
                            Error = (uint)e.COMMAND_SYNC_ERROR;
                        }
                    }
                    else if ((Error == (uint)e.FT_IO_ERROR) || (Error == (uint)e.FT_INVALID_HANDLE) || (Error == (uint)e.FT_DEVICE_NOT_OPENED))
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (uint)e.CARD_REOPEN;
                        WriteToLogWarning(((c)Command).ToString("F"), (uint)e.CARD_REOPEN);
                    }

                    WriteToLogWarning(((c)Command).ToString("F"), Error);

                } while (TryCnt <= 5);

                if (Error != 0)
                {
                    WriteToLog(((c)Command).ToString("F"), Error);
                    unchecked
                    {
                        Commands_error++;
                    }
                }

                return Error;
            }
        }

        /// <summary>
        /// Folds one byte into a running CRC-8 that shifts right and XORs 0x8C whenever the bit
        /// shifted out is 1, the reflected form of polynomial 0x31. Shift binds tighter than ^, so
        /// the expression is (crc &gt;&gt; 1) ^ 0x8C. For example, CRC(0, 0xAA) passes through 55,
        /// A6, 53, A5, DE, 6F, BB and ends at 0xD1. Chain calls by feeding each result back in as
        /// crc, starting from 0.
        /// </summary>
        private byte CRC(byte crc, byte data)
        {
            crc ^= data;
            for (byte i = 0; i < 8; i++)
            {
                if ((crc & 1) > 0) crc = (byte)(crc >> 1 ^ 0x8c); else crc >>= 1;
            }
            return crc;
        }

        /// <summary>
        /// Clamps data in place to [min, max]. For example, SetDigitalChannel turns Channel 0 into
        /// 1 and 40 into 36. If min were above max, the second test would win and data would end at
        /// max.
        /// </summary>
        private void RangeCheck(ref byte data, byte min, byte max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        /// <summary>
        /// Same clamp rule for UInt16 values; the Int16, UInt32, Int32 and float overloads below
        /// follow it too.
        /// </summary>
        private void RangeCheck(ref UInt16 data, UInt16 min, UInt16 max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        private void RangeCheck(ref Int16 data, Int16 min, Int16 max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        private void RangeCheck(ref UInt32 data, UInt32 min, UInt32 max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        private void RangeCheck(ref Int32 data, Int32 min, Int32 max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        /// <summary>
        /// A NaN data value fails both comparisons and passes through unchanged.
        /// </summary>
        private void RangeCheck(ref float data, float min, float max)
        {
            if(data<min)
                data=min;
            if(data>max)
                data=max;
        }
        #endregion
        /// <summary>
        /// Closes the current handle, then repeats FT_OpenEx by description followed by
        /// ConnectionSettings. It returns true when both return 0, or false when the time window
        /// ends, with Error holding the last status. Ticks are 100 ns, so Ticks / 10 counts
        /// microseconds and adding CReadTimeout (100) makes a 100-microsecond window. The do-while
        /// still makes at least one attempt. It is called from inside the command lock, so other
        /// threads on this instance wait meanwhile.
        /// </summary>
        unsafe private bool ReOpenDevice(ref uint Error)
        {
            // The close status is overwritten by the first open attempt, so a failed close does
            // not stop the reopen.
            Error = FT_Close(CurFTHandle);
            Int64 start = DateTime.Now.Ticks / 10;
            byte[] Content;
            Content = enc.GetBytes(FTdesc);


            fixed (byte* pCon = Content)
            {
                do
                {
                    // 0x00000002 is FT_OPEN_BY_DESCRIPTION written as a literal. The new handle is
                    // written straight into the shared static CurFTHandle.
                    Error = FT_OpenEx(pCon, 0x00000002, ref CurFTHandle);
                    if (Error == 0)
                    {
                        Error = ConnectionSettings();
                        if (Error == 0)
                            return true;
                    }
                } while ((start + CReadTimeout) > DateTime.Now.Ticks / 10);
            }
            return false;
        }
        #region general
        /// <summary>
        /// Closes the shared handle under the lock and sets CurFTHandle to 0 on both paths, so
        /// IsDeviceOpen reports closed afterwards even if FT_Close failed. A failure is logged, and
        /// the method returns false with the driver status in Error.
        /// </summary>
        public bool CloseDevice(ref uint Error)
        {
            lock (this)
            {
                Error = FT_Close(CurFTHandle);
                if (Error != 0)
                {
                    WriteToLog("CloseDevice", Error);
                    CurFTHandle = 0;
                    return false;
                }
                CurFTHandle = 0;
                return true;
            }
        }

        /// <summary>
        /// A zero handle answers false without any I/O and leaves Error untouched. Otherwise a full
        /// ConnectionTest round trip decides, so a handle that exists but gets no valid echo
        /// returns false with the command error in Error.
        /// </summary>
        public bool IsDeviceOpen(ref uint Error)
        {
            lock (this)
            {
                if (CurFTHandle == 0)
                    return false;
                else
                   return ConnectionTest(ref Error);
            }
        }
        /// <summary>
        /// Closes any previous handle, then repeats FT_OpenEx by description and ConnectionSettings
        /// for up to one second from the start. Each failed try is logged, and the loop stops at
        /// the first try where both succeed. It returns true only when the last try left Error at
        /// 0.
        /// </summary>
        public bool OpenDevice(ref uint Error)
        {
            lock (this)
            {
                DateTime n = new DateTime();
                n = DateTime.Now;
                byte[] Content;
                // Closing first releases a handle from an earlier open before a new one replaces
                // CurFTHandle. The close status in Error is overwritten by the first open try.
                CloseDevice(ref Error);

                unsafe
                {
                    Content = enc.GetBytes(FTdesc);
                    fixed (byte* pCon = Content)
                    {
                        do
                        {
                            Error = FT_OpenEx(pCon, FT_OPEN_BY_DESCRIPTION, ref CurFTHandle);
                            if (Error != 0)
                            {
                                WriteToLog("OpenDevice - FT_OpenEx", Error);
                                // continue in a do-while jumps to the while test, so a failed open
                                // is retried at once as long as the one-second deadline has not
                                // passed.
                                continue;
                            }

                            Error = ConnectionSettings();
                            if (Error == 0)
                            {
                                break;
                            }
                            else
                            {
                                WriteToLog("OpenDevice - ConnectionSettings", Error);
                            }
                        } while (n.AddMilliseconds(1000) > DateTime.Now);
                    }
                }
                // After the deadline Error holds the status of the last try, from either the open
                // or the settings step, and the caller receives it.
                if (Error != 0)
                    return false;

                return true;
            }   //end lock
        }

        /// <summary>
        /// Asks the driver for the COM port number assigned to the open device. A value of -1 and a
        /// failed call both give an empty string; otherwise 5, for example, gives COM5.
        /// </summary>
        public string GetPortCom(ref uint Error)
        {
            lock (this)
            {
                Int16 CPortCom = 0;
                if (FT_GetComPortNumber(CurFTHandle, ref CPortCom) == 0)
                {
                    if (CPortCom == -1)
                        return "";
                    else
                        return "COM" + Convert.ToString(CPortCom);

                }
                else
                    return "";
            }
        }
        /// <summary>
        /// Sends the payload-free ConnectionTest command and expects its echo. It takes no lock
        /// itself and relies on the one inside WriteCommand.
        /// </summary>
        public bool ConnectionTest(ref uint Error)
        {
            Error = WriteCommand((byte)c.ConnectionTest);
            if (Error == 0)
                return true;
            return false;
        }
        #endregion
        
        #region digital output
        public void SetAllDigital(ref uint Error)
        {
            Error = WriteCommand((byte)c.SetAllDigital);
        }
        public void ClearAllDigital(ref uint Error)
        {
            Error = WriteCommand((byte)c.ClearAllDigital);
        }
        /// <summary>
        /// Callers number channels 1 to 36; on the wire they run 0 to 35. The value is clamped,
        /// decremented and sent as a two-byte short, so on a little-endian host channel 1 goes out
        /// as 00 00 and an out-of-range 50 goes out as 23 00 (channel 35).
        /// </summary>
        public void SetDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            Error = WriteCommand((byte)c.SetDigitalChannel, BitConverter.GetBytes((short)Channel));

        }
        /// <summary>
        /// Same 1-to-36 clamp and 0-based two-byte encoding as SetDigitalChannel.
        /// </summary>
        public void ClearDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            Error = WriteCommand((byte)c.ClearDigitalChannel, BitConverter.GetBytes((short)Channel));
        }
        /// <summary>
        /// Sends the 0-based channel as a two-byte payload and reads a one-byte state, where any
        /// non-zero byte means true. It keeps no cache, so after a failure it converts whatever
        /// Buff_ret holds: 0 unless a rejected frame filled it.
        /// </summary>
        public bool GetDigitalChannel(byte Channel, ref uint Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            byte[] Buff_ret = new byte[1];
            Error = ReadCommand((byte)c.GetDigitalChannel, BitConverter.GetBytes((short)Channel), ref Buff_ret);
            return Convert.ToBoolean(Buff_ret[0]);
        }
        #endregion
        
        #region digital input

        /// <summary>
        /// Reads a five-byte payload holding 40 input bits. Bytes 0 to 3 form the low 32 bits and
        /// byte 4 becomes bits 32 to 39, so 01 00 00 00 02 gives 1 + (2 &lt;&lt; 32) = 0x200000001.
        /// The cache keeps the previous value on failure.
        /// </summary>
        public UInt64 GetAllDigitalExt(ref uint Error)
        {
            byte[] Buff = new byte[5];
            Error = ReadCommand((byte)c.GetAllDigitalExt, ref Buff);
            if(Error==0)
            {
            AllDigitalExtLast = BitConverter.ToUInt32(Buff, 0);
            // The cast to UInt64 happens before the shift; an int shifted by 32 would be shifted
            // by 0, since C# uses only the low 5 bits of an int shift count.
            AllDigitalExtLast += (UInt64)Buff[4] << 32;
            }
            return AllDigitalExtLast;

        }
        #endregion

        #region counter in
        /// <summary>
        /// Command-only write; success means only that the card echoed the command code.
        /// </summary>
        public void ResetCounter(ref uint Error)         
        {
            Error = WriteCommand((byte)c.ResetCounter);
        }

        /// <summary>
        /// Reads two bytes as a signed Int16, so FF FF gives -1. A failed read returns the previous
        /// value.
        /// </summary>
        public Int16 GetCounter(ref uint Error)          
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetCounter, ref Buff);
            if (Error == 0)
                CounterLast = BitConverter.ToInt16(Buff, 0);
        
            return CounterLast;
        }
        #endregion

        #region dome rotation
        /// <summary>
        /// Sends Step as a two-byte unsigned payload; CWRotation uses the same format with its own
        /// command code.
        /// </summary>
        public void CCWRotation(UInt16 Step, ref uint Error) 
        {
            Error = WriteCommand((byte)c.CCWRotation, BitConverter.GetBytes(Step));
        }
        public void CWRotation(UInt16 Step, ref uint Error)  
        {
            Error = WriteCommand((byte)c.CWRotation, BitConverter.GetBytes(Step));
        }

        #endregion

        #region counter in max
        /// <summary>
        /// Same two-byte signed format and caching as GetCounter.
        /// </summary>
        public Int16 GetCounterMax(ref uint Error)       
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetCounterMax, ref Buff);
            if (Error == 0)
                GetCounterMaxLast = BitConverter.ToInt16(Buff, 0);
            return GetCounterMaxLast;
        }
        #endregion

        #region counter in min
        public Int16 GetCounterMin(ref uint Error)       
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetCounterMin, ref Buff);
            if (Error == 0)
                CounterMinLast=BitConverter.ToInt16(Buff, 0);
            return CounterMinLast;
        }
        #endregion

        #region version firmware
        /// <summary>
        /// The card reports the version times 100 as an unsigned 16-bit value, so 351 reads as
        /// 3.51. A failed read returns the previous value.
        /// </summary>
        public double GetVersionFirmware(ref uint Error) 
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetVersionFirmware, ref Buff);
            if (Error == 0)
                VersionFirmwareLast = Convert.ToDouble(BitConverter.ToUInt16(Buff, 0)) / 100;
            return VersionFirmwareLast;
        }
        #endregion

        #region HT sensor read
        /// <summary>
        /// Reads four bytes as a single-precision float in BitConverter byte order, with no scaling
        /// applied.
        /// </summary>
        public float GetHum(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetHum, ref Buff);
            if (Error == 0)
                HumLast = (BitConverter.ToSingle(Buff, 0));
            return HumLast;
        }
        /// <summary>
        /// Same four-byte float format and keep-on-failure caching as GetHum.
        /// </summary>
        public float GetTempHum(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempHum, ref Buff);
            if (Error == 0)
                TempHumLast = (BitConverter.ToSingle(Buff, 0));
            return TempHumLast;
        }

        #endregion

        #region analog input
        /// <summary>
        /// Returns the card's float unchanged; GetAnalog2 reads its own command the same way.
        /// </summary>
        public float GetAnalog1(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetAnalog1, ref Buff);
            if (Error == 0)
                Analog1Last = (BitConverter.ToSingle(Buff, 0));
            return Analog1Last;
        }
        public float GetAnalog2(ref uint Error)
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetAnalog2, ref Buff);
            if (Error == 0)
                Analog2Last = (BitConverter.ToSingle(Buff, 0));
            return Analog2Last;
        }

        #endregion

        /// <summary>
        /// Any non-zero reply byte means true.
        /// </summary>
        public bool Get230(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.Get230, ref Buff);
            if (Error == 0)
                Last230 = Convert.ToBoolean(Buff[0]);
            return Last230;
        }

        #region auto close dome
        /// <summary>
        /// Only the echo is checked. GetAutoClose reads the stored state back as a byte where
        /// non-zero means true.
        /// </summary>
        public void EnableAutoClose(ref uint Error)      
        {
            Error = WriteCommand((byte)c.EnableAutoClose);
        }
        public void DisableAutoClose(ref uint Error)    
        {
            Error = WriteCommand((byte)c.DisableAutoClose);
        }
        public bool GetAutoClose(ref uint Error) 
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoClose,ref Buff);
            if(Error==0)
                AutoCloseLast = Convert.ToBoolean(Buff[0]);
            return AutoCloseLast; 
        }
        #endregion

        #region position save in MemoryRead 
        /// <summary>
        /// Both directions are command-only writes; GetPosSave reads the flag back as a
        /// non-zero-means-true byte.
        /// </summary>
        public void EnablePosSave(ref uint Error)        
        {
            Error = WriteCommand((byte)c.EnablePosSave);
        }
        public void DisablePosSave(ref uint Error)       
        {
            Error = WriteCommand((byte)c.DisablePosSave);
        }
        public bool GetPosSave(ref uint Error)
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetPosSave, ref Buff);
            if(Error==0)
                PosSaveLast=Convert.ToBoolean(Buff[0]);
            return PosSaveLast;
        }
        #endregion

        #region counter in external        
        /// <summary>
        /// Four-byte signed counter. The Min and Max setters below send four-byte Int32 payloads in
        /// the same byte order.
        /// </summary>
        public Int32 GetCounterExt(ref uint Error)  
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterExt, ref Buff);
            if(Error==0)
                CounterExtLast=BitConverter.ToInt32(Buff, 0);
            return CounterExtLast;
        }
        public void ResetCounterExt(ref uint Error)
        {
            Error = WriteCommand((byte)c.ResetCounterExt);
        }
        public void SetCounterMinExt(Int32 Min, ref uint Error) 
        {
            Error = WriteCommand((byte)c.SetCounterMinExt, BitConverter.GetBytes(Min));
        }
        /// <summary>
        /// The Min argument is sent as the payload of SetCounterMaxExt.
        /// </summary>
        public void SetCounterMaxExt(Int32 Min, ref uint Error) 
        {
            Error = WriteCommand((byte)c.SetCounterMaxExt, BitConverter.GetBytes(Min));
        }
        public Int32 GetCounterMinExt(ref uint Error)           
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterMinExt, ref Buff);
            if (Error == 0)
                CounterMinExtLast=BitConverter.ToInt32(Buff, 0);
            return CounterMinExtLast;
        }

        public Int32 GetCounterMaxExt(ref uint Error)           
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetCounterMaxExt, ref Buff);
            if (Error == 0)
                CounterMaxExtLast=BitConverter.ToInt32(Buff, 0);
            return CounterMaxExtLast;
        }

        /// <summary>
        /// Sent unscaled as two unsigned bytes; GetCounterDebounceTimeExt reads the same two bytes
        /// back.
        /// </summary>
        public void SetCounterDebounceTimeExt(UInt16 DebounceTime, ref uint Error)    
        {
            Error = WriteCommand((byte)c.SetCounterDebounceTimeExt, BitConverter.GetBytes(DebounceTime));
        }
        public UInt16 GetCounterDebounceTimeExt(ref uint Error)           
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetCounterDebounceTimeExt, ref Buff);
            if (Error == 0)
                CounterDebounceTimeExtLast=BitConverter.ToUInt16(Buff, 0);
            return CounterDebounceTimeExtLast;
        }
        #endregion

        #region rotary counter
        /// <summary>
        /// Two four-byte signed counters, each with its own cache; the Reset commands below are
        /// command-only writes.
        /// </summary>
        public Int32 GetRotaryCounter1(ref uint Error)          
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetRotaryCounter1, ref Buff);
            if (Error == 0)
                    RotaryCounter1Last=BitConverter.ToInt32(Buff, 0);
            return RotaryCounter1Last;
        }
        public Int32 GetRotaryCounter2(ref uint Error)           
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetRotaryCounter2, ref Buff);
            if (Error == 0)
                    GetRotaryCounter2Last=BitConverter.ToInt32(Buff, 0);
            return GetRotaryCounter2Last;
        }
        public void ResetRotaryCounter1(ref uint Error)          
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter1);
        }
        public void ResetRotaryCounter2(ref uint Error)          
        {
            Error = WriteCommand((byte)c.ResetRotaryCounter2); 
        }

        #endregion

        #region autopen/autoclose rotary
        /// <summary>
        /// These commands are command-only writes; success means the card echoed the code.
        /// </summary>
        public void RotaryAutoOpen1(ref uint Error)              
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen1); 
        }
        public void RotaryAutoOpen2(ref uint Error)              
        {
            Error = WriteCommand((byte)c.RotaryAutoOpen2); 
        }
        public void RotaryAutoClose1(ref uint Error)             
        {
            Error = WriteCommand((byte)c.RotaryAutoClose1); 
        }
        public void RotaryAutoClose2(ref uint Error)             
        {
            Error = WriteCommand((byte)c.RotaryAutoClose2); 
        }
        public void GoHome(ref uint Error)                        
        {
            Error = WriteCommand((byte)c.GoHome); 
        }
        #endregion
        
        #region MainRead ADC
        /// <summary>
        /// Command-only write that returns as soon as the echo arrives.
        /// </summary>
        public void Stop(ref uint Error)                                        
        {
            Error = WriteCommand((byte)c.Stop); 
        }
        /// <summary>
        /// The MainAnalog, pressure and temperature getters each read one four-byte float and
        /// return it unscaled, with their own caches.
        /// </summary>
        public float GetMainAnalog1(ref uint Error)            
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetMainAnalog1, ref Buff);
            if (Error == 0)
                    MainAnalog1Last=BitConverter.ToSingle(Buff, 0);
            return MainAnalog1Last;
        }
        public float GetMainAnalog2(ref uint Error)             
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetMainAnalog2, ref Buff);
            if (Error == 0)
                    MainAnalog2Last=BitConverter.ToSingle(Buff, 0);
            return MainAnalog2Last;
        }
        public float GetPressure(ref uint Error)                  
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetPressure, ref Buff);
            if (Error == 0)
                    PressureLast=BitConverter.ToSingle(Buff, 0);
            return PressureLast;
        }
        public float GetTempIn(ref uint Error)                     
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempIn, ref Buff);
            if (Error == 0)
                    TempInLast=BitConverter.ToSingle(Buff, 0);
            return TempInLast;
        }
        public float GetTempOut(ref uint Error)                     
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetTempOut, ref Buff);
            if (Error == 0)
                    TempOutLast=BitConverter.ToSingle(Buff, 0);
            return TempOutLast;
        }

        #endregion

        #region standby
        
        /// <summary>
        /// The standby commands carry no payload; GetPowerState reads a single raw state byte.
        /// </summary>
        public void StandByOff(ref uint Error)  
        {
            Error = WriteCommand((byte)c.StandbyOff);
        }
        public void StandByOn(ref uint Error)   
        {
            Error = WriteCommand((byte)c.StandbyOn);
        }
        public byte GetPowerState(ref uint Error)                  
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetPowerState, ref Buff);
            if (Error == 0)
                    PowerStateLast=Buff[0];
            return PowerStateLast;
        }
        #endregion

        #region impulse per turn
        /// <summary>
        /// Sent as four unsigned bytes; GetImpPerTurn reads the same width back.
        /// </summary>
        public void SetImpPerTurn(UInt32 Max, ref uint Error)   
        {
            Error = WriteCommand((byte)c.SetImpPerTurn, BitConverter.GetBytes(Max));
        }
        public UInt32 GetImpPerTurn(ref uint Error)           
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetImpPerTurn, ref Buff);
            if (Error == 0)
                ImpPerTurnLast=BitConverter.ToUInt32(Buff, 0);
            return ImpPerTurnLast;
        }
        #endregion

        #region update firmware

        /// <summary>
        /// Command-only writes with the usual retries; the three methods differ only in command
        /// code.
        /// </summary>
        public void UpdateFirmware(ref uint Error)                         
        {
            Error = WriteCommand((byte)c.UpdateFirmware);
        }
        public void UpdateRotaryFirmwareSerial(ref uint Error)       
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareSerial);
        }
        public void UpdateRotaryFirmwareRF(ref uint Error)          
        {
            Error = WriteCommand((byte)c.UpdateRotaryFirmwareRf);
        }
        #endregion


        /// <summary>
        /// Reads one raw byte and returns it without scaling.
        /// </summary>
        public byte GetLinkStrength(ref uint Error)        
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetLinkStrength, ref Buff);
            if (Error == 0)
                LinkStrengthLast=Buff[0];
            return LinkStrengthLast;
        }
        
        #region low voltage
        /// <summary>
        /// The voltage goes out as tenths in a UInt16, so 12.3 V becomes 123. Convert.ToUInt16
        /// rounds to nearest, ties to even, and throws OverflowException before anything is sent
        /// when voltage * 10 does not round into 0..65535.
        /// </summary>
        public void SetLowVoltageMain(float voltage, ref uint Error)      
        {
            Error = WriteCommand((byte)c.SetLowVoltageMain, BitConverter.GetBytes(Convert.ToUInt16(voltage*10.0f)));   //send value x 10 to avoid fraction
        }       
        public void SetLowVoltageRotary(float voltage, ref uint Error)      
        {
            Error = WriteCommand((byte)c.SetLowVoltageRotary, BitConverter.GetBytes(Convert.ToUInt16(voltage*10.0f)));//send value x 10 to avoid fraction
        }    

        
        /// <summary>
        /// Reverses the x10 scaling: a reply of 7D 00 (125) gives 12.5.
        /// </summary>
        public float GetLowVoltageMain(ref uint Error)              
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetLowVoltageMain, ref Buff);
            if (Error == 0)
                LowVoltageMainLast=Convert.ToSingle(BitConverter.ToUInt16(Buff, 0))/10.0f;//received value x 10 to avoid fraction
            return LowVoltageMainLast;
        }
        
        public float GetLowVoltageRotary(ref uint Error)            
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetLowVoltageRotary, ref Buff);
            if (Error == 0)
                LowVoltageRotaryLast=Convert.ToSingle(BitConverter.ToUInt16(Buff, 0))/10.0f;//received value x 10 to avoid fraction
            return LowVoltageRotaryLast;
        }
        #endregion
        #region position of home sensor
        /// <summary>
        /// The position is sent as a two-byte Int16; GetHomeSensorPosition below expects a
        /// four-byte Int32 reply.
        /// </summary>
        public void SetHomeSensorPosition(Int16 data, ref uint Error)          
        {
            Error = WriteCommand((byte)c.SetHomeSensorPosition, BitConverter.GetBytes(data));
        }
        public int GetHomeSensorPosition(ref uint Error)                
        {
            byte[] Buff = new byte[4];
            Error = ReadCommand((byte)c.GetHomeSensorPosition, ref Buff);
            if (Error == 0)
                HomeSensorPosition=BitConverter.ToInt32(Buff, 0);
            return HomeSensorPosition;
        }

        #endregion

        /// <summary>
        /// Reads two unsigned bytes, cached like the other getters.
        /// </summary>
        public UInt16 GetStartCnt(ref uint Error)                  
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetStartCnt, ref Buff);
            if (Error == 0)
                StartCntLast=BitConverter.ToUInt16(Buff, 0);
            return StartCntLast;
        }
        /// <summary>
        /// Zero means false and any other byte true; the cache keeps the last answer when the read
        /// fails.
        /// </summary>
        public bool Ready(ref uint Error)                           
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.Ready, ref Buff);
            if (Error == 0)
            {
                if (Buff[0] == 0)
                    ReadyLast = false;
                else
                    ReadyLast = true;
            }

            return ReadyLast;
        }
        
        /// <summary>
        /// The card holds the stop time as one byte in units of 100. The byte is multiplied by
        /// CReadTimeout, which is 100, so 12 reads back as 1200.
        /// </summary>
        public UInt32 GetStopTime(ref uint Error)                
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetStopTime, ref Buff);
            if (Error == 0)
                StopTimeLast=(uint)Buff[0]*CReadTimeout;     //reading value and multiply by 100
            return StopTimeLast;
        }
        /// <summary>
        /// Converts to the card's one-byte units of 100. Values above 25500 become 255 and others
        /// are divided by 100 with truncation, so 1250 sends 12 (read back as 1200) and 30000 sends
        /// 255. The byte is widened to a two-byte short payload.
        /// </summary>
        public void SetStopTime(UInt32 data, ref uint Error)     
        {
            if (data > 25500)
                data = 255;
            else
                data = data / CReadTimeout;
            Error = WriteCommand((byte)c.SetStopTime, BitConverter.GetBytes((short)(byte)data)); //send value divided by 100
        }

        /// <summary>
        /// Sent unscaled as two unsigned bytes; GetDebounceTimeInputs reads the same two bytes
        /// back.
        /// </summary>
        public void SetDebounceTimeInputs(UInt16 DebounceTime, ref uint Error)
        {
            Error = WriteCommand((byte)c.SetDebounceTimeInputs, BitConverter.GetBytes(DebounceTime));
        }
        public UInt16 GetDebounceTimeInputs(ref uint Error)       
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetDebounceTimeInputs, ref Buff);
            if (Error == 0)
                 DebounceTimeInputsLast=BitConverter.ToUInt16(Buff, 0);
            return DebounceTimeInputsLast;
        }

        public void FindHome(ref uint Error)     
        {
            Error = WriteCommand((byte)c.FindHome);
        }
        /// <summary>
        /// The byte is widened to a two-byte short payload with no range check, as in the other
        /// single-byte setters without RangeCheck.
        /// </summary>
        public void NegHomeSensorActiveState(byte data, ref uint Error) 
        {
            Error = WriteCommand((byte)c.NegHomeSensorActiveState, BitConverter.GetBytes((short)data));
        }
        /// <summary>
        /// The event byte goes out as a two-byte short; GetAutoCloseEvents reads one byte back.
        /// </summary>
        public void SetAutoCloseEvents(byte data, ref uint Error)  
        {
            Error = WriteCommand((byte)c.SetAutoCloseEvents, BitConverter.GetBytes((short)data));
        }
        public byte GetAutoCloseEvents(ref uint Error)                  
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseEvents, ref Buff);
            if (Error == 0)
                AutoCloseEventsLast=Buff[0];
            return AutoCloseEventsLast;
        }
        /// <summary>
        /// The time byte goes out as a two-byte short; GetAutoCloseTime reads one byte back.
        /// </summary>
        public void SetAutoCloseTime(byte data, ref uint Error)  
        {
            Error = WriteCommand((byte)c.SetAutoCloseTime, BitConverter.GetBytes((short)data));
        }
        public byte GetAutoCloseTime(ref uint Error)                    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseTime, ref Buff);
            if (Error == 0)
                AutoCloseTimeLast=Buff[0];
            return AutoCloseTimeLast;
        }
        /// <summary>
        /// The config byte goes out as a two-byte short; GetShutterConfig reads one byte back.
        /// </summary>
        public void SetShutterConfig(byte data, ref uint Error) 
        {
            Error = WriteCommand((byte)c.SetShutterConfig, BitConverter.GetBytes((short)data));
        }
        public byte GetShutterConfig(ref uint Error)                    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetShutterConfig, ref Buff);
            if (Error == 0)
                ShutterConfigLast=Buff[0];
            return ShutterConfigLast;
        }

        /// <summary>
        /// The byte is mapped as (b + 9) / 10, so 21 gives 3.0 and 12 gives 2.1.
        /// </summary>
        public float GetVersionFirmwareRotary(ref uint Error)    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetVersionFirmwareRotary, ref Buff);
            if (Error == 0)
                VersionFirmwareRotaryLast=Convert.ToSingle(Buff[0]+9)/10;
            return VersionFirmwareRotaryLast;
        }

        /// <summary>
        /// Returns the buffer byte directly with no cache, so after a failure the value is 0 or a
        /// byte from a rejected frame; check Error first.
        /// </summary>
        public byte GetCommunicationMode(ref uint Error)        
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetCommunicationMode, ref Buff);
            return Buff[0];
        }
        public void SetCommunicationMode(byte Mode, ref uint Error)         //mode: 1- RF, 0- serial
        {
            Error = WriteCommand((byte)c.SetCommunicationMode, BitConverter.GetBytes((short)Mode));
        }


        #region thermostat 1
        /// <summary>
        /// Mode is clamped to 0..2, and each output selector below is clamped to 0..14, then
        /// widened to a two-byte short.
        /// </summary>
        public void SetTherm1Mode(byte Mode, ref uint Error)   
        {
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm1Mode, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm1Out1(byte Mode, ref uint Error)   
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm1Out1, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm1Out2(byte Mode, ref uint Error)   
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm1Out2, BitConverter.GetBytes((short)Mode));
        }
        /// <summary>
        /// Hysteresis goes out as hundredths in a signed Int16, so 1.5 becomes 150. Convert.ToInt16
        /// rounds half to even and throws OverflowException when data * 100 does not round into
        /// -32768..32767.
        /// </summary>
        public void SetTherm1Hist(float data, ref uint Error)   
        {
            Error = WriteCommand((byte)c.SetTherm1Hist, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        /// <summary>
        /// Same x100 Int16 encoding, so -5.25 becomes -525, sent as F3 FD on a little-endian host.
        /// </summary>
        public void SetTherm1Val(float data, ref uint Error) 
        {
            Error = WriteCommand((byte)c.SetTherm1VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        /// <summary>
        /// The raw byte is clamped to 0..2 before the error check, so a reply of 7 is cached as 2.
        /// On failure the clamped byte is discarded and the cache returned.
        /// </summary>
        public byte GetTherm1Mode(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Mode, ref Buff);
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == 0)
                Therm1ModeLast=Buff[0];
            return Therm1ModeLast;
        }
        /// <summary>
        /// Output selectors read back are clamped to 0..14 before caching, matching the setter's
        /// range.
        /// </summary>
        public byte GetTherm1Out1(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                Therm1Out1Last=Buff[0];
            return Therm1Out1Last;
        }
        public byte GetTherm1Out2(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm1Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                Therm1Out2Last=Buff[0];
            return Therm1Out2Last;
        }
        /// <summary>
        /// Read back as unsigned hundredths, so 150 gives 1.5.
        /// </summary>
        public float GetTherm1Hist(ref uint Error)                       
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm1Hist, ref Buff);
            if (Error == 0)
                Therm1HistLast=Convert.ToSingle(BitConverter.ToUInt16(Buff, 0))/100.0f;
            return Therm1HistLast;
        }
        /// <summary>
        /// The set point is read as signed hundredths, so F3 FD gives -5.25.
        /// </summary>
        public float GetTherm1Val(ref uint Error)                       
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm1VAL, ref Buff);
            if (Error == 0)
                Therm1ValLast=Convert.ToSingle(BitConverter.ToInt16(Buff, 0))/100.0f;
            return Therm1ValLast;
        }
        #endregion

        #region thermostat 2
        /// <summary>
        /// Thermostat 2 uses the same clamps and x100 encodings as thermostat 1, with its own
        /// command codes and caches.
        /// </summary>
        public void SetTherm2Mode(byte Mode, ref uint Error)   
        {
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm2Mode, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm2Out1(byte Mode, ref uint Error)  
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm2Out1, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm2Out2(byte Mode, ref uint Error) 
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm2Out2, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm2Hist(float data, ref uint Error)   
        {
            Error = WriteCommand((byte)c.SetTherm2Hist, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        public void SetTherm2Val(float data, ref uint Error)  
        {
            Error = WriteCommand((byte)c.SetTherm2VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        public byte GetTherm2Mode(ref uint Error)                    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Mode, ref Buff);
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == 0)
                Therm2ModeLast=Buff[0];
            return Therm2ModeLast;
        }
        public byte GetTherm2Out1(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                    Therm2Out1Last=Buff[0];
            return Therm2Out1Last;
        }
        public byte GetTherm2Out2(ref uint Error)                    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm2Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                    Therm2Out2Last=Buff[0];
            return Therm2Out2Last;
        }
        public float GetTherm2Hist(ref uint Error)                   
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm2Hist, ref Buff);
            if (Error == 0)
                Therm2HistLast=Convert.ToSingle(BitConverter.ToUInt16(Buff, 0))/100.0f;
            return Therm2HistLast;
        }
        public float GetTherm2Val(ref uint Error)                    
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm2VAL, ref Buff);
            if (Error == 0)
                    Therm2ValLast=Convert.ToSingle(BitConverter.ToInt16(Buff, 0))/100.0f;
            return Therm2ValLast;
        }
        #endregion
        #region thermostat 3
        /// <summary>
        /// Thermostat 3 repeats the thermostat 1 clamps and x100 encodings with its own command
        /// codes and caches.
        /// </summary>
        public void SetTherm3Mode(byte Mode, ref uint Error)  
        {
            RangeCheck(ref Mode, 0, 2);
            Error = WriteCommand((byte)c.SetTherm3Mode, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm3Out1(byte Mode, ref uint Error)   
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm3Out1, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm3Out2(byte Mode, ref uint Error)  
        {
            RangeCheck(ref Mode, 0, 14);
            Error = WriteCommand((byte)c.SetTherm3Out2, BitConverter.GetBytes((short)Mode));
        }
        public void SetTherm3Hist(float data, ref uint Error) 
        {
            Error = WriteCommand((byte)c.SetTherm3Hist, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        public void SetTherm3Val(float data, ref uint Error)   
        {
            Error = WriteCommand((byte)c.SetTherm3VAL, BitConverter.GetBytes(Convert.ToInt16(data * 100)));
        }
        public byte GetTherm3Mode(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Mode, ref Buff);
            RangeCheck(ref Buff[0], 0, 2);
            if (Error == 0)
                    Therm3ModeLast=Buff[0];
            return Therm3ModeLast;
        }
        public byte GetTherm3Out1(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out1, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                    Therm3Out1Last=Buff[0];
            return Therm3Out1Last;
        }
        public byte GetTherm3Out2(ref uint Error)                   
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetTherm3Out2, ref Buff);
            RangeCheck(ref Buff[0], 0, 14);
            if (Error == 0)
                    Therm3Out2Last=Buff[0];
            return Therm3Out2Last;
        }
        public float GetTherm3Hist(ref uint Error)                   
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm3Hist, ref Buff);
            if (Error == 0)
                    Therm3HistLast=Convert.ToSingle(BitConverter.ToUInt16(Buff, 0))/100.0f;
            return Therm3HistLast;
        }
        public float GetTherm3Val(ref uint Error)                  
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetTherm3VAL, ref Buff);
            if (Error == 0)
                Therm3ValLast=Convert.ToSingle(BitConverter.ToInt16(Buff, 0))/100.0f;
            return Therm3ValLast;
        }
        #endregion
        /// <summary>
        /// Command-only write; the frame format used by this class is the same before and after.
        /// </summary>
        public void StartSafeCommunication(ref uint Error)      
        {
            Error = WriteCommand((byte)c.StartSafeCommunication);
        }

        public void StopSafeCommunication(ref uint Error)        
        {
            Error = WriteCommand((byte)c.StopSafeCommunication);
        }

        /// <summary>
        /// Reads the 16-bit status word as unsigned and returns it widened to float, so 0x0102
        /// returns 258.0.
        /// </summary>
        public float GetStatus (ref uint Error)           
        {
            byte[] Buff = new byte[2];
            Error = ReadCommand((byte)c.GetStatus, ref Buff);
            if (Error == 0)
                status = BitConverter.ToUInt16(Buff, 0);
            return status;
        }

        /// <summary>
        /// The order byte goes out as a two-byte short and is read back as one byte by
        /// GetAutoCloseOrder.
        /// </summary>
        public void SetAutoCloseOrder(byte data, ref uint Error)  
        {
            Error = WriteCommand((byte)c.SetAutoCloseOrder, BitConverter.GetBytes((short)data));
        }
        public byte GetAutoCloseOrder(ref uint Error)                    
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.GetAutoCloseOrder, ref Buff);
            if (Error == 0)
                AutoCloseOrder = Buff[0];
            return AutoCloseOrder;
        }

        /// <summary>
        /// Command-only write. IsFullSystemCalReq reads a one-byte flag where any non-zero value
        /// means true, cached per instance.
        /// </summary>
        public void FullSystemCal(ref uint Error)      
        {
            Error = WriteCommand((byte)c.FullSystemCal);
        }
        public bool IsFullSystemCalReq(ref uint Error)      
        {
            byte[] Buff = new byte[1];
            Error = ReadCommand((byte)c.IsFullSystemCalReq, ref Buff);
            if (Error == 0)
            {
                if (Buff[0] > 0)
                    FullSystemCalReq = true;
                else
                    FullSystemCalReq = false;
            }
            return FullSystemCalReq;
        }

        /// <summary>
        /// Calls FT_Reload with the fixed vendor and product IDs 0x0403 and 0x6001, outside the
        /// command lock. A non-zero status is logged and counted in Commands_error, although no
        /// command frame is sent.
        /// </summary>
        public UInt32 FtReload()      
        {
            uint Error = FT_Reload(0x0403, 0x6001);
            if (Error != 0)
            {
                WriteToLog("FtReload", Error);
                unchecked
                {
                    Commands_error++;
                }
            }
            return Error;
        }

        /// <summary>
        /// The library version is packed as 0x00MMmmbb. Bytes 2, 1 and 0 are printed in decimal, so
        /// 0x00021224 gives 2.18.36.
        /// </summary>
        public String GetD2xxVer() 
        {
            UInt32 DriverVersion = 0;
            String Version;
            FT_GetLibraryVersion(ref DriverVersion);
            Version = Convert.ToString((byte)((DriverVersion >> 16) & 0xff)) + ".";
            Version = Version + Convert.ToString((byte)((DriverVersion >> 8) & 0xff)) + ".";
            Version = Version + Convert.ToString((byte)(DriverVersion & 0xff));
            return Version;
        }

        #region logging
        /// <summary>
        /// Info of last error in types commands
        /// </summary>
        public string ErrorInfo { get; set; }
        /// <summary>
        /// Value of last error
        /// </summary>
        public string ErrorNum { get; set; }
        /// <summary>
        /// For external things
        /// </summary>
        public bool LoggingEnable { get; set; }

        /// <summary>
        /// Relative paths, such as the default DCM.log, resolve against the process's current
        /// directory.
        /// </summary>
        public string LoggingPath
        {
            get { return _LoggingPath; }
            set { _LoggingPath = value; }
        }
        
        /// <summary>
        /// Warnings are written to the log when greater than 0
        /// </summary>
        public int WarningLevel
        {
            get { return _WarningLevel; }
            set { _WarningLevel = value; }
        }
        /// <summary>
        /// This is the default log file name, relative to the current directory.
        /// </summary>
        private string _LoggingPath="DCM.log";
        /// <summary>
        /// At 0, retry warnings stay out of the log.
        /// </summary>
        private int _WarningLevel = 0;

        /// <summary>
        /// Builds the message with the enum e name of the code and stores it in ErrorInfo and
        /// ErrorNum even when logging is off. With LoggingEnable set it creates the file if missing
        /// and empties it once it passes 10 MiB. It then appends a line stamped with local date and
        /// time.
        /// </summary>
        private void WriteToLog(string Message, uint Error_Num)
        {
            Message = "Function: " + Message + "  Error: " + ((e)Error_Num).ToString("F");
            ErrorInfo = Message;
            ErrorNum = Error_Num.ToString();

            
            if (LoggingEnable)
            {
                if (!File.Exists(LoggingPath))
                {
                    File.Create(LoggingPath).Dispose();
                }
                FileInfo Fi = new FileInfo(LoggingPath);
                // 10 * 1024 * 1024 = 10,485,760 bytes. Past that the file is truncated to zero and
                // the new line starts a fresh log, so older entries are dropped, not kept in
                // another file.
                if (Fi.Length > 1024 * 1024 * 10)
                {
                    FileStream Stream1 = new FileStream(LoggingPath, FileMode.Truncate);
                    Stream1.Close();
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
                else
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                
            }
        }
        /// <summary>
        /// Writes only when WarningLevel is above 0 and LoggingEnable is set, using the same file
        /// and 10 MiB limit as WriteToLog. It leaves ErrorInfo and ErrorNum alone, so warnings from
        /// retries do not overwrite the last reported error.
        /// </summary>
        private void WriteToLogWarning(string Message, uint Error_Num)
        {
            if (WarningLevel > 0)
            {
                Message = "Function: " + Message + "  Warning: " + ((e)Error_Num).ToString("F");
                if (LoggingEnable)
                {
                    if (!File.Exists(LoggingPath))
                    {
                        File.Create(LoggingPath).Dispose();
                    }
                    FileInfo Fi = new FileInfo(LoggingPath);
                    if (Fi.Length > 1024 * 1024 * 10)
                    {
                        FileStream Stream1 = new FileStream(LoggingPath, FileMode.Truncate);
                        Stream1.Close();
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                    }
                    else
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                
                }
            }
        }
        #endregion

        #region types of command and errors of card and library
        /// <summary>
        /// Command codes go in byte 2 of each frame and are expected back in the reply, so the
        /// values must match the card's firmware. Codes 2 to 4 come back as replies that Read turns
        /// into errors. Member names are what the logs print for a failed command.
        /// </summary>
        public enum c : int
        {
            ACK_c = 1,
            FunctionNotSupported = 2,
            MontionConflict = 3,
            ParamError = 4,
            FuncBufferError = 5,
            ConnectionTest = 15,
            SetAllDigital = 16,
            ClearDigitalChannel = 17,
            ClearAllDigital = 18,
            SetDigitalChannel = 19,
            GetDigitalChannel = 20,
            GetAllDigital = 21,
            GetCounter = 22,
            ResetCounter = 23,
            SetCounterDebounceTime = 24,
            SetCounterMax = 25,
            GetCounterMax = 26,
            SetCounterMin = 27,
            GetCounterMin = 28,
            CCWRotation = 29,
            CWRotation = 30,
            GetAnalogChannel = 31,
            OutputAnalogChannel1 = 32,
            OutputAnalogChannel2 = 33,
            OutputAllAnalog = 34,
            ClearAnalogChannel = 35,
            SetAllAnalog = 36,
            ClearAllAnalog = 37,
            SetAnalogChannel = 38,
            GetVersionFirmware = 39,
            SetAllRelays = 40,
            ClearRelay = 41,
            SetRelay = 42,
            GetStatus = 43,
            GetTemp1 = 44,
            GetTemp2 = 45,
            GetTemp3 = 46,
            GetTemp4 = 47,
            GetTemp5 = 48,
            GetDscnt = 49,
            GetHum = 50,
            GetTempHum = 51,
            GetAnalog1 = 52,
            GetAnalog2 = 53,
            Get230 = 54,
            EnableAutoClose = 55,
            DisableAutoClose = 56,
            GetAutoClose = 57,
            EnablePosSave = 58,
            DisablePosSave = 59,
            GetPosSave = 60,
            GetCounterExt = 61,
            ResetCounterExt = 62,
            SetCounterDebounceTimeExt = 63,
            SetCounterMaxExt = 64,
            GetCounterMaxExt = 65,
            SetCounterMinExt = 66,
            GetCounterMinExt = 67,
            GetAllDigitalExt = 68,
            StandbyOff = 69,
            StandbyOn = 70,
            GetPowerState = 71,
            SetImpPerTurn = 72,
            UpdateFirmware = 73,
            UpdateRotaryFirmwareSerial = 74,
            UpdateRotaryFirmwareRf = 75,
            GoHome = 76,
            GetMainAnalog1 = 77,
            GetMainAnalog2 = 78,
            GetPressure = 79,
            GetTempIn = 80,
            GetTempOut = 81,
            GetRotaryCounter1 = 82,
            GetRotaryCounter2 = 83,
            ResetRotaryCounter1 = 84,
            ResetRotaryCounter2 = 85,
            RotaryAutoOpen1 = 86,
            RotaryAutoOpen2 = 87,
            RotaryAutoClose1 = 88,
            RotaryAutoClose2 = 89,
            GetLinkStrength = 90,
            GetLowVoltageMain = 91,
            SetLowVoltageMain = 92,
            GetLowVoltageRotary = 93,
            SetLowVoltageRotary = 94,
            GetHomeSensorPosition = 95,
            SetHomeSensorPosition = 96,
            GetImpPerTurn = 97,
            Stop = 98,
            GetStartCnt = 99,
            Ready = 100,
            SetStopTime = 101,
            GetStopTime = 102,
            GetCounterDebounceTimeExt = 103,
            SetDebounceTimeInputs = 104,
            GetDebounceTimeInputs = 105,
            FindHome = 106,
            NegHomeSensorActiveState = 107,
            SetAutoCloseEvents = 108,
            GetAutoCloseEvents = 109,
            SetAutoCloseTime = 110,
            GetAutoCloseTime = 111,
            SetShutterConfig = 112,
            GetShutterConfig = 113,
            GetVersionFirmwareRotary = 114,
            GetCommunicationMode = 115,
            SetCommunicationMode = 116,
            SetTherm1Mode = 117,
            SetTherm1Out1 = 118,
            SetTherm1Out2 = 119,
            SetTherm1Hist = 120,
            SetTherm1VAL = 121,
            GetTherm1Mode = 122,
            GetTherm1Out1 = 123,
            GetTherm1Out2 = 124,
            GetTherm1Hist = 125,
            GetTherm1VAL = 126,
            SetTherm2Mode = 127,
            SetTherm2Out1 = 128,
            SetTherm2Out2 = 129,
            SetTherm2Hist = 130,
            SetTherm2VAL = 131,
            GetTherm2Mode = 132,
            GetTherm2Out1 = 133,
            GetTherm2Out2 = 134,
            GetTherm2Hist = 135,
            GetTherm2VAL = 136,
            SetTherm3Mode = 137,
            SetTherm3Out1 = 138,
            SetTherm3Out2 = 139,
            SetTherm3Hist = 140,
            SetTherm3VAL = 141,
            GetTherm3Mode = 142,
            GetTherm3Out1 = 143,
            GetTherm3Out2 = 144,
            GetTherm3Hist = 145,
            GetTherm3VAL = 146,
            StartSafeCommunication = 147,
            StopSafeCommunication = 148,
            SetAutoCloseOrder = 149,
            GetAutoCloseOrder = 150,
            FullSystemCal = 151,
            IsFullSystemCalReq=152
        }

        /// <summary>
        /// Values 0 to 18 line up with the D2XX FT_STATUS codes the driver functions return, so a
        /// driver status can be compared with these members directly. Values 100 and above are
        /// produced by this class for protocol failures.
        /// </summary>
        public enum e : int
        {
            NO_ERROR = 0,
            FT_INVALID_HANDLE = 1,
            FT_DEVICE_NOT_FOUND = 2,
            FT_DEVICE_NOT_OPENED = 3,
            FT_IO_ERROR = 4,
            FT_INSUFFICIENT_RESOURCES = 5,
            FT_INVALID_PARAMETER = 6,
            FT_INVALID_BAUD_RATE = 7,
            FT_DEVICE_NOT_OPENED_FOR_ERASE = 8,
            FT_DEVICE_NOT_OPENED_FOR_WRITE = 9,
            FT_FAILED_TO_WRITE_DEVICE = 10,
            FT_EEPROM_READ_FAILED = 11,
            FT_EEPROM_WRITE_FAILED = 12,
            FT_EEPROM_ERASE_FAILED = 13,
            FT_EEPROM_NOT_PRESENT = 14,
            FT_EEPROM_NOT_PROGRAMMED = 15,
            FT_INVALID_ARGS = 16,
            FT_NOT_SUPPORTED = 17,
            FT_OTHER_ERROR = 18,
            NO_CONNECTION = 100,
            /// <summary>
            /// Fewer bytes than expected arrived within the 100 ms read timeout.
            /// </summary>
            READ_TIMEOUT_ERROR = 101,
            WRITE_TIMEOUT_ERROR = 102,
            /// <summary>
            /// The CRC-8 in byte 3 did not match, or a four-byte acknowledgement declared a
            /// non-zero length.
            /// </summary>
            CHECKSUM_ERROR = 103,
            PACKET_LENGTH_ERROR = 104,
            FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 105,
            PARAM_ERROR = 106,
            BUSY_ERROR = 107,
            AUTHORISATION_ERROR = 108,
            MONTION_CONFLICT = 109,
            FUNCTION_NOT_SUPPORTED = 110,
            /// <summary>
            /// The reply was a valid frame for a different command code.
            /// </summary>
            COMMAND_SYNC_ERROR = 111,
            /// <summary>
            /// Set for an attempt after the device was closed and reopened; the command is then
            /// sent again.
            /// </summary>
            CARD_REOPEN = 112,
        }

        #endregion
    }
}
