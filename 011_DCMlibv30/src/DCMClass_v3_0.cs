/*
 * Drives a USB card through the D2XX driver library (ftd2xx.dll) and offers one public method per
 * device command. Each call builds a frame of header 0xAA, payload length, command byte and CRC-8,
 * followed by the payload. It writes the frame, then reads a reply of fixed expected size,
 * accepting it only when the checksum holds and the echoed command byte matches. WriteCommand and
 * ReadCommand wrap that exchange with retries, a reopen of the card on handle or I/O failures, and
 * logging. The open handle and the cached last-good readings, except FullSystemCalReq, are static,
 * so all instances share them.
 */
using System;
using System.Text;


using System.Runtime.InteropServices;
using System.Threading;
using System.IO;


namespace DCMlib_v3_0
{
    /// <summary>
    /// Most public methods report their outcome through the ref Error argument using the codes of
    /// enum e rather than throwing. Most getters return the last successfully read value when an
    /// exchange fails, so the returned number alone never shows whether it is fresh.
    /// </summary>
    public class DCMClass_v3_0
    {
        /// <summary>
        /// Returned by DllVersion; it is separate from the driver library version that GetD2xxVer
        /// reads.
        /// </summary>
        const double _CVersion = 3.29;
        public double DllVersion
        {
          get { return _CVersion; }
	    }
        /// <summary>
        /// Bumped once per WriteCommand or ReadCommand call, not once per retry. Commands_error
        /// rises once when every retry of a call has failed, and FtReload also bumps it on failure.
        /// </summary>
        public UInt64 Commands_sent { get; set; }
        public UInt64 Commands_error { get; set; }

        /// <summary>
        /// Static, so every instance shares one driver handle; 0 means closed. It is written only
        /// by FT_OpenEx in ReOpenDevice and reset to 0 by CloseDevice. The lock statements lock the
        /// instance, so they order calls per object rather than per handle.
        /// </summary>
        static UInt32 CurFTHandle;
        const UInt32 FT_LIST_NUMBER_ONLY = 0x80000000;
        const UInt32 FT_OPEN_BY_DESCRIPTION = 2;
        const UInt32 FT_LIST_BY_INDEX = 0x40000000;
        const UInt32 FT_LIST_ALL = 0x20000000;
        /// <summary>
        /// Passed ASCII-encoded to FT_OpenEx with FT_OPEN_BY_DESCRIPTION, so the card is found by
        /// this description text.
        /// </summary>
        const string FTdesc = "MiveViaUSB Card v2";
        const UInt16 FT_FLOW_NONE = 0;
        const UInt16 FT_FLOW_RTS_CTS = 0x0100;
        const uint FT_PURGE_TX = 0x0002;
        const uint FT_PURGE_RX = 0x0001;
        /// <summary>
        /// Read timeout handed to FT_SetTimeouts. The same 100 is also the unit for stop-time
        /// scaling in GetStopTime and SetStopTime, and the retry window in ReOpenDevice, where it
        /// is added to a microsecond count.
        /// </summary>
        const UInt32 CReadTimeout = 100;//ms
        const UInt32 CWriteTimeout = 1;//ms
        /// <summary>
        /// Line settings applied by ConnectionSettings: 115200 baud and 8 data bits. CStopBits and
        /// CParity are the D2XX codes 0, meaning one stop bit and no parity.
        /// </summary>
        const UInt32 CBaudRate = 115200;
        const Byte CWordLength = 8;
        const Byte CStopBits = 0;
        const Byte CParity = 0;
        const UInt32 CDeadmanTimeout = 5000;
        /// <summary>
        /// Latency timer in milliseconds for FT_SetLatencyTimer; the driver flushes a partly filled
        /// receive buffer after this long, so short replies arrive without waiting for a full USB
        /// packet.
        /// </summary>
        const Byte CLatencyTimer = 2;
        /// <summary>
        /// Retry count passed to FT_SetResetPipeRetryCount as the last step of ConnectionSettings.
        /// </summary>
        const UInt32 CPipeRetryCount = 50;
        const Byte pt_rep = 5;
        const Byte Ft_rep = 2;
        const long busy_time = 550;
        /// <summary>
        /// First byte of every frame sent, and the first byte fed into the CRC. Read does not
        /// compare the received first byte with it; it only includes that byte in the checksum.
        /// </summary>
        const Byte header = 0xAA;

        /// <summary>
        /// Used only to turn FTdesc into bytes for FT_OpenEx in ReOpenDevice.
        /// </summary>
        private System.Text.ASCIIEncoding enc = new System.Text.ASCIIEncoding();

        /// <summary>
        /// P/Invoke bindings to the D2XX functions. Each returns an FT_STATUS code, 0 on success,
        /// which the class compares with enum e values 0 to 18. Device handles are carried as
        /// UInt32 throughout.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_OpenEx(void* pSerialNumber,
                                              UInt32 Flags,
                                              ref UInt32 FTHandle);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_Close(UInt32 FTHandle);

        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_ListDevices(void* pNumDevices,
                                                   void* Arg,
                                                   UInt32 Flags);

        /// <summary>
        /// Second FT_ListDevices overload whose first argument is an index, for the list-by-index
        /// form of the call.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_ListDevices(UInt32 IndexDevice,
                                                   void* pSerialNumber,
                                                   UInt32 Flags);

        /// <summary>
        /// BytesWritten reports how many bytes the driver accepted; Write compares it with the
        /// frame size to detect a short write.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_Write(UInt32 FTHandle,
                                             void* Buffer,
                                             UInt32 BytesToWrite,
                                             ref UInt32 BytesWritten);

        /// <summary>
        /// Returns when BytesToRead bytes have arrived or the read timeout set by FT_SetTimeouts
        /// expires. A status of 0 with a short BytesReturned is how a timeout shows up.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_Read(UInt32 FTHandle,
                                            void* Buffer,
                                            UInt32 BytesToRead,
                                            ref UInt32 BytesReturned);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetTimeouts(UInt32 FTHandle,
                                            UInt32 ReadTimeout,
                                            UInt32 WriteTimeout);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetDivisor(UInt32 FTHandle,
                                           UInt16 Divisor);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetBaudRate(UInt32 FTHandle,
                                            UInt32 dwBaudRate);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetDataCharacteristics(UInt32 FTHandle,
                                                       Byte WordLength,
                                                       Byte StopBits,
                                                       Byte Parity);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetFlowControl(UInt32 FTHandle,
                                                UInt16 FlowControl,
                                                Byte Xon,
                                                Byte Xoff);

        /// <summary>
        /// Mask takes FT_PURGE_RX and/or FT_PURGE_TX to discard bytes queued in that direction.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_Purge(UInt32 FTHandle,
                                       uint Mask);

        /// <summary>
        /// Reports the byte counts waiting in the receive and transmit queues; ClearQueue uses them
        /// to decide which queue to purge.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_GetStatus(UInt32 FTHandle,
                                           ref UInt32 AmountInRxQueue,
                                           ref UInt32 AmountInTxQueue,
                                           ref UInt32 EventStatus);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetUSBParameters(UInt32 FTHandle,
                                                  UInt32 InTransferSize,
                                                  UInt32 OutTransferSize);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_ResetDevice(UInt32 FTHandle);

        /// <summary>
        /// ConnectionSettings calls this with all zeros, which disables the event and error
        /// characters.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetChars(UInt32 ftHandle,
                                          Byte uEventCh,
                                          Byte uEventChEn,
                                          Byte uErrorCh,
                                          Byte uErrorChEn);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetLatencyTimer(UInt32 ftHandle,
                                                Byte Timer);
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_CyclePort(UInt32 ftHandle);

        [DllImport("ftd2xx.dll")]
        static extern unsafe UInt32 FT_GetDeviceInfo(
                        UInt32 FTHandle,
                        ref UInt32 FT_DEVICE,
                        ref UInt32 FT_ID,
                        void* pSerialNumber,
                        void* pDescription,
                        void* nic);

        /// <summary>
        /// Writes the COM port number into the Int16 argument; GetPortCom treats -1 as no port
        /// assigned.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_GetComPortNumber(UInt32 FTHandle,
	     									ref Int16 ReadTimeout);

        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_SetResetPipeRetryCount(UInt32 FTHandle,
													    UInt32 dwRetryCount);

        /// <summary>
        /// Fills a packed version number that GetD2xxVer splits byte by byte.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_GetLibraryVersion(ref UInt32 lpdwDLLVersion);


        /// <summary>
        /// Called only by FtReload, with a fixed pair of values for wVID and wPID.
        /// </summary>
        [DllImport("ftd2xx.dll")]
        static extern UInt32 FT_Reload(
              UInt16 wVID,
              UInt16 wPID);

        /// <summary>
        /// Set by WriteToLog after every final failure, whether or not file logging is on; warnings
        /// do not change it. A typical value is "Function: GetCounter  Error: READ_TIMEOUT_ERROR".
        /// </summary>
        public String ErrorInfo
        {
            get;
            set;
        }
        /// <summary>
        /// Decimal text of the last failing code, for example "101" for a read timeout.
        /// </summary>
        public String ErrorNum
        {
            get;
            set;
        }
        /// <summary>
        /// When false, neither logging method writes the file, but WriteToLog still updates
        /// ErrorInfo and ErrorNum.
        /// </summary>
        public Boolean LoggingEnable
        {
            get;
            set;
        }
        /// <summary>
        /// A relative path resolves against the process's current directory; the file is created on
        /// the first log write if it does not exist.
        /// </summary>
        String _LoggingPath = "DCM.log";
        public String LoggingPath
        {
            set
            {
                _LoggingPath = value;
            }
            get
            {
                return _LoggingPath;
            }
        }
        /// <summary>
        /// Only compared with 0: any positive value lets the per-attempt warnings from the retry
        /// loops reach the log file.
        /// </summary>
        int _WarningLevel = 0;
        public int WarningLevel
        {
            set
            {
                _WarningLevel = value;
            }
            get
            {
                return _WarningLevel;
            }
        }

        /// <summary>
        /// Command byte values sent in frame byte 2 and expected back as the echo. Values 1 to 5
        /// are status bytes a reply can carry instead: Read(ref Byte) maps 2, 3 and 4 to errors,
        /// and Read with a buffer maps 2. Casting a command byte to c and formatting it with "F"
        /// gives the name used in log lines.
        /// </summary>
        public enum c : int
        {
            ACK_c = 1,
            FunctionNotSupported = 2,
            MontionConflict = 3,
            ParamError = 4,
            FuncBufferError = 5,

            ConnectionTest = 0x0F, //15//spojenie OK
            SetAllDigital = 0x10, //16
            ClearDigitalChannel = 0x11, //17
            ClearAllDigital = 0x12, //18
            SetDigitalChannel = 0x13, //19
            GetDigitalChannel = 0x14, //20
            GetAllDigital = 0x15, //21
            GetCounter = 0x16, //22
            ResetCounter = 0x17, //23
            SetCounterDebounceTime = 0x18, //24
            SetCounterMax = 0x19, //25
            GetCounterMax = 0x1A, //26
            SetCounterMin = 0x1B, //27
            GetCounterMin = 0x1C, //28
            CCWRotation = 0x1D, //29
            CWRotation = 0x1E, //30
            GetAnalogChannel = 0x1F, //31
            OutputAnalogChannel1 = 0x20, //32
            OutputAnalogChannel2 = 0x21, //33
            OutputAllAnalog = 0x22, //34
            ClearAnalogChannel = 0x23, //35
            SetAllAnalog = 0x24, //36
            ClearAllAnalog = 0x25, //37
            SetAnalogChannel = 0x26, //38
            GetVersionFirmware = 0x27, //39

            SetAllRelays = 0x28, //40
            ClearRelay = 0x29, //41
            SetRelay = 0x2A, //42

            GetStatus = 0x2B, //43

            GetTemp1 = 0x2C,
            GetTemp2 = 0x2D,
            GetTemp3 = 0x2E,
            GetTemp4 = 0x2F,
            GetTemp5 = 0x30,

            GetDscnt = 0x31, //49

            GetHum = 0x32, //50
            GetTempHum = 0x33, //51
            GetAnalog1 = 0x34, //52
            GetAnalog2 = 0x35, //53
            Get230 = 0x36, //54
            EnableAutoClose = 0x37, //55
            DisableAutoClose = 0x38, //56
            GetAutoClose = 0x39, //57
            EnablePosSave = 0x3A, //58
            DisablePosSave = 0x3B, //59
            GetPosSave = 0x3C, //60
            GetCounterExt = 0x3D, //61
            ResetCounterExt = 0x3E, //62
            SetCounterDebounceTimeExt = 0x3F, //63
            SetCounterMaxExt = 0x40, //64
            GetCounterMaxExt = 0x41, //65
            SetCounterMinExt = 0x42, //66
            GetCounterMinExt = 0x43, //67
            GetAllDigitalExt = 0x44, //68

            StandbyOff = 0x45, // 69
            StandbyOn = 0x46, // 70
            GetPowerState = 0x47, // 71 0=Main 1=AC 2=Battery
            SetImpPerTurn = 0x48, // 72
            UpdateFirmware = 0x49, // 73
            UpdateRotaryFirmwareSerial = 0x4A,  // 74
            UpdateRotaryFirmwareRf = 0x4B, // 75
            GoHome = 0x4C, // 76
            GetMainAnalog1 = 0x4D, // 77
            GetMainAnalog2 = 0x4E, // 78
            GetPressure = 0x4F, // 79
            GetTempIn = 0x50, // 80
            GetTempOut = 0x51, // 81
            GetRotaryCounter1 = 0x52,
            GetRotaryCounter2 = 0x53,
            ResetRotaryCounter1 = 0x54,
            ResetRotaryCounter2 = 0x55,
            RotaryAutoOpen1 = 0x56,
            RotaryAutoOpen2 = 0x57,
            RotaryAutoClose1 = 0x58,
            RotaryAutoClose2 = 0x59,
            GetLinkStrength = 0x5A,
            GetLowVoltageMain = 0x5B,
            SetLowVoltageMain = 0x5C,
            GetLowVoltageRotary = 0x5D,
            SetLowVoltageRotary = 0x5E,
            GetHomeSensorPosition = 0x5F,
            SetHomeSensorPosition = 0x60,
            GetImpPerTurn = 0x61,
            Stop = 0x62,
            GetStartCnt = 0x63,
            Ready = 0x64,
            SetStopTime = 0x65,
            GetStopTime = 0x66,
            GetCounterDebounceTimeExt= 0x67,
            SetDebounceTimeInputs = 0x68,
            GetDebounceTimeInputs = 0x69,
            FindHome = 0x6A,
            NegHomeSensorActiveState = 0x6B,
            SetAutoCloseEvents = 0x6C,
            GetAutoCloseEvents = 0x6D,
            SetAutoCloseTime = 0x6E,
            GetAutoCloseTime = 0x6F,
            SetShutterConfig = 0x70,
            GetShutterConfig = 0x71,
            GetVersionFirmwareRotary = 0x72,
	GetCommunicationMode = 0x73,
	SetCommunicationMode = 0x74,

	SetTherm1Mode = 0x75, //117 ThermostatInstance1-Mode
	SetTherm1Out1 = 0x76,
	SetTherm1Out2 = 0x77,
	SetTherm1Hist = 0x78,
	SetTherm1VAL = 0x79,

	GetTherm1Mode = 0x7A, //122
	GetTherm1Out1 = 0x7B,
	GetTherm1Out2 = 0x7C,
	GetTherm1Hist = 0x7D,
	GetTherm1VAL = 0x7E,

	SetTherm2Mode = 0x7F,
	SetTherm2Out1 = 0x80,
	SetTherm2Out2 = 0x81,
	SetTherm2Hist = 0x82,
	SetTherm2VAL = 0x83,

	GetTherm2Mode = 0x84,
	GetTherm2Out1 = 0x85,
	GetTherm2Out2 = 0x86,
	GetTherm2Hist = 0x87,
	GetTherm2VAL = 0x88,

	SetTherm3Mode = 0x89,
	SetTherm3Out1 = 0x8A,
	SetTherm3Out2 = 0x8B,
	SetTherm3Hist = 0x8C,
	SetTherm3VAL = 0x8D,

	GetTherm3Mode = 0x8E,
	GetTherm3Out1 = 0x8F,
	GetTherm3Out2 = 0x90,
	GetTherm3Hist = 0x91,
	GetTherm3VAL = 0x92, //146

	StartSafeCommunication = 0x93, // 147
	StopSafeCommunication = 0x94,  // 148
	SetAutoCloseOrder = 0x95, // 149
	GetAutoCloseOrder = 0x96, // 150

	FullSystemCal =  0x97, // 151
	IsFullSystemCalReq = 0x98, // 152
        }

        /// <summary>
        /// Values 0 to 18 mirror the D2XX FT_STATUS codes in order, so a raw driver return can be
        /// cast straight to e. Values from 100 up are produced by this class for protocol failures.
        /// All of them travel as UInt32 through the ref Error arguments.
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
            READ_TIMEOUT_ERROR = 101,
            WRITE_TIMEOUT_ERROR = 102,
            CHECKSUM_ERROR = 103,

            PACKET_LENGTH_ERROR = 104,
            FUNCTION_NOT_SUPPORTED_BY_FIRMWARE = 105,
            PARAM_ERROR = 106,
            BUSY_ERROR = 107,
            AUTHORISATION_ERROR = 108,
            MONTION_CONFLICT = 109,
            FUNCTION_NOT_SUPPORTED = 110,
            COMMAND_SYNC_ERROR = 111,
            CARD_REOPEN = 112
        }


        /// <summary>
        /// Configures a freshly opened handle in a fixed order: reset, 64-byte USB transfers each
        /// way, latency, baud rate, data framing, timeouts, no flow control, no special characters,
        /// then the pipe retry count. Each step runs only if the previous one returned 0, and the
        /// first nonzero driver status is returned unchanged. ReOpenDevice, the only caller, treats
        /// any nonzero result as a failed open attempt.
        /// </summary>
        UInt32 ConnectionSettings()
        {
            UInt32 Error;
            Error = FT_ResetDevice(CurFTHandle);

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetUSBParameters(CurFTHandle, 64, 64);
            else
                return Error;

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetLatencyTimer(CurFTHandle, CLatencyTimer);
            else
                return Error;


            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetBaudRate(CurFTHandle, CBaudRate);
            else
                return Error;

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetDataCharacteristics(CurFTHandle, CWordLength, CStopBits, CParity);
            else
                return Error;

            // With a 100 ms read timeout, a Read that gets fewer bytes than it asked for returns
            // after about 100 ms. The 1 ms write timeout makes FT_Write give up almost at once if
            // the device does not take the frame.
            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetTimeouts(CurFTHandle, CReadTimeout, CWriteTimeout);
            else
                return Error;

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetFlowControl(CurFTHandle, FT_FLOW_NONE, 1 /* unused */, 2 /* unused */);
            else
                return Error;

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetChars(CurFTHandle, 0, 0, 0, 0);
            else
                return Error;

            if (Error == (UInt32)e.NO_ERROR)
                Error = FT_SetResetPipeRetryCount(CurFTHandle, CPipeRetryCount);
            else
                return Error;

            // At this point Error holds the pipe retry call's status, because every earlier
            // failure has already returned.
            return Error;
        }

        /// <summary>
        /// Empties stale queues on the given handle before a new frame goes out. Each queue is
        /// purged only if FT_GetStatus reports bytes in it. A failing status call or purge skips
        /// the remaining steps and is returned.
        /// </summary>
        UInt32 ClearQueue(UInt32 FTHandle)
        {
            UInt32 Error = 0;

            UInt32 AmountInRxQueue = 0;
            UInt32 AmountInTxQueue = 0;
            UInt32 EventStatus = 0;

            Error = FT_GetStatus(FTHandle, ref AmountInRxQueue, ref AmountInTxQueue, ref EventStatus);


            if (AmountInTxQueue != 0 && Error == 0)
            {
                Error = FT_Purge(FTHandle, FT_PURGE_TX);
            }

            if (AmountInRxQueue != 0 && Error == 0)
            {
                Error = FT_Purge(FTHandle, FT_PURGE_RX);
            }

            return Error;
        }

        /// <summary>
        /// Builds and sends one frame with a payload. Byte 0 is header 0xAA, byte 1 the payload
        /// length, byte 2 the command, byte 3 the CRC, and bytes 4 onward the payload. The CRC
        /// covers bytes 0 to 2 and then each payload byte, skipping byte 3 itself, so a 2-byte
        /// payload makes a 6-byte frame. Returns 0, the driver status, or WRITE_TIMEOUT_ERROR;
        /// reading the reply is left to the caller.
        /// </summary>
        unsafe UInt32 Write(byte Command, Byte[] Buff) //BLOCKING funkcia!
        {
            UInt32 Error = 0;
            UInt32 BytesToWrite = (UInt32)Buff.Length + 4;
            UInt32 BytesWritten = 0;

            // ClearQueue's status is ignored here, so a failed purge does not stop the send.
            ClearQueue(CurFTHandle);
            BytesWritten = 0;
            Byte[] ByteBuffer = new Byte[BytesToWrite];
            ByteBuffer[0] = header;
            // Byte 3 serves as the running CRC accumulator while the frame is filled, so it ends
            // as the checksum of all other bytes. Starting from 0, the header alone gives CRC(0,
            // 0xAA) = 0xD1.
            ByteBuffer[3] = CRC(0, ByteBuffer[0]);
            // The length is cast to Byte; the public methods in this class pass only 2- or 4-byte
            // payloads.
            ByteBuffer[1] = (Byte)Buff.Length;
            ByteBuffer[3] = CRC(ByteBuffer[3], ByteBuffer[1]);
            ByteBuffer[2] = Command;
            ByteBuffer[3] = CRC(ByteBuffer[3], ByteBuffer[2]);

            for (UInt32 i = 0; i < Buff.Length; i++)
            {
                ByteBuffer[i + 4] = Buff[i];
                ByteBuffer[3] = CRC(ByteBuffer[3], Buff[i]);
            }

			// The receive queue is purged again right before writing, so late bytes from an
			// earlier exchange cannot be taken as the reply to this frame.
			FT_Purge(CurFTHandle, FT_PURGE_RX);
            fixed (byte* lpBuffer = ByteBuffer)
            {
                // The whole frame is written at most twice. A second attempt happens only when the
                // driver returned 0 but accepted fewer bytes than the frame holds.
                Int32 RetryCount = 2;
                do
                {
                    Error = FT_Write(CurFTHandle, lpBuffer, BytesToWrite, ref BytesWritten);
                    RetryCount--;
                } while ((Error == 0) && (BytesToWrite != BytesWritten) && (RetryCount > 0));

                // A short count after both attempts becomes WRITE_TIMEOUT_ERROR; a nonzero driver
                // status is passed through instead.
                if ((Error == 0) && (BytesToWrite != BytesWritten))
                {
                    Error = (UInt32)e.WRITE_TIMEOUT_ERROR;
                }
            }
            return Error;
        }

        /// <summary>
        /// Same framing as the payload overload with a zero length byte: a 4-byte frame of header,
        /// 0, command and the CRC over those three bytes. Used for commands that take no argument,
        /// and by the single-buffer ReadCommand to request data.
        /// </summary>
        unsafe UInt32 Write(byte Command) //BLOCKING funkcia!
        {
            UInt32 Error = 0;
            UInt32 BytesToWrite = 0 + 4;
            UInt32 BytesWritten = 0;
            ClearQueue(CurFTHandle);
            Byte[] ByteBuffer = new Byte[BytesToWrite];
            ByteBuffer[0] = header;
            ByteBuffer[3] = CRC(0, ByteBuffer[0]);
            ByteBuffer[1] = 0;
            ByteBuffer[3] = CRC(ByteBuffer[3], ByteBuffer[1]);
            ByteBuffer[2] = Command;
            ByteBuffer[3] = CRC(ByteBuffer[3], ByteBuffer[2]);

			FT_Purge(CurFTHandle, FT_PURGE_RX);
            fixed (byte* lpBuffer = ByteBuffer)
            {
                Int32 RetryCount = 2;
                do
                {
                    Error = FT_Write(CurFTHandle, lpBuffer, BytesToWrite, ref BytesWritten);
                    RetryCount--;
                } while ((Error == 0) && (BytesToWrite != BytesWritten) && (RetryCount > 0));

                if ((Error == 0) && (BytesToWrite != BytesWritten))
                {
                    Error = (UInt32)e.WRITE_TIMEOUT_ERROR;
                }
            }
            return Error;
        }

        /// <summary>
        /// Reads one reply whose payload must fill Buff exactly: it asks for Buff.Length + 4 bytes
        /// and treats fewer as READ_TIMEOUT_ERROR. The echoed command goes into Command and the
        /// payload into Buff before the checks, so after a later error Buff may already hold the
        /// rejected bytes. Checks run in this order: checksum, the FunctionNotSupported status
        /// byte, then a length byte larger than Buff. On success the caller still has to compare
        /// Command with what it sent.
        /// </summary>
        unsafe UInt32 Read(ref Byte Command, ref Byte[] Buff)
        {
            UInt32 Error = 0;
            UInt32 BytesAvailable = (UInt32)Buff.Length + 4;
            UInt32 BytesRead = 0;
            Byte[] ByteBuffer = new byte[BytesAvailable];

            fixed (Byte* lpBuffer = ByteBuffer)
            {
                // The buffer is pinned only for the native call; the checks below work on the
                // managed array.
                Error = FT_Read(CurFTHandle, lpBuffer, BytesAvailable, ref BytesRead);
            }

            // Status 0 with fewer bytes than requested means the read timeout expired. For
            // example, a 4-byte payload needs 8 bytes, and receiving 7 gives READ_TIMEOUT_ERROR.
            if ((Error == 0) && (BytesAvailable > BytesRead))
            {
                Error = (UInt32)e.READ_TIMEOUT_ERROR;
            }
            else if (Error == 0)
            {
                // The checksum is recomputed over header, length, command and payload in the same
                // order Write uses, leaving out byte 3, which holds the sender's CRC.
                Byte LocCRC = CRC(0, ByteBuffer[0]);
                LocCRC = CRC(LocCRC, ByteBuffer[1]);
                Command = ByteBuffer[2];
                LocCRC = CRC(LocCRC, ByteBuffer[2]);
                for (int i = 0; i < Buff.Length; i++)
                {
                    Buff[i] = ByteBuffer[i + 4];
                    LocCRC = CRC(LocCRC, ByteBuffer[i + 4]);
                }

                if (ByteBuffer[3] != LocCRC)
                {
                    Error = (UInt32)e.CHECKSUM_ERROR;
                    return Error;
                }
                if (Command == (byte)c.FunctionNotSupported)
                {
                    Error = (UInt32)e.FUNCTION_NOT_SUPPORTED_BY_FIRMWARE;
                    return Error;
                }
                // A length byte smaller than Buff passes, since all Buff.Length + 4 bytes were
                // already read; only a claimed payload longer than the buffer is rejected.
                if (ByteBuffer[1] > Buff.Length)
                {
                    Error = (UInt32)e.PACKET_LENGTH_ERROR;
                    return Error;
                }
            }
            return Error;
        }

        /// <summary>
        /// Reads a bare 4-byte reply, the acknowledgement WriteCommand waits for. A nonzero length
        /// byte counts as CHECKSUM_ERROR, the same as a bad CRC, because this reply must carry no
        /// payload. Command receives byte 2 even on the error paths. Status bytes 3, 2 and 4 become
        /// MONTION_CONFLICT, FUNCTION_NOT_SUPPORTED and PARAM_ERROR; any other byte leaves Error at
        /// 0 for the caller's echo check.
        /// </summary>
        unsafe UInt32 Read(ref Byte Command)
        {
            UInt32 Error = 0;
            UInt32 BytesAvailable = 0 + 4;
            UInt32 BytesRead = 0;
            Byte[] ByteBuffer = new byte[BytesAvailable];

            fixed (Byte* lpBuffer = ByteBuffer)
            {
                Error = FT_Read(CurFTHandle, lpBuffer, BytesAvailable, ref BytesRead);
            }

            if ((Error == 0) && (BytesAvailable > BytesRead))
            {
                Error = (UInt32)e.READ_TIMEOUT_ERROR;
            }
            else if (Error == 0)
            {
                Byte LocCRC = CRC(0, ByteBuffer[0]);
                LocCRC = CRC(LocCRC, ByteBuffer[1]);
                Command = ByteBuffer[2];
                LocCRC = CRC(LocCRC, ByteBuffer[2]);

                if (ByteBuffer[3] != LocCRC || ByteBuffer[1] != 0)
                {
                    Error = (UInt32)e.CHECKSUM_ERROR;
                    return Error;
                }
                switch (ByteBuffer[2])
                {
                    case 0x03:
                        Error = (UInt32)e.MONTION_CONFLICT;
                        break;
                    case 0x02:
                        Error = (UInt32)e.FUNCTION_NOT_SUPPORTED;
                        break;
                    case 0x04:
                        Error = (UInt32)e.PARAM_ERROR;
                        break;
                }
            }
            return Error;
        }

        /// <summary>
        /// Sends a command with a payload and waits for the bare acknowledgement, retrying the
        /// whole exchange up to five times. It returns 0 on the first reply whose echoed byte
        /// equals Command. Each failed attempt is logged as a warning, and only the error left
        /// after the last attempt goes to WriteToLog and Commands_error.
        /// </summary>
        UInt32 WriteCommand(Byte Command, Byte[] Buff)
        {
            // The lock keeps a write and its matching read together, so two threads using this
            // object cannot interleave frames. Monitor locks are reentrant, so ConnectionTest
            // running inside IsDeviceOpen's lock does not block itself.
            lock (this)
            {
                Commands_sent++;
                UInt32 Error = 0;
                UInt32 retryCount = 0;
                Byte RxCommand = 0;
                do
                {
                    retryCount++;
                    Error = Write(Command, Buff);
                    if (Error == 0)
                    {
                        Error = Read(ref RxCommand);
                        if (Error == 0)
                        {
                            // Read has already turned replies 2, 3 and 4 into errors. A reply of 1
                            // or 5, or any other command byte, reaches the else branch as a sync
                            // error and is retried.
                            if (RxCommand == Command)
                            {
                                return 0;
                            }
                            else
                            {
                                Error = (UInt32)DCMClass_v3_0.e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else if (Error == (UInt32)e.FT_IO_ERROR || Error == (UInt32)e.FT_INVALID_HANDLE || Error == (UInt32)e.FT_DEVICE_NOT_OPENED)
                    {
                        // An I/O failure, invalid handle or unopened device triggers a close and
                        // reopen. A successful reopen is reported as CARD_REOPEN, which keeps the
                        // loop going so the same frame is resent on the new handle; a failed
                        // reopen leaves ReOpenDevice's last driver status.
                        if (ReOpenDevice(ref Error))
                            Error = (UInt32)e.CARD_REOPEN;
                        WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), (UInt32)DCMClass_v3_0.e.CARD_REOPEN);
                    }
                    // Runs for every attempt that did not return, so an attempt that reopened the
                    // card writes two warnings.
                    WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), Error);
                } while (retryCount < 5);

                // This test always holds when reached, because every successful exchange returns
                // from inside the loop and every other path leaves a nonzero Error.
                if (Error != 0)
                {
                    WriteToLog(((DCMClass_v3_0.c)Command).ToString("F"), Error);
                    Commands_error++;
                }

                return Error;
            }
        }

        /// <summary>
        /// Same retry scheme as the payload overload, for argument-free commands: a 4-byte frame
        /// out, a 4-byte acknowledgement back, and up to five attempts.
        /// </summary>
        UInt32 WriteCommand(Byte Command)
        {
            lock (this)
            {
                Commands_sent++;

                UInt32 Error = 0;
                UInt32 retryCount = 0;
                Byte RxCommand = 0;
                do
                {
                    retryCount++;
                    Error = Write(Command);
                    if (Error == 0)
                    {
                        Error = Read(ref RxCommand);
                        if (Error == 0)
                        {
                            if (RxCommand == Command)
                            {
                                return 0;
                            }
                            else
                            {
                                Error = (UInt32)DCMClass_v3_0.e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else if (Error == (UInt32)e.FT_IO_ERROR || Error == (UInt32)e.FT_INVALID_HANDLE || Error == (UInt32)e.FT_DEVICE_NOT_OPENED)
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (UInt32)e.CARD_REOPEN;
                        WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), (UInt32)DCMClass_v3_0.e.CARD_REOPEN);
                    }
                    WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), Error);

                } while (retryCount < 5);

                if (Error != 0)
                {
                    WriteToLog(((DCMClass_v3_0.c)Command).ToString("F"), Error);
                    Commands_error++;
                }

                return Error;
            }
        }

        /// <summary>
        /// Requests data with an argument-free frame and reads a reply whose payload size is set by
        /// the length of the caller's Buff. The loop condition is retryCount &lt;= 5, so this makes
        /// up to six attempts, one more than WriteCommand. Buff is reused across attempts, so bytes
        /// from a rejected reply can remain in it when the final result is an error.
        /// </summary>
        UInt32 ReadCommand(Byte Command, ref Byte[] Buff)
        {
            lock (this)
            {
                Commands_sent++;

                UInt32 Error = 0;
                UInt32 retryCount = 0;
                Byte RxCommand = 0;
                do
                {
                    retryCount++;
                    Error = Write(Command);
                    if (Error == 0)
                    {
                        Error = Read(ref RxCommand, ref Buff);
                        if (Error == 0)
                        {
                            if (RxCommand == Command)
                            {
                                return 0;
                            }
                            else
                            {
                                Error = (UInt32)DCMClass_v3_0.e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else if (Error == (UInt32)e.FT_IO_ERROR || Error == (UInt32)e.FT_INVALID_HANDLE || Error == (UInt32)e.FT_DEVICE_NOT_OPENED)
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (UInt32)e.CARD_REOPEN;
                        WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), (UInt32)DCMClass_v3_0.e.CARD_REOPEN);
                    }
                    WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), Error);

                } while (retryCount <= 5);

                if (Error != 0)
                {
                    WriteToLog(((DCMClass_v3_0.c)Command).ToString("F"), Error);
                    Commands_error++;
                }

                return Error;
            }
        }

        /// <summary>
        /// Combines both patterns: the request frame carries Buff_write as its payload and the
        /// reply must fill Buff_read. It uses the same six-attempt loop, reopen handling and
        /// logging as the other ReadCommand.
        /// </summary>
        UInt32 ReadCommand(Byte Command, Byte[] Buff_write, ref Byte[] Buff_read)
        {
            lock (this)
            {
                Commands_sent++;

                UInt32 Error = 0;
                UInt32 retryCount = 0;
                Byte RxCommand = 0;

                do
                {
                    retryCount++;
                    Error = Write(Command, Buff_write);
                    if (Error == 0)
                    {
                        Error = Read(ref RxCommand, ref Buff_read);
                        if (Error == 0)
                        {
                            if (RxCommand == Command)
                            {
                                return 0;
                            }
                            else
                            {
                                Error = (UInt32)DCMClass_v3_0.e.COMMAND_SYNC_ERROR;
                            }
                        }
                    }
                    else if (Error == (UInt32)e.FT_IO_ERROR || Error == (UInt32)e.FT_INVALID_HANDLE || Error == (UInt32)e.FT_DEVICE_NOT_OPENED)
                    {
                        if (ReOpenDevice(ref Error))
                            Error = (UInt32)e.CARD_REOPEN;
                        WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), (UInt32)DCMClass_v3_0.e.CARD_REOPEN);
                    }
                    WriteToLogWarning(((DCMClass_v3_0.c)Command).ToString("F"), Error);

                } while (retryCount <= 5);

                if (Error != 0)
                {
                    WriteToLog(((DCMClass_v3_0.c)Command).ToString("F"), Error);
                    Commands_error++;
                }

                return Error;
            }
        }

        /// <summary>
        /// Reflected CRC-8 update over one byte with polynomial 0x8C, least significant bit first.
        /// The byte is XORed in, then each of eight shift steps XORs 0x8C whenever the bit shifted
        /// out is 1. For example, CRC(0, 0xAA) passes through 0x55, 0xA6, 0x53, 0xA5, 0xDE, 0x6F
        /// and 0xBB and ends at 0xD1. Write and both Read overloads chain it in the same byte
        /// order, so their checksums agree.
        /// </summary>
        Byte CRC(Byte crc, Byte data)
        {
            int i;
            crc ^= data;
            for (i = 0; i < 8; i++)
            {
                if ((crc & 1) > 0)
                {
                    crc = (Byte)((crc >> 1) ^ 0x8c);
                }

                else crc >>= 1;
            }
            return crc;
        }

        /// <summary>
        /// Clamp helpers: a value below min becomes min and one above max becomes max, changed in
        /// place through ref. For example, channel 0 with range 1 to 36 becomes 1, and 40 becomes
        /// 36.
        /// </summary>
        void RangeCheck(ref byte data, byte min, byte max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }
        void RangeCheck(ref ushort data, ushort min, ushort max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }
        void RangeCheck(ref short data, short min, short max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }
        void RangeCheck(ref uint data, uint min, uint max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }
        void RangeCheck(ref int data, int min, int max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }
        void RangeCheck(ref float data, float min, float max)
        {
            if (data < min)
                data = min;
            if (data > max)
                data = max;
        }

        /// <summary>
        /// Closes the current handle and tries to open the card again by description, applying
        /// ConnectionSettings to each handle that opens. Returns true on the first attempt where
        /// both succeed; otherwise it returns false with the last failing status in Error. The
        /// first open attempt overwrites the status from FT_Close, so a failing close does not stop
        /// the reopen.
        /// </summary>
        Boolean ReOpenDevice(ref UInt32 Error)
        {
            Error = FT_Close(CurFTHandle);

            DateTime dt_start = DateTime.Now;
            // Ticks count 100-nanosecond units, so Ticks / 10 is microseconds. Adding CReadTimeout
            // gives a window of 100 microseconds, and the do-while makes at least one open
            // attempt.
            long st_time = dt_start.Ticks / 10;
            unsafe
            {
                fixed (byte* pSerialNumber = enc.GetBytes(DCMClass_v3_0.FTdesc))
                {
                    Int64 diff;
                    do
                    {
                        // On success FT_OpenEx writes the new handle into the static CurFTHandle,
                        // which every later driver call uses.
                        Error = FT_OpenEx(pSerialNumber, FT_OPEN_BY_DESCRIPTION, ref CurFTHandle);
                        if (Error == (UInt32)e.NO_ERROR)
                        {
                            Error = ConnectionSettings();
                            if (Error == (UInt32)DCMClass_v3_0.e.NO_ERROR)
                            {
                                return true;
                            }
                        }
                        // The deadline is recomputed from the fixed start on each pass, so the
                        // loop ends once the clock passes start plus 100 microseconds, whatever
                        // the number of attempts.
                        diff = st_time + CReadTimeout;
                        dt_start = DateTime.Now;
                    } while (diff > dt_start.Ticks / 10);
                }
            }
            return false;
        }

        /// <summary>
        /// Closes the shared handle and sets CurFTHandle to 0 even when FT_Close fails, so
        /// IsDeviceOpen reports closed afterwards. A failure is logged and returns false, with the
        /// driver status in Error.
        /// </summary>
        public Boolean CloseDevice(ref UInt32 Error)
        {
            lock (this)
            {
                Error = FT_Close(CurFTHandle);
                if (Error != (UInt32)e.NO_ERROR)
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
        /// True only when a handle is set and a ConnectionTest round trip succeeds. With
        /// CurFTHandle at 0 it returns false at once, and Error keeps whatever value the caller
        /// passed in.
        /// </summary>
        public Boolean IsDeviceOpen(ref UInt32 Error)
        {
            lock (this)
            {
                if (CurFTHandle != 0)
                {
                    return ConnectionTest(ref Error);
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the handle's COM port number as text, so 3 becomes "COM3". A failing driver call
        /// or a port number of -1 returns an empty string; the Error argument is never assigned.
        /// </summary>
        public String GetPortCom(ref UInt32 Error)
        {
            lock (this)
            {
                Int16 res = 0;
                if (FT_GetComPortNumber(CurFTHandle, ref res) != 0)
                    return "";
                else if (res == -1)
                        return "";
                    else
                        return "COM" + Convert.ToString(res);
            }
        }



        /// <summary>
        /// Round trip with the argument-free ConnectionTest command: true when WriteCommand gets
        /// the matching acknowledgement within its retries.
        /// </summary>
        public bool ConnectionTest(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ConnectionTest);
            if (Error == 0)
                return true;
            else
                return false;
        }

        /*****************DIGITAL************************/
        /**************************************************/
        public void SetAllDigital(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetAllDigital);
        }

        public void ClearAllDigital(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ClearAllDigital);
        }

        /// <summary>
        /// Callers number channels 1 to 36 and the wire uses 0 to 35. The value is clamped,
        /// decremented and sent as a two-byte Int16, so channel 1 goes out as 0, and 50 is clamped
        /// to 36 and sent as 35.
        /// </summary>
        public void SetDigitalChannel(Byte Channel, ref UInt32 Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetDigitalChannel, System.BitConverter.GetBytes((Int16)Channel));
        }

        public void ClearDigitalChannel(Byte Channel, ref UInt32 Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            Error = WriteCommand((byte)DCMClass_v3_0.c.ClearDigitalChannel, System.BitConverter.GetBytes((Int16)Channel));
        }

        /// <summary>
        /// Reads one digital input with the same 1-to-36 to zero-based mapping; the reply payload
        /// is one byte, and any nonzero value counts as true.
        /// </summary>
        public Boolean GetDigitalChannel(Byte Channel, ref UInt32 Error)
        {
            RangeCheck(ref Channel, 1, 36);
            Channel--;
            Byte[] Buff_rx = new Byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetDigitalChannel, System.BitConverter.GetBytes((Int16)Channel),ref Buff_rx);
            // There is no cached fallback here: the byte is converted whatever Error holds, so the
            // result only means something when Error is 0.
            return System.Convert.ToBoolean(Buff_rx[0]);
        }

        /// <summary>
        /// Last good 40-bit input snapshot, returned unchanged when a read fails; it is 0 until the
        /// first success.
        /// </summary>
        static UInt64 AllDigitalExtLast;
        public UInt64 GetAllDigitalExt(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[5];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAllDigitalExt, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                // Bytes 0 to 3 form the low 32 bits through BitConverter, and byte 4 is shifted
                // into bits 32 to 39. On a little-endian machine, bytes 01 00 00 00 02 give 1 + (2
                // << 32) = 8589934593.
                AllDigitalExtLast = System.BitConverter.ToUInt32(Buff, 0);
                AllDigitalExtLast += Convert.ToUInt64(Buff[4]) << 32;
            }
            return AllDigitalExtLast;
        }

        //COUNTER
        public void ResetCounter(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ResetCounter);
        }
        /*****************COUNTER************************/
        /**************************************************/
        static Int16 CounterLast;
        /// <summary>
        /// Signed 16-bit counter read from a 2-byte reply. On failure the previous static value
        /// comes back, a last-good pattern most Get methods below share.
        /// </summary>
        public Int16 GetCounter(ref UInt32 Error)//getCounter
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounter, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                CounterLast = System.BitConverter.ToInt16(Buff, 0);
            }
            return CounterLast;
        }

        //rotation
        public void CCWRotation(UInt16 Step, ref UInt32 Error)
        {
            // The step count is sent unchecked as a 2-byte UInt16 payload; CWRotation below
            // differs only in its command byte.
            Error = WriteCommand((byte)DCMClass_v3_0.c.CCWRotation, System.BitConverter.GetBytes(Step));
        }

        public void CWRotation(UInt16 Step, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.CWRotation, System.BitConverter.GetBytes(Step));
        }

        //counter setting
        static Int16 GetCounterMaxLast;
        public Int16 GetCounterMax(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterMax, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                GetCounterMaxLast = System.BitConverter.ToInt16(Buff, 0);
            }
            return GetCounterMaxLast;
        }

        static Int16 CounterMinLast;
        public Int16 GetCounterMin(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterMin, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                CounterMinLast = System.BitConverter.ToInt16(Buff, 0);
            }
            return CounterMinLast;
        }

        //VERSIONS
        static double VersionFirmwareLast;
        /// <summary>
        /// The firmware version arrives as a UInt16 in hundredths: a raw 329 becomes 3.29.
        /// </summary>
        public double GetVersionFirmware(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetVersionFirmware, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                VersionFirmwareLast = Convert.ToDouble(System.BitConverter.ToUInt16(Buff, 0)) / 100.0;
            }
            return VersionFirmwareLast;
        }
        static float VersionFirmwareRotaryLast;
        public float GetVersionFirmwareRotary(ref UInt32 Error)
		{
			Byte[] Buff = new Byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetVersionFirmwareRotary, ref Buff);
			if (Error == (UInt32)DCMClass_v3_0.e.NO_ERROR)
			{
				// The rotary firmware version is one byte, offset by 9 and divided by 10: a raw 1
				// gives 1.0 and a raw 21 gives 3.0.
				VersionFirmwareRotaryLast = Convert.ToSingle(Buff[0] + 9) / 10;
			}
			return VersionFirmwareRotaryLast;
		}

        //Analog input signals
        static float HumLast;
        /// <summary>
        /// The 4-byte reply is reinterpreted as a single-precision float by BitConverter, so the
        /// device must send it in the host's byte order. The other 4-byte float getters read the
        /// same way.
        /// </summary>
        public float GetHum(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetHum, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                HumLast = System.BitConverter.ToSingle(Buff, 0);
            }
            return HumLast;
        }

        static float TempHumLast;
        public float GetTempHum(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetTempHum, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                TempHumLast = System.BitConverter.ToSingle(Buff, 0);
            }
            return TempHumLast;
        }
        static float Analog1Last;
        public float GetAnalog1(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAnalog1, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                Analog1Last = System.BitConverter.ToSingle(Buff, 0);
            }
            return Analog1Last;
        }
        static float Analog2Last;
        public float GetAnalog2(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAnalog2, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                Analog2Last = System.BitConverter.ToSingle(Buff, 0);
            }
            return Analog2Last;
        }
        /// <summary>
        /// One-byte flag; any nonzero value reads as true.
        /// </summary>
        static Boolean Last230;
        public Boolean Get230(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.Get230, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                Last230 = System.Convert.ToBoolean(Buff[0]);
            }
            return Last230;
        }
        static bool AutoCloseLast;
        public bool GetAutoClose(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAutoClose, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                AutoCloseLast = System.Convert.ToBoolean(Buff[0]);
            }
            return AutoCloseLast;
        }
        public void EnableAutoClose(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.EnableAutoClose);
        }
        public void DisableAutoClose(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.DisableAutoClose);
        }

        static bool PosSaveLast;
        public bool GetPosSave(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetPosSave, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                PosSaveLast = System.Convert.ToBoolean(Buff[0]);
            }
            return PosSaveLast;
        }
        public void EnablePosSave(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.EnablePosSave);
        }
        public void DisablePosSave(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.DisablePosSave);
        }
        static Int32 CounterExtLast;
        public Int32 GetCounterExt(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterExt, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                CounterExtLast = System.BitConverter.ToInt32(Buff, 0);
            }
            return CounterExtLast;
        }
        public void ResetCounterExt(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ResetCounterExt);
        }
        /// <summary>
        /// The minimum is sent as a 4-byte Int32. SetCounterMaxExt uses the same encoding, with its
        /// value in the argument named Min.
        /// </summary>
        public void SetCounterMinExt(Int32 Min, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetCounterMinExt, System.BitConverter.GetBytes(Min));
        }
        public void SetCounterMaxExt(Int32 Min, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetCounterMaxExt, System.BitConverter.GetBytes(Min));
        }
        static Int32 CounterMinExtLast;
        public Int32 GetCounterMinExt(ref UInt32 Error)
        {
           Byte[] Buff = new Byte[4];

           Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterMinExt, ref Buff);
           if (Error == (UInt32)e.NO_ERROR)
           {
               CounterMinExtLast = System.BitConverter.ToInt32(Buff, 0);
           }
           return CounterMinExtLast;
        }

        static Int32 CounterMaxExtLast;
        public Int32 GetCounterMaxExt(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterMaxExt, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                CounterMaxExtLast = System.BitConverter.ToInt32(Buff, 0);
            }
            return CounterMaxExtLast;
        }
        /// <summary>
        /// The debounce time goes out as a 2-byte UInt16, and GetCounterDebounceTimeExt reads it
        /// back the same way.
        /// </summary>
        public void SetCounterDebounceTimeExt(UInt16 DebounceTime,ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetCounterDebounceTimeExt, System.BitConverter.GetBytes(DebounceTime));
        }
        static UInt16 CounterDebounceTimeExtLast;
        public UInt16 GetCounterDebounceTimeExt(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetCounterDebounceTimeExt, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                CounterDebounceTimeExtLast = System.BitConverter.ToUInt16(Buff, 0);
            }
            return CounterDebounceTimeExtLast;
        }
        static Int32 RotaryCounter1Last;
        public Int32 GetRotaryCounter1(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetRotaryCounter1, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                RotaryCounter1Last = System.BitConverter.ToInt32(Buff, 0);
            }
            return RotaryCounter1Last;
        }
        static Int32 GetRotaryCounter2Last;
        public Int32 GetRotaryCounter2(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetRotaryCounter2, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                GetRotaryCounter2Last = System.BitConverter.ToInt32(Buff, 0);
            }
            return GetRotaryCounter2Last;
        }
        public void ResetRotaryCounter1(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ResetRotaryCounter1);
        }
        public void ResetRotaryCounter2(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.ResetRotaryCounter2);
        }
        public void RotaryAutoOpen1(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.RotaryAutoOpen1);
        }
        public void RotaryAutoOpen2(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.RotaryAutoOpen2);
        }
        public void RotaryAutoClose1(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.RotaryAutoClose1);
        }
        public void RotaryAutoClose2(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.RotaryAutoClose2);
        }
        public void GoHome(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.GoHome);
        }
        public void Stop(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.Stop);
        }
        static float MainAnalog1Last;
        public float GetMainAnalog1(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetMainAnalog1, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                MainAnalog1Last= System.BitConverter.ToSingle(Buff, 0);
            }
            return MainAnalog1Last;
        }
        static float MainAnalog2Last;
        public float GetMainAnalog2(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetMainAnalog2, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                MainAnalog2Last = System.BitConverter.ToSingle(Buff, 0);
            }
            return MainAnalog2Last;
        }
        static float PressureLast;
        public float GetPressure(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetPressure, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                PressureLast = System.BitConverter.ToSingle(Buff, 0);
            }
            return PressureLast;
        }
        static float TempInLast;
        public float GetTempIn(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetTempIn, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                TempInLast = System.BitConverter.ToSingle(Buff, 0);
            }
            return TempInLast;
        }
        static float TempOutLast;
        public float GetTempOut(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetTempOut, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                TempOutLast = System.BitConverter.ToSingle(Buff, 0);
            }
            return TempOutLast;
        }


        /// <summary>
        /// Standby commands take no argument. GetPowerState returns the state byte raw, with the
        /// meanings noted beside its command code.
        /// </summary>
        public void StandByOff(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.StandbyOff);
        }
        public void StandByOn(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.StandbyOn);
        }

        static Byte PowerStateLast;
        public Byte GetPowerState(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetPowerState, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                PowerStateLast = Buff[0];
            }
            return PowerStateLast;
        }
        /// <summary>
        /// Impulses per turn travel as a 4-byte UInt32 in both directions, matching GetImpPerTurn.
        /// </summary>
        public void SetImpPerTurn(UInt32 Max, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetImpPerTurn, System.BitConverter.GetBytes(Max));
        }
        static UInt32 ImpPerTurnLast;
        public UInt32 GetImpPerTurn(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetImpPerTurn, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                ImpPerTurnLast = System.BitConverter.ToUInt32(Buff, 0);
            }
            return ImpPerTurnLast;
        }
        /// <summary>
        /// Firmware update commands send only the command byte and wait for the acknowledgement;
        /// nothing else about the update passes through this class.
        /// </summary>
        public void UpdateFirmware(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.UpdateFirmware);
        }
        public void UpdateRotaryFirmwareSerial(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.UpdateRotaryFirmwareSerial);
        }
        public void UpdateRotaryFirmwareRF(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.UpdateRotaryFirmwareRf);
        }
        static Byte LinkStrengthLast;
        public Byte GetLinkStrength(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetLinkStrength, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                LinkStrengthLast = Buff[0];
            }
            return LinkStrengthLast;
        }
        /// <summary>
        /// The voltage is sent in tenths as a UInt16, so 11.5 becomes 115. Convert.ToUInt16 rounds
        /// to the nearest integer and throws OverflowException for negative values or values above
        /// 6553.5, before any frame is sent.
        /// </summary>
        public void SetLowVoltageMain(float voltage, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetLowVoltageMain, System.BitConverter.GetBytes(Convert.ToUInt16(voltage * 10)));
        }
        public void SetLowVoltageRotary(float voltage, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetLowVoltageRotary, System.BitConverter.GetBytes(Convert.ToUInt16(voltage * 10)));
        }
        static float LowVoltageMainLast;
        public float GetLowVoltageMain(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetLowVoltageMain, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                // Inverse of the setter: a raw 115 reads back as 11.5.
                LowVoltageMainLast = Convert.ToSingle(System.BitConverter.ToUInt16(Buff, 0)) / 10;
            }
            return LowVoltageMainLast;
        }
        static float LowVoltageRotaryLast;
        public float GetLowVoltageRotary(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetLowVoltageRotary, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                LowVoltageRotaryLast = Convert.ToSingle(System.BitConverter.ToUInt16(Buff, 0)) / 10;
            }
            return LowVoltageRotaryLast;
        }
        /// <summary>
        /// The position is sent as a 2-byte Int16, while GetHomeSensorPosition reads a 4-byte Int32
        /// reply.
        /// </summary>
        public void SetHomeSensorPosition(Int16 data, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetHomeSensorPosition, System.BitConverter.GetBytes(data));
        }
        static Int32 HomeSensorPosition;
        public Int32 GetHomeSensorPosition(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[4];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetHomeSensorPosition, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                HomeSensorPosition = System.BitConverter.ToInt32(Buff, 0);
            }

            return HomeSensorPosition;
        }
        static UInt16 StartCntLast;
        public UInt16 GetStartCnt(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[2];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetStartCnt, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                StartCntLast = System.BitConverter.ToUInt16(Buff, 0);
            }
            return StartCntLast;
        }

        static bool ReadyLast;
        /// <summary>
        /// One-byte reply: 0 means not ready and any other value means ready, with the last good
        /// answer returned on failure.
        /// </summary>
        public bool Ready(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.Ready, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                if (Buff[0] == 0)
                    ReadyLast = false;
                else
                    ReadyLast = true;
            }
            return ReadyLast;
        }

        static UInt32 StopTimeLast;
        /// <summary>
        /// The device stores the stop time in units of CReadTimeout, 100 ms, so a raw 12 reads back
        /// as 1200.
        /// </summary>
        public UInt32 GetStopTime(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.GetStopTime, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                StopTimeLast = System.Convert.ToUInt32(Buff[0]) * CReadTimeout;
            }
            return StopTimeLast;
        }

        /// <summary>
        /// Converts milliseconds to the device's one-byte unit by integer division by 100, so 1250
        /// becomes 12 and reads back as 1200. Anything above 25500 is sent as 255, and the result
        /// goes out widened to a 2-byte Int16.
        /// </summary>
        public void SetStopTime(UInt32 data, ref UInt32 Error)
        {
            if (data > (255 * CReadTimeout))
                data = 255;
            else
                data /= CReadTimeout;

            Error = WriteCommand((byte)DCMClass_v3_0.c.SetStopTime, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        public void SetDebounceTimeInputs(UInt16 DebounceTime, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetDebounceTimeInputs, System.BitConverter.GetBytes(DebounceTime));
        }

        static UInt16 DebounceTimeInputsLast;
        public UInt16 GetDebounceTimeInputs(ref UInt32 Error)
        {
            Byte[] Buff = new byte[2];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetDebounceTimeInputs, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                DebounceTimeInputsLast = System.BitConverter.ToUInt16(Buff, 0);
            }
            return DebounceTimeInputsLast;
        }

        public void FindHome(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.FindHome);
        }

        //data = active state
        public void NegHomeSensorActiveState(Byte data, ref UInt32 Error)
        {
            // The byte is widened to Int16, so the frame carries the value in one byte and zero in
            // the other; the other one-byte setters below use the same payload.
            Error = WriteCommand((byte)DCMClass_v3_0.c.NegHomeSensorActiveState, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        public void SetAutoCloseEvents(Byte data, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetAutoCloseEvents, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        static Byte AutoCloseEventsLast;
        public Byte GetAutoCloseEvents(ref UInt32 Error)
        {
            Byte[] Buff = new byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAutoCloseEvents, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                AutoCloseEventsLast = Buff[0];
            }
            return AutoCloseEventsLast;            
        }
        
        public void SetAutoCloseTime(Byte data, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetAutoCloseTime, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        static Byte AutoCloseTimeLast;
        public Byte GetAutoCloseTime(ref UInt32 Error)
        {
            Byte[] Buff = new byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAutoCloseTime, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                AutoCloseTimeLast = Buff[0];
            }
            return AutoCloseTimeLast;            
        }

        public void SetShutterConfig(Byte data, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetShutterConfig, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        static Byte ShutterConfigLast;
        public Byte GetShutterConfig(ref UInt32 Error)
        {
            Byte[] Buff = new byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetShutterConfig, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                ShutterConfigLast = Buff[0];
            }
            return ShutterConfigLast;
        }

        /// <summary>
        /// Unlike most getters, this keeps no last-good copy: the raw byte is returned whatever
        /// Error holds, and it is 0 when no reply was copied.
        /// </summary>
        public Byte GetCommunicationMode(ref UInt32 Error)
		{
			Byte[] Buff = new Byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetCommunicationMode, ref Buff);
			return Buff[0];
		}
		public void SetCommunicationMode(Byte Mode, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetCommunicationMode, System.BitConverter.GetBytes((Int16)Mode));
		}
        /// <summary>
        /// The three thermostat instances share one scheme and differ only in command codes. The
        /// mode is clamped to 0 to 2, each output selector to 0 to 14, and hysteresis and set value
        /// are sent in hundredths.
        /// </summary>
        public void SetTherm1Mode(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(2));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm1Mode, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm1Out1(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm1Out1, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm1Out2(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm1Out2, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm1Hist(float data, ref UInt32 Error)
		{
			// Hundredths are produced by Convert.ToInt16, which rounds to nearest and throws
			// OverflowException outside -327.68 to 327.67; 0.5 is sent as 50.
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm1Hist, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}
		public void SetTherm1Val(float data, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm1VAL, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}
		static Byte Therm1ModeLast;
		public Byte GetTherm1Mode(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm1Mode, ref Buff);
			// Clamping runs before the error check, so an out-of-range byte such as 5 is stored as
			// 2. On a failed read the cached mode is left as it was.
			RangeCheck(ref Buff[0], (byte)(0), (byte)(2));
			if (Error == 0)
			{
				Therm1ModeLast = Buff[0];
			}
			return Therm1ModeLast;
		}
		static Byte Therm1Out1Last;
		public Byte GetTherm1Out1(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm1Out1, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm1Out1Last = Buff[0];
			}
			return Therm1Out1Last;
		}
		static Byte Therm1Out2Last;
		public Byte GetTherm1Out2(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm1Out2, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm1Out2Last = Buff[0];
			}
			return Therm1Out2Last;
		}
		static float Therm1HistLast;
		public float GetTherm1Hist(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm1Hist, ref Buff);
			if (Error == 0)
			{
				// Hysteresis is read as unsigned hundredths: a raw 50 gives 0.5.
				Therm1HistLast = System.Convert.ToSingle(System.BitConverter.ToUInt16(Buff, 0)) / 100;
			}
			return Therm1HistLast;
		}
		static float Therm1ValLast;
		public float GetTherm1Val(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm1VAL, ref Buff);
			if (Error == 0)
			{
				// The set value is read signed, so a raw Int16 of -250 gives -2.5.
				Therm1ValLast = Convert.ToSingle(System.BitConverter.ToInt16(Buff, 0)) / 100;
			}
			return Therm1ValLast;
		}



		/// <summary>
		/// Same as the Therm1 methods, using the second instance's command codes.
		/// </summary>
		public void SetTherm2Mode(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(2));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm2Mode, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm2Out1(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm2Out1, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm2Out2(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm2Out2, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm2Hist(float data, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm2Hist, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}
		public void SetTherm2Val(float data, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm2VAL, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}
		static Byte Therm2ModeLast;
		public Byte GetTherm2Mode(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm2Mode, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(2));
			if (Error == 0)
			{
				Therm2ModeLast = Buff[0];
			}
			return Therm2ModeLast;
		}
		static Byte Therm2Out1Last;
		public Byte GetTherm2Out1(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm2Out1, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm2Out1Last = Buff[0];
			}
			return Therm2Out1Last;
		}
		static Byte Therm2Out2Last;
		public Byte GetTherm2Out2(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm2Out2, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm2Out2Last = Buff[0];
			}
			return Therm2Out2Last;
		}
		static float Therm2HistLast;
		public float GetTherm2Hist(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm2Hist, ref Buff);
			if (Error == 0)
			{
				Therm2HistLast = System.Convert.ToSingle(System.BitConverter.ToUInt16(Buff, 0)) / 100;
			}
			return Therm2HistLast;
		}
		static float Therm2ValLast;
		public float GetTherm2Val(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm2VAL, ref Buff);
			if (Error == 0)
			{
				Therm2ValLast = Convert.ToSingle(System.BitConverter.ToInt16(Buff, 0)) / 100;
			}
			return Therm2ValLast;
		}



		/// <summary>
		/// Same as the Therm1 methods, using the third instance's command codes.
		/// </summary>
		public void SetTherm3Mode(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(2));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm3Mode, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm3Out1(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm3Out1, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm3Out2(Byte Mode, ref UInt32 Error)
		{
			RangeCheck(ref Mode, (byte)(0), (byte)(14));
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm3Out2, System.BitConverter.GetBytes((Int16)Mode));
		}
		public void SetTherm3Hist(float data, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm3Hist, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}
		public void SetTherm3Val(float data, ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.SetTherm3VAL, System.BitConverter.GetBytes((Int16)(Convert.ToInt16(data * 100))));
		}

		static Byte Therm3ModeLast;
		public Byte GetTherm3Mode(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm3Mode, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(2));
			if (Error == 0)
			{
				Therm3ModeLast = Buff[0];
			}
			return Therm3ModeLast;
		}

		static Byte Therm3Out1Last;
		public Byte GetTherm3Out1(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm3Out1, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm3Out1Last = Buff[0];
			}
			return Therm3Out1Last;
		}

		static Byte Therm3Out2Last;
		public Byte GetTherm3Out2(ref UInt32 Error)
		{
			Byte[] Buff = new byte[1];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm3Out2, ref Buff);
			RangeCheck(ref Buff[0], (byte)(0), (byte)(14));
			if (Error == 0)
			{
				Therm3Out2Last = Buff[0];
			}
			return Therm3Out2Last;
		}
		static float Therm3HistLast;
		public float GetTherm3Hist(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm3Hist, ref Buff);
			if (Error == 0)
			{
				Therm3HistLast = System.Convert.ToSingle(System.BitConverter.ToUInt16(Buff, 0)) / 100;
			}
			return Therm3HistLast;
		}
		static float Therm3ValLast;
		public float GetTherm3Val(ref UInt32 Error)
		{
			Byte[] Buff = new byte[2];
			Error = ReadCommand((byte)DCMClass_v3_0.c.GetTherm3VAL, ref Buff);
			if (Error == 0)
			{
				Therm3ValLast = Convert.ToSingle(System.BitConverter.ToInt16(Buff, 0)) / 100;
			}
			return Therm3ValLast;
		}
        /// <summary>
        /// Both commands take no argument, and neither changes the framing or retry behaviour of
        /// this class.
        /// </summary>
        public void StartSafeCommunication(ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.StartSafeCommunication);
		}
		public void StopSafeCommunication(ref UInt32 Error)
		{
			Error = WriteCommand((byte)DCMClass_v3_0.c.StopSafeCommunication);
		}
        static ushort status;
		/// <summary>
		/// Returns the 16-bit status word widened to float, keeping the last good value on failure;
		/// every value up to 65535 is exact in a float.
		/// </summary>
		public float GetStatus(ref UInt32 Error)

		{

			Byte[] Buff = new Byte[2];

			Error = ReadCommand((byte)DCMClass_v3_0.c.GetStatus, ref Buff);

			if (Error == (UInt32)DCMClass_v3_0.e.NO_ERROR)

			{

				status = System.BitConverter.ToUInt16(Buff, 0);

			}

			return status;

		}
        public void SetAutoCloseOrder(Byte data, ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.SetAutoCloseOrder, System.BitConverter.GetBytes((Int16)(Byte)data));
        }

        static Byte AutoCloseOrder;
        public Byte GetAutoCloseOrder(ref UInt32 Error)
        {
            Byte[] Buff = new byte[1];
            Error = ReadCommand((byte)DCMClass_v3_0.c.GetAutoCloseOrder, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                AutoCloseOrder = Buff[0];
            }
            return AutoCloseOrder;
        }
        public void FullSystemCal(ref UInt32 Error)
        {
            Error = WriteCommand((byte)DCMClass_v3_0.c.FullSystemCal);
        }
        /// <summary>
        /// An instance field, unlike the static caches of the other getters, so each object keeps
        /// its own last answer.
        /// </summary>
        bool FullSystemCalReq = false;
        public bool IsFullSystemCalReq(ref UInt32 Error)
        {
            Byte[] Buff = new Byte[1];

            Error = ReadCommand((byte)DCMClass_v3_0.c.IsFullSystemCalReq, ref Buff);
            if (Error == (UInt32)e.NO_ERROR)
            {
                if (Buff[0]>0)
                    FullSystemCalReq = true;
                else
                    FullSystemCalReq = false;
            }
            return FullSystemCalReq;
        }
        /// <summary>
        /// Asks the driver to reload for the fixed wVID and wPID pair, without using the open
        /// handle. A nonzero status is logged and counted in Commands_error, but this call is not
        /// counted in Commands_sent.
        /// </summary>
        public UInt32 FtReload()
		{
			UInt32 Error;
			Error = FT_Reload(0x403, 0x6001);
			if (Error != 0)
			{
				WriteToLog("FtReload", Error);
				Commands_error++;
			}
			return Error;
		}
		/// <summary>
		/// The driver library version is packed one field per byte, and the low three bytes are
		/// printed in decimal, so 0x00030104 becomes "3.1.4". The status of FT_GetLibraryVersion is
		/// ignored; if Ver stays at its initial 0 the text is "0.0.0".
		/// </summary>
		public String GetD2xxVer()
		{
			UInt32 Ver = 0;
			FT_GetLibraryVersion(ref Ver);
			return Convert.ToString((Byte)(0xff & Ver >> 16)) + "." + Convert.ToString((Byte)(0xff & Ver >> 8)) + "." + Convert.ToString((Byte)(0xff & Ver));
		}

        //Error logging

        void WriteToLog(String Message, UInt32 Error_Num)
        {
            // Formats the code as its enum name, so 101 becomes READ_TIMEOUT_ERROR, or as a plain
            // number when e has no such member. ErrorInfo and ErrorNum are set before the
            // LoggingEnable check, so they are updated even with file logging off.
            Message = "Function: " + Message + "  Error: " + ((DCMClass_v3_0.e)Error_Num).ToString("F");
            ErrorInfo = Message;
            ErrorNum = Error_Num.ToString();
            if (LoggingEnable)
            {
                if (!File.Exists(LoggingPath))
                    File.Create(LoggingPath).Dispose();
                FileInfo LogFile = new FileInfo(LoggingPath);
                // 10485760 is 10 × 1024 × 1024 bytes. Once the file is larger, it is truncated to
                // empty and the new line starts it over.
                if (LogFile.Length > 10485760) //zapisuje maximalne 10MB
                {
                    FileStream fs = new FileStream(LoggingPath, FileMode.Truncate);
                    fs.Close();
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
                else
                    File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
            }
        }
        /// <summary>
        /// Logs the per-attempt warnings from the retry loops only when WarningLevel is positive
        /// and LoggingEnable is true. It creates and truncates the file the same way as WriteToLog,
        /// and it leaves ErrorInfo and ErrorNum unchanged.
        /// </summary>
        void WriteToLogWarning(String Message, UInt32 Error_Num)
        {
            if (WarningLevel > 0)
            {
                Message = "Function: " + Message + "  Warning: " + ((DCMClass_v3_0.e)Error_Num).ToString("F");
                if (LoggingEnable)
                {
                    if (!File.Exists(LoggingPath))
                        File.Create(LoggingPath).Dispose();
                    FileInfo LogFile = new FileInfo(LoggingPath);
                    if (LogFile.Length > 10485760) //zapisuje maximalne 10MB
                    {
                        FileStream fs = new FileStream(LoggingPath, FileMode.Truncate);
                        fs.Close();
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                    }
                    else
                        File.AppendAllText(LoggingPath, DateTime.Now.ToString() + " " + Message + Environment.NewLine);
                }
            }
        }

    }
}
