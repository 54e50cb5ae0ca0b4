/*
 * Drives a USB device through the D2XX driver library using a small framed request-and-reply
 * protocol. Each device operation goes through Write, which drains stale input, sends a six-byte
 * frame and waits for a one-byte acknowledgement. The frame is two header bytes, a command, two
 * argument bytes and an XOR checksum. Reading operations then call Read for a fixed-length reply
 * whose last byte is a checksum. FindDevices probes and authorises attached devices and returns
 * their serial numbers, and OpenDevices opens one of them by serial and returns the integer handle
 * that the other public methods take. Public commands retry the whole exchange up to six times,
 * report status through a ref Error argument, and on final failure record the message in
 * ErrorInfo/ErrorNum and a size-capped log file.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.IO;

namespace DCMlib_2_0
{

    /// <summary>
    /// Instances keep no per-device state, only the last logged error, so one object can serve
    /// several handles. Every device call blocks the calling thread for the duration of its driver
    /// reads and writes, and the result depends on the handle the caller passes.
    /// </summary>
    public class DCMClass_2_0
    {
        #region PARAMETERS
        #region CONST

        #region FTD2XX
        /// <summary>
        /// Passed to FT_ListDevices in FindDevices so the driver writes only the number of attached
        /// devices into the first pointer.
        /// </summary>
        private const UInt32 FT_LIST_NUMBER_ONLY = 0x80000000;
        private const UInt32 FT_OPEN_BY_DESCRIPTION = 0x00000002;
        /// <summary>
        /// Combined with FT_OPEN_BY_SERIAL_NUMBER or FT_OPEN_BY_DESCRIPTION, this selects which
        /// string FT_ListDevices returns for one device index.
        /// </summary>
        private const UInt32 FT_LIST_BY_INDEX = 0x40000000;
        private const UInt32 FT_LIST_ALL = 0x20000000;
        /// <summary>
        /// Zero status. Every method here treats any other value as failure, so driver statuses and
        /// the codes produced locally below share one UInt32 space, and callers can only test for
        /// equality with zero.
        /// </summary>
        private const UInt32 FT_OK = 0x00000000;
        /// <summary>
        /// Produced by this class rather than the driver. Write and Read return this when too few
        /// reply bytes arrive after all attempts.
        /// </summary>
        private const UInt32 FT_READ_TIMEOUT = 0x00000013;
        /// <summary>
        /// Returned by Write when FT_Write keeps reporting success but sends fewer than the six
        /// frame bytes on every attempt.
        /// </summary>
        private const UInt32 FT_WRITE_TIMEOUT = 0x00000014;
        /// <summary>
        /// Returned by Authorisation when a reply passes its checksum but its first byte is not
        /// AuthorisationKey.
        /// </summary>
        private const UInt32 FT_AUTHORISATION_ERROR = 0x00000015;
        /// <summary>
        /// Returned by Read when the last reply byte differs from Checksum over the other bytes.
        /// </summary>
        private const UInt32 FT_CHECKSUM_ERROR = 0x00000016;
        private const UInt16 FT_FLOW_NONE = 0x0000;
        private const UInt16 FT_FLOW_RTS_CTS = 0x0100;
        /// <summary>
        /// Used both as an FT_OpenEx flag and, ORed with FT_LIST_BY_INDEX, to make FT_ListDevices
        /// return the serial string for an index.
        /// </summary>
        private const UInt32 FT_OPEN_BY_SERIAL_NUMBER = 1;
        /// <summary>
        /// ClearQueue purges only the transmit side with this mask. Received bytes are drained by
        /// reading them instead.
        /// </summary>
        private const UInt32 FT_PURGE_TX = 0x00000002;
        #endregion
        #region DOME

        /// <summary>
        /// The first two bytes of every outgoing frame. They also feed the checksum, so every
        /// frame's XOR starts from 0x44 ^ 0x43 = 0x07.
        /// </summary>
        private const byte HeaderA = 0x44;
        private const byte HeaderB = 0x43;
        /// <summary>
        /// Sent by Authorisation with both argument bytes zero. It is the only command whose reply
        /// is compared against a fixed value.
        /// </summary>
        private const byte AuthorisationCommand = 0x01;
        /// <summary>
        /// Not a command code but the expected first byte of the two-byte handshake reply. It
        /// shares its value with WriteAllDigitalCommand without conflict, because it is only
        /// compared with received bytes.
        /// </summary>
        private const byte AuthorisationKey = 0x02;
        /// <summary>
        /// Command codes travel as the third frame byte. Each public method sends one of them, or a
        /// pair for 32-bit values. Values must match what the device expects, so changing one here
        /// alone breaks that command.
        /// </summary>
        private const byte WriteAllDigitalCommand = 0x02;
        private const byte ClearDigitalChannelCommand = 0x03;
        private const byte ClearAllDigitalCommand = 0x04;
        private const byte SetDigitalChannelCommand = 0x05;
        private const byte SetAllDigitalCommand = 0x06;
        private const byte ReadDigitalChannelCommand = 0x07;
        private const byte ReadAllDigitalCommand = 0x08;
        private const byte ReadCounterCommand = 0x09;
        private const byte ResetCounterCommand = 0x0a;
        private const byte SetCounterDebounceTimeCommand = 0x0b;
        private const byte SetCounterMaxCommand = 0x0c;
        /// <summary>
        /// Reading the 16-bit counter limits uses codes 0x19 and 0x1a, which sit apart from the set
        /// codes 0x0c and 0x0d.
        /// </summary>
        private const byte ReadCounterMaxCommand = 0x19;
        private const byte SetCounterMinCommand = 0x0d;
        private const byte ReadCounterMinCommand = 0x1a;
        private const byte CCWRotationCommand = 0x0e;
        private const byte CWRotationCommand = 0x0f;
        private const byte ReadAnalogChannelCommand = 0x10;
        private const byte ReadAllAnalogCommand = 0x11;
        private const byte OutputAnalogChannel1Command = 0x12;
        private const byte OutputAnalogChannel2Command = 0x18;
        private const byte OutputAllAnalogCommand = 0x13;
        private const byte ClearAnalogChannelCommand = 0x14;
        private const byte SetAllAnalogCommand = 0x15;
        private const byte ClearAllAnalogCommand = 0x16;
        private const byte SetAnalogChannelCommand = 0x17;
        private const byte ReadVersionFirmwareCommand = 0x1b;
        private const byte WriteAllRelaysCommand = 0x1c;
        private const byte ClearRelayCommand = 0x1d;
        private const byte SetRelayCommand = 0x1e;
        private const byte READSTATUSCommand = 0x1f;
        private const byte READTEMP1Command = 0x20;
        private const byte READTEMP2Command = 0x21;
        private const byte READTEMP3Command = 0x22;
        private const byte READTEMP4Command = 0x23;
        private const byte READTEMP5Command = 0x24;
        private const byte READDSCNTCommand = 0x25;
        private const byte READDIGITALCommand = 0x26;
        private const byte READHUMCommand = 0x27;
        private const byte READTEMPHUMCommand = 0x28;
        private const byte READANALOG1Command = 0x29;
        private const byte READANALOG2Command = 0x2a;
        private const byte READ230Command = 0x2b;
        private const byte EAUTOCLOSECommand = 0x2c;
        private const byte DAUTOCLOSECommand = 0x2d;
        private const byte GAUTOCLOSECommand = 0x3c;
        private const byte EPOSSAVECommand = 0x2e;
        private const byte DPOSSAVECommand = 0x2f;
        private const byte GPOSSAVECommand = 0x3b;
        /// <summary>
        /// Commands for the 32-bit counter. A frame carries only two argument bytes, so each 32-bit
        /// set needs two frames.
        /// </summary>
        private const byte ReadCounterCommandExt = 0x30;
        private const byte ResetCounterCommandExt = 0x31;
        private const byte SETCOUNTERDEBOUNCETIMEEXTCommand = 0x32;
        /// <summary>
        /// Command1 carries the low 16 bits and Command2 the high 16 bits, as SetCounterMaxExt
        /// sends them. The min pair below is used the same way by SetCounterMinExt.
        /// </summary>
        private const byte SETCOUNTERMAXEXTCommand1 = 0x33;
        private const byte SETCOUNTERMAXEXTCommand2 = 0x3f;
        private const byte GETCOUNTERMAXEXTCommand = 0x42;
        private const byte SETCOUNTERMINEXTCommand1 = 0x34;
        private const byte SETCOUNTERMINEXTCommand2 = 0x41;
        private const byte GETCOUNTERMINEXTCommand = 0x40;
        private const byte ReadAllDigitalExtCommand = 0x43;

        private const byte STANDBYOFFCommand = 0x44;
        private const byte STANDBYONCommand = 0x45;
        private const byte GPOWERSTATECommand = 0x46;

        /// <summary>
        /// Same two-frame split as the counter limits: SetImpPerTurn sends the low half with code 1
        /// and the high half with code 2.
        /// </summary>
        private const byte SETIMPPERTURN1Command = 0x47;
        private const byte SETIMPPERTURN2Command = 0x48;

        /// <summary>
        /// These update commands only send a frame and wait for the acknowledgement. Nothing
        /// further is read here after they are accepted.
        /// </summary>
        private const byte UPDATEFIRMWARECommand = 0x49;
        private const byte UPDATEROTARYFIRMWARESERIALCommand = 0x4A;
        private const byte UPDATEROTARYFIRMWARERFCommand = 0x4B;

        private const byte GoHomeCommand = 0x35;

        private const byte READMAINANALOG1Command = 0x39;
        private const byte READMAINANALOG2Command = 0x3a;

        private const byte READPRESSURECommand = 0x36;   //dodane 2.3
        private const byte READTEMPINCommand = 0x37;
        private const byte READTEMPOUTCommand = 0x38;

        /// <summary>
        /// Rotary counter reads return a 32-bit signed value in a five-byte reply, decoded like
        /// ReadCounterExt.
        /// </summary>
        private const byte ReadRotaryCounter1Command = 0x3d;
        private const byte ReadRotaryCounter2Command = 0x3e;

        private const byte ResetRotaryCounter1Command = 0x4c;
        private const byte ResetRotaryCounter2Command = 0x4d;

        private const byte RotaryAutoOpen1Command = 0x4e;
        private const byte RotaryAutoOpen2Command = 0x4f;

        private const byte RotaryAutoClose1Command = 0x50;
        private const byte RotaryAutoClose2Command = 0x51;

        private const byte ReadLinkStrengthCommand = 0x52;

        /// <summary>
        /// Low-voltage thresholds travel in tenths as a 16-bit value. The set and get codes are
        /// adjacent but in reverse order (set 0x53, get 0x54).
        /// </summary>
        private const byte GetLowVoltageMainCommand = 0x54;
        private const byte SetLowVoltageMainCommand = 0x53;

        private const byte GetLowVoltageRotaryCommand = 0x56;
        private const byte SetLowVoltageRotaryCommand = 0x55;

        /// <summary>
        /// The home sensor position travels as a signed 16-bit value, low byte first.
        /// </summary>
        private const byte GetHomeSensorPositionCommand = 0x58;
        private const byte SetHomeSensorPositionCommand = 0x57;

        private const byte GETIMPPERTURNCommand = 0x59;

        private const byte StopCommand = 0x5A;

        private const byte ReadStartCntCommand = 0x5B;
        private const byte ReadyCommand = 0x5C;
        /// <summary>
        /// Stop time travels as one byte counting hundreds; see SetStopTime and ReadStopTime for
        /// the scaling.
        /// </summary>
        private const byte SetStopTimeCommand = 0x5D;
        private const byte GetStopTimeCommand = 0x5E;
        private const byte GetCounterDebounceTimeExtCommand = 0x5F;

        private const byte SetDebounceTimeInputsCommand = 0x60;
        private const byte ReadDebounceTimeInputsCommand = 0x61;
        private const byte FindHomeCommand = 0x62;

        private const byte NegHomeSensorActiveStateCommand = 0x63;
        private const byte PowerOnlyAtHomeCommand = 0x64;

        /// <summary>
        /// Auto-close events and time are single-byte settings. Their set methods clamp input to
        /// 255.
        /// </summary>
        private const byte SetAutoCloseEventsCommand = 0x65;
        private const byte GetAutoCloseEventsCommand = 0x66;
        private const byte SetAutoCloseTimeCommand = 0x67;
        private const byte GetAutoCloseTimeCommand = 0x68;

        private const byte SetShutterConfigCommand = 0x69;
        private const byte GetShutterConfigCommand = 0x6A;

        private const byte ReadVersionFirmwareRotaryCommand = 0x6B;

        private const byte ReadCommunicationModeCommand = 0x6C;
        private const byte WriteCommunicationModeCommand = 0x6D;

        /// <summary>
        /// Each of the three thermostat blocks has five set codes followed by five get codes in the
        /// same order: mode, out1, out2, hist, val. Hysteresis and value travel as signed
        /// hundredths.
        /// </summary>
        private const byte SETTHERM1MODECommand         = 0x6E;
        private const byte SETTHERM1OUT1Command         = 0x6F;
        private const byte SETTHERM1OUT2Command         = 0x70;
        private const byte SETTHERM1HISTCommand         = 0x71;
        private const byte SETTHERM1VALCommand          = 0x72;
	    private const byte GETTHERM1MODECommand         = 0x73;
        private const byte GETTHERM1OUT1Command         = 0x74;
        private const byte GETTHERM1OUT2Command         = 0x75;
        private const byte GETTHERM1HISTCommand         = 0x76;
        private const byte GETTHERM1VALCommand          = 0x77;
       
        /// <summary>
        /// Second thermostat block, laid out like the first one with codes shifted up by ten.
        /// </summary>
        private const byte SETTHERM2MODECommand         = 0x78;
        private const byte SETTHERM2OUT1Command         = 0x79;
        private const byte SETTHERM2OUT2Command         = 0x7A;
        private const byte SETTHERM2HISTCommand         = 0x7B;
        private const byte SETTHERM2VALCommand          = 0x7C;
       
        private const byte GETTHERM2MODECommand         = 0x7D;
        private const byte GETTHERM2OUT1Command         = 0x7E;
        private const byte GETTHERM2OUT2Command         = 0x7F;
        private const byte GETTHERM2HISTCommand         = 0x80;
        private const byte GETTHERM2VALCommand          = 0x81;		

        /// <summary>
        /// Third thermostat block, again ten codes on from the previous block.
        /// </summary>
        private const byte SETTHERM3MODECommand         = 0x82;
        private const byte SETTHERM3OUT1Command         = 0x83;
        private const byte SETTHERM3OUT2Command         = 0x84;
        private const byte SETTHERM3HISTCommand         = 0x85;
        private const byte SETTHERM3VALCommand          = 0x86;

        private const byte GETTHERM3MODECommand         = 0x87;
        private const byte GETTHERM3OUT1Command         = 0x88;
        private const byte GETTHERM3OUT2Command         = 0x89;
        private const byte GETTHERM3HISTCommand         = 0x8A;
        private const byte GETTHERM3VALCommand          = 0x8B;

        #endregion
        #region OTHER

        /// <summary>
        /// Milliseconds given to FT_SetTimeouts. A single FT_Read waits at most this long, so one
        /// six-attempt read loop can spend about 120 ms waiting.
        /// </summary>
        private const UInt32 CReadTimeout = 20;
        /// <summary>
        /// Per-call FT_Write timeout in milliseconds. A six-byte frame is expected to leave within
        /// it.
        /// </summary>
        private const UInt32 CWriteTimeout = 1;

        private const UInt32 CBaudRate = 691200; //19200/ 38400/ 115200/ 230400/ 460800/ 921600/ 691200
        /// <summary>
        /// ConnectionSettings passes this to FT_SetDivisor. ConnectionSettings2 is identical except
        /// that it uses 13, and the device description decides which one runs.
        /// </summary>
        private const UInt16 CDivisor = 3;  //0 for 921600, 26 for 28800, 13 for 57800, 3 for 230400, 2 for 345600, 1 for 691200

        private const byte CWordLength = 8;
        private const byte CStopBits = 0;   //0 częściej //FT_STOP_BITS_1
        private const byte CParity = 0;     //0 częściej //FT_PARITY_NONE

        /// <summary>
        /// Length of every outgoing frame: header A, header B, command, two argument bytes,
        /// checksum.
        /// </summary>
        private const byte CByteNumber = 6;
        private const UInt32 CDeadmanTimeout = 2; //FT_PURGE_TX

        /// <summary>
        /// Passed to FT_SetLatencyTimer during connection setup.
        /// </summary>
        private const byte CLatencyTimer = 16; //domyślnie 16ms


        /// <summary>
        /// Attempt counts for the retry loops. CIterationJ bounds ClearQueue reads, Read and
        /// Authorisation. CIterationI bounds the FT_Write and acknowledgement loops inside Write
        /// and the whole-exchange retries in public commands. Nesting multiplies them: one public
        /// read can make six exchanges, each with up to six writes, six acknowledgement reads and
        /// six reply reads.
        /// </summary>
        private const byte CIterationJ = 6;
        private const byte CIterationI = 6;

        /// <summary>
        /// Returned unchanged by ReadVersionDll; no device I/O is involved.
        /// </summary>
        private const double CVersion = 2.3;
        #endregion

        #endregion

        #region DLL

        /// <summary>
        /// Bindings to the D2XX driver library. The void* overloads take buffers that callers pin
        /// with fixed for the length of the call. Handles travel as UInt32, and each function
        /// returns a status where FT_OK means success.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_OpenEx(void* pSerialNumber, UInt32 Flags, ref UInt32 FTHandle);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_Close(UInt32 FTHandle);

        /// <summary>
        /// Count form: the first pointer receives the device count when FT_LIST_NUMBER_ONLY is
        /// passed.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_ListDevices(void* pNumDevices, void* Arg, UInt32 Flags);

        /// <summary>
        /// Per-index form: the index is passed by value and the buffer receives the serial or
        /// description string chosen by the flags.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_ListDevices(UInt32 IndexDevice, void* pSerialNumber, UInt32 Flags);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_Write(UInt32 FTHandle, void* Buffer, UInt32 BytesToWrite, ref UInt32 BytesWritten);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_Read(UInt32 FTHandle, void* Buffer, UInt32 BytesToRead, ref UInt32 BytesReturned);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetTimeouts(UInt32 FTHandle, UInt32 ReadTimeout, UInt32 WriteTimeout);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetDivisor(UInt32 FTHandle, UInt16 Divisor);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetBaudRate(UInt32 FTHandle, UInt32 dwBaudRate);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetDataCharacteristics(UInt32 FTHandle, byte WordLength, byte StopBits, byte Parity);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetFlowControl(UInt32 FTHandle, UInt16 FlowControl, byte Xon, byte Xoff);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_Purge(UInt32 FTHandle, UInt32 Mask);

        /// <summary>
        /// Used by ClearQueue to learn how many bytes wait in the receive and transmit queues.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_GetStatus(UInt32 FTHandle, ref UInt32 AmountInRxQueue, ref UInt32 AmountInTxQueue, ref UInt32 EventStatus);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetUSBParameters(UInt32 FTHandle, UInt32 InTransferSize, UInt32 OutTransferSize);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_ResetDevice(UInt32 FTHandle);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetChars(UInt32 ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);

        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_SetLatencyTimer(UInt32 ftHandle, byte Timer);

        /// <summary>
        /// Used by FtReset to cycle the USB port of an open handle.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern UInt32 FT_CyclePort(UInt32 ftHandle);

        /// <summary>
        /// Used by OpenDevices to read the description of an already opened device.
        /// </summary>
        [DllImport("ftd2xx.dll", CharSet = CharSet.Ansi)]
        static extern unsafe UInt32 FT_GetDeviceInfo(UInt32 FTHandle, ref UInt32 FT_DEVICE, ref UInt32 FT_ID, void* pSerialNumber, void* pDescription, void* nic);
        #endregion
    
        #endregion
        #region LOCAL

        /// <summary>
        /// Resets and configures an opened device in a fixed order. Each step runs only when the
        /// previous one returned FT_OK, and the method returns the first failing status or FT_OK.
        /// The reset runs first so that all following settings are applied after it.
        /// </summary>
        UInt32 ConnectionSettings(int FTHandle)
        {
            UInt32 ret = FT_ResetDevice((UInt32)FTHandle);
            if (ret == FT_OK)
            {
                // Input transfer size of 64 bytes; the replies in this protocol are at most six
                // bytes.
                ret = FT_SetUSBParameters((UInt32)FTHandle, 64, 0);         //ok
                if (ret == FT_OK)
                {
                    ret = FT_SetLatencyTimer((UInt32)FTHandle, CLatencyTimer);   //ok
                    if (ret == FT_OK)
                    {
                        ret = FT_SetDivisor((UInt32)FTHandle, CDivisor);                //USB 2.0 ok!! to ostatnie
                        if (ret == FT_OK)
                        {
                            ret = FT_SetDataCharacteristics((UInt32)FTHandle, CWordLength, CStopBits, CParity);  //ok
                            if (ret == FT_OK)
                            {
                                // Bounded read and write times are what let the retry loops end.
                                // Without them a missing reply would block FT_Read instead of
                                // returning short.
                                ret = FT_SetTimeouts((UInt32)FTHandle, CReadTimeout, CWriteTimeout);    //ok
                                if (ret == FT_OK)
                                {
                                    // No hardware flow control. The Xon/Xoff characters only
                                    // matter under XON/XOFF flow control.
                                    ret = FT_SetFlowControl((UInt32)FTHandle, FT_FLOW_NONE, 1, 2);      //ok
                                    if (ret == FT_OK)
                                    {
                                        // Zero enable flags switch off the event and error
                                        // characters, so the driver does not react to any
                                        // particular byte value in binary replies.
                                        ret = FT_SetChars((UInt32)FTHandle, 0, 0, 0, 0);        //ok
                                    }   //SetChars
                                }   //SetTimeouts
                            }   //SetDataCaracteristics
                        }   //SetBaudRate
                    }   //LatencyTimer
                }   //SetUsbParameters
            }   //ResetDevice
            // FT_OK after all eight steps, otherwise the status of the step that failed. The later
            // steps were then not applied.
            return ret;
        }

        /// <summary>
        /// Same chain as ConnectionSettings with divisor 13. FindDevices and OpenDevices choose it
        /// when the device description equals the second accepted string.
        /// </summary>
        UInt32 ConnectionSettings2(int FTHandle)
        {
            UInt32 ret = FT_ResetDevice((UInt32)FTHandle);
            if (ret == FT_OK)
            {
                ret = FT_SetUSBParameters((UInt32)FTHandle, 64, 0);         //ok
                if (ret == FT_OK)
                {
                    ret = FT_SetLatencyTimer((UInt32)FTHandle, CLatencyTimer);   //ok
                    if (ret == FT_OK)
                    {
                        ret = FT_SetDivisor((UInt32)FTHandle, 13);                //USB 2.0 ok!! to ostatnie
                        if (ret == FT_OK)
                        {
                            ret = FT_SetDataCharacteristics((UInt32)FTHandle, CWordLength, CStopBits, CParity);  //ok
                            if (ret == FT_OK)
                            {
                                ret = FT_SetTimeouts((UInt32)FTHandle, CReadTimeout, CWriteTimeout);    //ok
                                if (ret == FT_OK)
                                {
                                    ret = FT_SetFlowControl((UInt32)FTHandle, FT_FLOW_NONE, 1, 2);      //ok
                                    if (ret == FT_OK)
                                    {
                                        ret = FT_SetChars((UInt32)FTHandle, 0, 0, 0, 0);        //ok
                                    }   //SetChars
                                }   //SetTimeouts
                            }   //SetDataCaracteristics
                        }   //SetBaudRate
                    }   //LatencyTimer
                }   //SetUsbParameters
            }   //ResetDevice
            return ret;
        }

        /// <summary>
        /// Discards anything left in the driver queues before a new frame goes out, so a late reply
        /// from an earlier exchange is not taken as this exchange's acknowledgement. Pending input
        /// is read into a throwaway buffer, and pending output is purged. Returns the last driver
        /// status, which Write does not use.
        /// </summary>
        unsafe UInt32 ClearQueue(UInt32 FTHandle)
        {
            UInt32 ret;
            UInt32 AmountInRxQueue = 0;
            UInt32 AmountInTxQueue = 0;
            UInt32 EventStatus = 0;
            // The queue counts are a snapshot; bytes that arrive after this call stay queued and
            // are not drained here.
            ret = FT_GetStatus(FTHandle, ref AmountInRxQueue, ref AmountInTxQueue, ref EventStatus);
            if (AmountInRxQueue != 0)
            {
                UInt32 BytesReturned = 0;

                // The throwaway buffer is sized exactly to the snapshot count, so one successful
                // read empties what was pending.
                byte[] cbuf = new byte[AmountInRxQueue];
                fixed (byte* pcbuf = cbuf)
                {
                    int i = CIterationJ;
                    do
                    {
                        // Each attempt asks for the full snapshot count again. The loop stops on
                        // the first call that returns all of it, on a driver error, or after
                        // CIterationJ attempts.
                        ret = FT_Read(FTHandle, pcbuf, AmountInRxQueue, ref BytesReturned);
                        i--;
                    } while ((ret == FT_OK) && (BytesReturned != AmountInRxQueue) && (i > 0));

                }
            }
            if (AmountInTxQueue != 0)
            {
                // The purge status is not kept; ret still holds the FT_GetStatus or FT_Read
                // result.
                FT_Purge(FTHandle, FT_PURGE_TX);
            }
            return ret;
        }

        /// <summary>
        /// XOR of every byte except the last, so one function both builds frames and checks
        /// replies. Write fills the last slot afterwards, and Read compares the last byte. For the
        /// handshake frame 44 43 01 00 00: 0x44^0x43 = 0x07, ^0x01 = 0x06, and the zeros leave
        /// 0x06. For a two-byte reply the checksum is the single data byte itself, so a valid
        /// handshake reply reads 02 02.
        /// </summary>
        byte Checksum(byte[] cbuf)
        {
            byte ret = cbuf[0];
            if (cbuf.Length == 2)
            {
                return cbuf[0];
            }
            else
            {
                // Starts at index 1 because ret already holds byte 0, and stops before the last
                // byte because that is the checksum slot.
                for (int i = 1; i < cbuf.Length - 1; i++)
                {
                    ret = (byte)(ret ^ cbuf[i]);
                }
                return ret;
            }
        }

        /// <summary>
        /// Sends one command frame and waits for the device's one-byte acknowledgement. It returns
        /// FT_OK only when all six bytes were written and the acknowledgement is 0. A short write
        /// after all attempts gives FT_WRITE_TIMEOUT and a missing acknowledgement gives
        /// FT_READ_TIMEOUT. A nonzero acknowledgement byte b becomes b + 30, so 1 gives 31 and 255
        /// gives 285, above the local codes 0x13 to 0x16. Any reply payload stays queued for Read.
        /// </summary>
        unsafe UInt32 Write(UInt32 FTHandle, byte Command, byte Buff1, byte Buff2)
        {
            UInt32 ret = FT_OK;
            UInt32 cbuf_length = CByteNumber;
            UInt32 BytesWritten = 0;

            BytesWritten = 0;

            // A fresh array per call, so concurrent calls on different handles don't share a frame
            // buffer.
            byte[] cbuf = new byte[cbuf_length];
            cbuf[0] = HeaderA;
            cbuf[1] = HeaderB;
            cbuf[2] = Command;
            cbuf[3] = Buff1;
            cbuf[4] = Buff2;
            // Checksum runs while cbuf[5] is still 0 and skips that slot anyway. For Command 0x0E
            // with arguments E8 03: 0x07^0x0E = 0x09, ^0xE8 = 0xE1, ^0x03 = 0xE2.
            cbuf[5] = Checksum(cbuf);

            fixed (byte* pcbuf = cbuf)
            {
                // Draining must come before the write, because afterwards any byte in the input
                // queue is taken as this frame's acknowledgement.
                ClearQueue(FTHandle);
                int i = CIterationI;
                do
                {
                    // Each attempt resends the whole frame from its start, with BytesWritten
                    // reporting only that call.
                    ret = FT_Write(FTHandle, pcbuf, cbuf_length, ref BytesWritten);
                    i--;
                } while ((ret == FT_OK) && (cbuf_length != BytesWritten) && (i > 0));
                // Reached when all CIterationI attempts returned FT_OK but none sent all six
                // bytes. A driver error instead leaves its own status in ret.
                if ((ret == FT_OK) && (cbuf_length != BytesWritten))
                {
                    ret = FT_WRITE_TIMEOUT;
                }
                else
                {
                    if (ret == FT_OK)
                    {
                        // The acknowledgement is a single byte with no checksum, unlike the
                        // replies Read handles.
                        UInt32 cbuf_length2 = 1;
                        UInt32 BytesReturned = 0;
                        // The frame array is no longer needed once written, so cbuf is reused for
                        // a one-byte acknowledgement buffer.
                        cbuf = new byte[cbuf_length2];
                        fixed (byte* pcbuf2 = cbuf)
                        {
                            i = CIterationI;
                            do
                            {
                                // BytesReturned is cleared before each attempt so a failed call
                                // cannot leave a count from the previous attempt.
                                BytesReturned = 0;
                                ret = FT_Read(FTHandle, pcbuf2, cbuf_length2, ref BytesReturned);
                                i--;
                            } while ((ret == FT_OK) && (cbuf_length2 != BytesReturned) && (i > 0));
                            if ((ret == FT_OK) && (cbuf_length2 != BytesReturned))
                            {
                                ret = FT_READ_TIMEOUT;
                            }
                            else
                            {
                                // The byte is only inspected after it actually arrived. A value of
                                // 0 leaves ret at FT_OK.
                                if (cbuf[0] != 0)
                                {
                                    // For example, an acknowledgement of 2 yields status 32, which
                                    // callers see in Error and which makes public commands retry.
                                    ret = (UInt32)(cbuf[0] + 30);
                                }
                            }
                        }
                    }
                }
            }
            return ret;
        }

        /// <summary>
        /// Reads a reply of exactly cbuf.Length bytes into the caller's array and checks its
        /// checksum. The caller's chosen length, payload plus one checksum byte, is the only
        /// framing, so it must match what the command returns. Each attempt reads from the start of
        /// the buffer, so success needs one FT_Read to deliver the whole reply within the timeout.
        /// Returns FT_READ_TIMEOUT on a short reply, FT_CHECKSUM_ERROR on a mismatch, otherwise the
        /// driver status.
        /// </summary>
        unsafe UInt32 Read(UInt32 FTHandle, ref byte[] cbuf)
        {
            UInt32 ret = FT_OK;
            UInt32 cbuf_length = (UInt32)cbuf.Length;
            UInt32 BytesReturned = 0;

            int i = CIterationJ;
            // The buffer is pinned only around the driver calls; the checksum check below uses the
            // managed array.
            fixed (byte* pcbuf = cbuf)
            {
                do
                {
                    BytesReturned = 0;
                    ret = FT_Read(FTHandle, pcbuf, cbuf_length, ref BytesReturned);
                    i--;
                } while ((ret == FT_OK) && (cbuf_length != BytesReturned) && (i > 0));

            }
            // All attempts came back short, which usually means the device sent nothing or less
            // than the expected length.
            if ((ret == FT_OK) && (cbuf_length != BytesReturned))
            {
                ret = FT_READ_TIMEOUT;
            }
            else
            {
                if (ret == FT_OK)
                {
                    // For example, a three-byte reply 34 12 26 passes because 0x34 ^ 0x12 = 0x26.
                    // On a mismatch the received bytes stay in cbuf, but callers only decode after
                    // FT_OK.
                    if (cbuf[cbuf.Length - 1] != Checksum(cbuf))
                    {
                        ret = FT_CHECKSUM_ERROR;
                    }
                }
            }
            return ret;
        }

        /// <summary>
        /// Handshake that checks whether the device at the handle answers this protocol. It sends
        /// AuthorisationCommand and expects the two-byte reply 02 02, the key plus its checksum.
        /// The whole exchange repeats up to CIterationJ times until it succeeds. The result is
        /// FT_OK, FT_AUTHORISATION_ERROR for a well-formed reply with another first byte, or the
        /// last Write or Read status.
        /// </summary>
        UInt32 Authorisation(UInt32 FTHandle)
        {
            UInt32 ret;
            byte[] cbuf = new byte[2];
            int i = CIterationJ;
            do
            {
                ret = Write(FTHandle, AuthorisationCommand, 0, 0);
                if (ret == FT_OK)
                {
                    ret = Read(FTHandle, ref cbuf);
                    if (ret == FT_OK)
                    {
                        // Only the first byte is compared; Read has already confirmed that the
                        // second byte equals it.
                        if (cbuf[0] == AuthorisationKey)
                        {
                            ret = FT_OK;
                        }
                        else
                        {
                            ret = FT_AUTHORISATION_ERROR;
                        }
                    }
                }
                i--;
            } while ((ret != FT_OK) && (i > 0));
            return ret;
        }
        #endregion
        #region FUNCTIONS

        #region SYSTEM

        /// <summary>
        /// Enumerates attached devices and returns, in TDevices, the serial-number buffers of those
        /// that pass the handshake; the return value is their count. A candidate must report a
        /// serial and a description equal to one of two accepted strings. It is then opened,
        /// configured by description, authorised and closed again, so no handle stays open and
        /// callers reopen with OpenDevices. Error reflects the last step performed, not the whole
        /// scan.
        /// </summary>
        public unsafe int FindDevices(ref byte[][] TDevices, ref UInt32 Error)
        {
            UInt32 Error2;  //nadmiar
            // Popping this stack below fills TDevices in reverse discovery order, so the last
            // accepted index comes first.
            Stack<byte[]> lista = new Stack<byte[]>();
            UInt32 DeviceCount = 0;
            void* pDeviceCount = &DeviceCount;
            // The count form of FT_ListDevices. If it fails, the loop is skipped and TDevices
            // keeps what the caller passed.
            Error = FT_ListDevices(pDeviceCount, null, FT_LIST_NUMBER_ONLY);
            if (Error == FT_OK)
            {
                // With zero devices TDevices is also left untouched and 0 is returned.
                if (DeviceCount != 0)
                {
                    for (uint i = 0; i < DeviceCount; i++)
                    {
                        // Fresh buffers for every index are required because the serial array
                        // itself is pushed into the result. Reusing one array would make every
                        // entry show the last serial.
                        Byte[] BufferD = new Byte[64];            //najwazniejszy
                        Byte[] BufferSerialNumberArray = new Byte[64];

                        fixed (byte* pBufferD = BufferD)
                        {
                            fixed (byte* pBufferSerialNumberArray = BufferSerialNumberArray)
                            {

                                // Both strings are fetched by index without opening the device;
                                // each call has its own status so the check below can require
                                // both.
                                Error = FT_ListDevices(i, pBufferSerialNumberArray, FT_LIST_BY_INDEX|FT_OPEN_BY_SERIAL_NUMBER);
                                Error2 = FT_ListDevices(i, pBufferD, FT_LIST_BY_INDEX | FT_OPEN_BY_DESCRIPTION);

                                System.Text.Encoding enc = System.Text.Encoding.ASCII;

                                // The whole 64-byte buffer is decoded as ASCII before it is
                                // compared with the accepted descriptions.
                                String s = enc.GetString(BufferD);
                                // Reduces to: both list calls returned FT_OK, and the description
                                // equals either the first or the second accepted string.
                                if (!((Error != FT_OK) || (Error2 != FT_OK) || (string.Compare(s, "MiveViaUSB Card") != 0)) || (Error == FT_OK && Error2 == FT_OK && string.Compare(s, "MiveViaUSB Card v2") == 0))
                                {
                                    UInt32 FTHandle = 0;
                                    // Opens by the serial just listed, using the still-pinned
                                    // pointer, so the handle belongs to this index's device.
                                    Error = FT_OpenEx(pBufferSerialNumberArray, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);        //FT_OPEN_BY_SERIAL_NUMBER
                                    if (Error == FT_OK)
                                    {
                                        // The second accepted description gets divisor 13 through
                                        // ConnectionSettings2; every other accepted device gets
                                        // ConnectionSettings.
                                        if(string.Compare(s, "MiveViaUSB Card v2") == 0) Error = ConnectionSettings2((int)FTHandle);
                                        else Error = ConnectionSettings((int)FTHandle);
                                        if (Error == FT_OK)
                                        {
                                            Error = Authorisation(FTHandle);
                                            if (Error == FT_OK)
                                            {
                                                // Only devices that pass configuration and the
                                                // handshake are collected; their serial buffer is
                                                // the result entry.
                                                lista.Push(BufferSerialNumberArray);
                                            }
                                            else
                                            {
                                                WriteToLog("FindDevices: Błąd autoryzacji", Error.ToString());
                                            }
                                        }
                                        else
                                        {
                                            WriteToLog("FindDevices: Błąd ustawiania parametrów transmisji", Error.ToString());
                                        }
                                        // Closed on every path after a successful open, whether
                                        // configuration or authorisation worked or not.
                                        FT_Close(FTHandle);
                                    }
                                    else
                                    {
                                        WriteToLog("FindDevices: błąd połączenia FT_OpenEx", Error.ToString());
                                    }
                                }
                                else
                                {
                                    // Also reached when both list calls succeeded but the
                                    // description did not match, so the logged number can then be
                                    // 0.
                                    WriteToLog("FindDevices: Brak podpisów FTDI", Error.ToString());
                                }

                            }
                        }
                    }
                    // The accepted count replaces the enumerated count. For example, three devices
                    // listed with two passing gives a result array of two and a return value of 2.
                    DeviceCount = (uint)lista.Count();
                    TDevices = new byte[DeviceCount][];
                    for (int i = 0; i < DeviceCount; i++)
                    {
                        TDevices[i] = lista.Pop();

                    }
                }
            }
            // Error holds the status of the last step for the last index, or of the count call. So
            // a failure on the final device is logged even when earlier devices were added, and
            // earlier failures are hidden when a later device succeeds.
            if (Error != FT_OK)
            {                
                WriteToLog("FindDevices: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            
            return (int)DeviceCount;
        }

        /// <summary>
        /// Checks an open handle by repeating the handshake. Returns true only on FT_OK; otherwise
        /// the status stays in Error and is logged.
        /// </summary>
        public bool ConnectionTest(int FTHandle, ref UInt32 Error)
        {
            Error = Authorisation((UInt32)FTHandle);
            if (Error == FT_OK)
            {
                return true;
            }
            else
            {
                
                WriteToLog("ConnectionTest: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
                return false;
            }            
        }

        /// <summary>
        /// Opens the device whose serial bytes are given, usually an entry from FindDevices, and
        /// reads its description to choose ConnectionSettings or ConnectionSettings2. Returns the
        /// driver handle as an int for the other calls, or -1 when the open fails. The handle is
        /// returned even when configuration fails; that status is left in Error without being
        /// logged. No handshake is made here, ConnectionTest does that.
        /// </summary>
        public unsafe int OpenDevices(ref byte[] sSerialNumber, ref UInt32 Error)
        {
            UInt32 FTHandle = 0;
            // The driver reads the serial as a zero-terminated string. The 64-byte zero-filled
            // buffers from FindDevices meet that.
            fixed (byte* psSerialNumber = sSerialNumber)
            {
                Error = FT_OpenEx(psSerialNumber, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);
            }
            if (Error == FT_OK)
            {
                UInt32 lpdwType = 0;
                UInt32 lpdwID = 0;

                Byte[] Bl1 = new Byte[64];
                Byte[] Bl2 = new Byte[64];

                fixed (byte* pBl1 = Bl1)
                {
                    fixed (byte* pBl2 = Bl2)
                    {
                        // The serial goes into Bl2 and the description into Bl1. This call's
                        // status is overwritten by the configuration result below.
                        Error = FT_GetDeviceInfo(FTHandle, ref lpdwType, ref lpdwID, pBl2, pBl1, null);
                    }
                }

                System.Text.Encoding enc = System.Text.Encoding.ASCII;
                String odczyt = enc.GetString(Bl1);

                // Any description other than the second accepted string, including a buffer left
                // zero-filled, falls back to ConnectionSettings.
                if (string.Compare(odczyt, "MiveViaUSB Card v2") == 0) Error = ConnectionSettings2((int)FTHandle);
                else Error = ConnectionSettings((int)FTHandle);

                // The UInt32 handle is cast to int; every public method casts it back to UInt32
                // before passing it to the driver.
                return (int)FTHandle;
            }
            else
            {
                
                WriteToLog("OpenDevices: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
                return -1;
            }
        }

        /// <summary>
        /// Closes the handle with the driver and logs a nonzero status. The handle should not be
        /// passed to any method afterwards.
        /// </summary>
        public void CloseDevice(Int32 FTHandle, ref UInt32 Error)
        {
            Error = FT_Close((UInt32)FTHandle);
            if (Error != FT_OK)
            {
                
                WriteToLog("CloseDevice: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }
        #endregion
        #region SHUTTER

        /// <summary>
        /// Sends Data as the first argument byte with WriteAllDigitalCommand and repeats the full
        /// Write exchange up to CIterationI times until it is acknowledged. This retry-then-log
        /// shape is shared by every set-style method below: Error ends as the last Write status,
        /// and only a final failure is logged.
        /// </summary>
        public void WriteAllDigital(int FTHandle, byte Data, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, WriteAllDigitalCommand, Data, 0);
                i--;
            } while((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("WriteAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        public void ClearDigitalChannel(int FTHandle, byte Channel, ref UInt32 Error)
        {            
            int i = CIterationI;
            // Callers number channels from 1 and the wire from 0, so channel 1 is sent as 0.
            // Channel 0 wraps to 255 because byte arithmetic is unchecked by default.
            Channel--;
            do
            {
                Error = Write((UInt32)FTHandle, ClearDigitalChannelCommand, Channel, 0);

                i--;
            } while ((Error != FT_OK) && (i > 0));
            
            if (Error != FT_OK)
            {                
                WriteToLog("ClearDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends ClearAllDigitalCommand with no arguments. The retries and logging follow
        /// WriteAllDigital.
        /// </summary>
        public void ClearAllDigital(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ClearAllDigitalCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ClearAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        public void SetDigitalChannel(int FTHandle, byte Channel, ref UInt32 Error)
        {
            int i = CIterationI;
            // Same 1-based to 0-based shift as ClearDigitalChannel before the channel is sent.
            Channel--;
            do
            {
                Error = Write((UInt32)FTHandle, SetDigitalChannelCommand, Channel, 0);
                i--;
            } while ((Error != FT_OK)&&(i>0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends SetAllDigitalCommand with zero arguments.
        /// </summary>
        public void SetAllDigital(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetAllDigitalCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetAllDigital: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns false only when an intact reply arrives with first byte 0. Any other byte
        /// returns true, and so do exhausted retries, so only Error tells whether the state was
        /// actually read. A zero reply returns at once, skipping the error log.
        /// </summary>
        public bool ReadDigitalChannel(int FTHandle, byte Channel, ref UInt32 Error)            //bool poziom aktywny
        {
            byte[] cbufin = new byte[2];
            int i = CIterationI;
            // The channel is shifted to 0-based as in the set and clear methods.
            Channel--;
            do
            {
                Error = Write((UInt32)FTHandle, ReadDigitalChannelCommand, Channel, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        if (cbufin[0] == 0)
                        {
                            return false;
                        }
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadDigitalChannel: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return true;
        }

        /// <summary>
        /// Builds a 40-bit value from reply bytes 0 to 4 with byte 0 least significant; byte 5 is
        /// the checksum. For example, 01 02 03 04 05 gives 0x0504030201. The result is only
        /// assigned on success, which also ends the loop, so a final failure returns 0.
        /// </summary>
        public UInt64 ReadAllDigitalExt(int FTHandle, ref UInt32 Error)          
        {
            byte[] cbufin = new byte[6];
            UInt64 ret = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadAllDigitalExtCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        // Byte 4 is widened to UInt64 before the shift, because shifting an int by
                        // 32 shifts by 0 (the count is masked to five bits) and would add the byte
                        // unshifted.
                        ret = ((UInt64)cbufin[4]) << 32;
                        ret = ret + (UInt64)(((UInt64)cbufin[3]) << 24);
                        ret = ret + (UInt32)(((UInt32)cbufin[2]) << 16);
                        ret = ret + (UInt16)(((UInt16)cbufin[1]) << 8);
                        ret = ret + (Byte)cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadAllDigitalExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return ret;
        }

        #endregion
        #region COUNTER

        public void ResetCounter(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ResetCounterCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("ResetCounter: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Decodes a signed 16-bit value, low byte first, from a three-byte reply. For example, 34
        /// 12 gives 4660. FF FF gives -1, because the high-byte step casts 0xFF00 to Int16 (-256)
        /// before 255 is added. Returns 0 when all attempts fail.
        /// </summary>
        public Int16 ReadCounter(int FTHandle, ref UInt32 Error)
        {
            byte[] input = new byte[3];
            Int16 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadCounterCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        // The intermediate cast to Int16 is what makes a high byte of 0x80 or more
                        // come out negative.
                        odczyt = (Int16)(input[1] << 8);
                        odczyt = (Int16)(odczyt + input[0]);
                    }

                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounter: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        #endregion
        #region ANALOG

        /// <summary>
        /// Splits the 16-bit Step into two argument bytes, low first. For example, 1000 = 0x03E8 is
        /// sent as E8 03.
        /// </summary>
        public void CCWRotation(int FTHandle, ushort Step, ref UInt32 Error)
        {
            byte LSB = (byte)(Step);
            byte MSB = (byte)(Step >> 8);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, CCWRotationCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("CCWRotation: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same byte split as CCWRotation, sent with CWRotationCommand.
        /// </summary>
        public void CWRotation(int FTHandle, ushort Step, ref UInt32 Error)
        {
            byte LSB = (byte)(Step);
            byte MSB = (byte)(Step >> 8);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, CWRotationCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("CWRotation: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same signed 16-bit decoding as ReadCounter, requested with code 0x19. Values above 32767
        /// come back negative.
        /// </summary>
        public Int16 ReadCounterMax(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadCounterMaxCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounterMax: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same decoding as ReadCounterMax, requested with code 0x1a.
        /// </summary>
        public Int16 ReadCounterMin(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadCounterMinCommand, 0, 0);
                if (Error == FT_OK)
                {

                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }

                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadCounterMin: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        #endregion
        #region OTHER

        /// <summary>
        /// Returns the class constant only, without touching any device.
        /// </summary>
        public double ReadVersionDll()
        {
            return CVersion;
        }

        /// <summary>
        /// Maps the reply byte b to (b - 1) / 10 + 1. So 14 gives 2.3 and 11 gives 2.0, while 0
        /// gives 0.9 because the subtraction happens in int. Returns 0 when no valid reply arrives.
        /// </summary>
        public double ReadVersionFirmware(int FTHandle, ref UInt32 Error)
        {
            double wersja = 0;
            byte[] input = new byte[2];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadVersionFirmwareCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        wersja = Convert.ToDouble(input[0] - 1) / 10 + 1;
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadVersionFirmware: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return wersja;

        }

        /// <summary>
        /// The reply is four float bytes plus a checksum. BitConverter.ToSingle reads bytes 0 to 3
        /// in the host byte order, which is little-endian on the usual Windows targets, so the
        /// device must send them in that order. Returns 0 after failed attempts.
        /// </summary>
        public float READHUM(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READHUMCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READHUM: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }

            return odczyt;
        }

        /// <summary>
        /// Same five-byte float reply and decoding as READHUM, requested with READTEMPHUMCommand.
        /// </summary>
        public float READTEMPHUM(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READTEMPHUMCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READTEMPHUM: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }

            return odczyt;

        }

        /// <summary>
        /// Same float reply handling as READHUM, requested with READANALOG1Command.
        /// </summary>
        public float READANALOG1(int FTHandle, ref UInt32 Error)
        {

            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READANALOG1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READANALOG1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;

        }

        /// <summary>
        /// Same float reply handling as READHUM, requested with READANALOG2Command.
        /// </summary>
        public float READANALOG2(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READANALOG2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READANALOG2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same boolean rule as ReadDigitalChannel: false only for an intact zero reply, true for
        /// any other byte and for exhausted retries.
        /// </summary>
        public bool READ230(int FTHandle, ref UInt32 Error)
        {
            byte[] input = new byte[2];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READ230Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        if (input[0] == 0)
                        {
                            return false;
                        }
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READ230: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }

            return true;
        }

        /// <summary>
        /// Sends EAUTOCLOSECommand with no arguments and only the acknowledgement checked; the
        /// state can be read back with GAUTOCLOSE.
        /// </summary>
        public void EAUTOCLOSE(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, EAUTOCLOSECommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            {                
                WriteToLog("EAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Counterpart of EAUTOCLOSE, sent with DAUTOCLOSECommand.
        /// </summary>
        public void DAUTOCLOSE(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, DAUTOCLOSECommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("DAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Reads a one-byte flag with the same rule as READ230, so a communication failure also
        /// yields true.
        /// </summary>
        public bool GAUTOCLOSE(int FTHandle, ref UInt32 Error)
        {
            byte[] input = new byte[2];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GAUTOCLOSECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        if (input[0] == 0)
                        {
                            return false;
                        }
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("GAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return true;
        }

        /// <summary>
        /// Sends EPOSSAVECommand with no arguments; GPOSSAVE reads the resulting flag.
        /// </summary>
        public void EPOSSAVE(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, EPOSSAVECommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("EPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Counterpart of EPOSSAVE with DPOSSAVECommand.
        /// </summary>
        public void DPOSSAVE(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, DPOSSAVECommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("DPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Flag read with the same false-only-on-zero rule as the other boolean getters.
        /// </summary>
        public bool GPOSSAVE(int FTHandle, ref UInt32 Error)
        {
            byte[] input = new byte[2];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GPOSSAVECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        if (input[0] == 0)
                        {
                            return false;
                        }
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("GPOSSAVE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }

            return true;
        }

        #endregion

        #region EXTENTION

        /// <summary>
        /// Reads a five-byte reply whose first four bytes hold a signed 32-bit value in host byte
        /// order. For example, A0 86 01 00 gives 100000. Returns 0 when every attempt fails.
        /// </summary>
        public Int32 ReadCounterExt(int FTHandle, ref UInt32 Error)
        {
            byte[] input = new byte[5];
            Int32 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadCounterCommandExt, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(input, 0);
                    }

                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounterExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends ResetCounterCommandExt with zero arguments.
        /// </summary>
        public void ResetCounterExt(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ResetCounterCommandExt, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ResetCounterExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Splits Min into four bytes and sends them as two frames, low half first. For example,
        /// 100000 = 0x000186A0 goes as A0 86, then 01 00. Negative values send their
        /// two's-complement bytes, so -1 goes as FF FF, FF FF.
        /// </summary>
        public void SetCounterMinExt(int FTHandle, Int32 Min, ref UInt32 Error)
        {
            byte LSB = (byte)(Min);
            byte LMSB = (byte)(Min >> 8);
            byte HLSB = (byte)(Min >> 16);
            byte MSB = (byte)(Min >> 24);
            int i = CIterationI;
            do
            {
                
                Error = Write((UInt32)FTHandle, SETCOUNTERMINEXTCommand1, LSB, LMSB);
                // OR-ing keeps Error nonzero if either frame failed, but a combined value such as
                // 31 | 32 = 63 matches neither code. Each retry resends both frames, even when the
                // first one succeeded.
                Error = Error | Write((UInt32)FTHandle, SETCOUNTERMINEXTCommand2, HLSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetCounterMinExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Reads the 32-bit minimum back with the same decoding as ReadCounterExt.
        /// </summary>
        public Int32 ReadCounterMinExt(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[5];
            Int32 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETCOUNTERMINEXTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(cbufin, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounterMinExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same two-frame split as SetCounterMinExt, with the max command pair.
        /// </summary>
        public void SetCounterMaxExt(int FTHandle, Int32 Max, ref UInt32 Error)
        {

            byte LSB = (byte)(Max);
            byte LMSB = (byte)(Max >> 8);
            byte HLSB = (byte)(Max >> 16);
            byte MSB = (byte)(Max >> 24);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETCOUNTERMAXEXTCommand1, LSB, LMSB);
                // Errors from both frames are combined by OR exactly as in SetCounterMinExt.
                Error = Error | Write((UInt32)FTHandle, SETCOUNTERMAXEXTCommand2, HLSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetCounterMaxExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Reads the 32-bit maximum back with the same decoding as ReadCounterExt.
        /// </summary>
        public Int32 ReadCounterMaxExt(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[5];
            Int32 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETCOUNTERMAXEXTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(cbufin, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounterMaxExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Splits the 16-bit time into two argument bytes, low first; for example, 300 = 0x012C
        /// goes as 2C 01.
        /// </summary>
        public void SetCounterDebounceTimeExt(int FTHandle, UInt16 DebounceTime, ref UInt32 Error)
        {
            byte LSB = (byte)(DebounceTime);
            byte MSB = (byte)(DebounceTime >> 8);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETCOUNTERDEBOUNCETIMEEXTCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetCounterDebounceTimeExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Decodes an unsigned 16-bit value, so FF FF reads as 65535, unlike the signed getters.
        /// Returns 0 on failure.
        /// </summary>
        public UInt16 ReadCounterDebounceTimeExt(int FTHandle, ref UInt32 Error)
        {            
            UInt16 odczyt = 0;
            byte[] data = new byte[3];
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetCounterDebounceTimeExtCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref data);
                    if (Error == FT_OK)
                    {
                        odczyt = (UInt16)(data[1] << 8);
                        odczyt = (UInt16)(odczyt + data[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadCounterDebounceTimeExt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same 32-bit decoding as ReadCounterExt, requested with ReadRotaryCounter1Command.
        /// </summary>
        public Int32 ReadRotaryCounter1(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[5];
            Int32 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadRotaryCounter1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(cbufin, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadRotaryCounter1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same 32-bit decoding as ReadCounterExt, requested with ReadRotaryCounter2Command.
        /// </summary>
        public Int32 ReadRotaryCounter2(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[5];
            Int32 odczyt = 0;
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadRotaryCounter2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(cbufin, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ReadRotaryCounter2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends ResetRotaryCounter1Command with zero arguments.
        /// </summary>
        public void ResetRotaryCounter1(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ResetRotaryCounter1Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ResetRotaryCounter1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends ResetRotaryCounter2Command with zero arguments.
        /// </summary>
        public void ResetRotaryCounter2(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ResetRotaryCounter2Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("ResetRotaryCounter2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends RotaryAutoOpen1Command with no arguments and checks only the acknowledgement.
        /// </summary>
        public void RotaryAutoOpen1(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, RotaryAutoOpen1Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("RotaryAutoOpen1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends RotaryAutoOpen2Command with no arguments.
        /// </summary>
        public void RotaryAutoOpen2(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, RotaryAutoOpen2Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("RotaryAutoOpen2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends RotaryAutoClose1Command with no arguments.
        /// </summary>
        public void RotaryAutoClose1(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, RotaryAutoClose1Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("RotaryAutoClose1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends RotaryAutoClose2Command with no arguments.
        /// </summary>
        public void RotaryAutoClose2(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, RotaryAutoClose2Command, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("RotaryAutoClose2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends GoHomeCommand with zero arguments. Success means only that the command was
        /// acknowledged, not that any motion has finished.
        /// </summary>
        public void GoHome(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GoHomeCommand, 0, 0);
                i--;
            } while ((Error != FT_OK)&&(i>0));
            if (Error != FT_OK)
            {                
                WriteToLog("GoHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Goes through the same drain, send and acknowledge sequence as every other command.
        /// ClearQueue and retries therefore run before the frame leaves.
        /// </summary>
        public void Stop(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, StopCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("Stop: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Cycles the USB port through the driver. After a port cycle the device re-enumerates, so
        /// the handle should be closed and the device reopened with OpenDevices. Runs once with no
        /// retry.
        /// </summary>
        public void FtReset(int FTHandle, ref UInt32 Error)
        {
            Error = FT_CyclePort((UInt32)FTHandle);
            if (Error != FT_OK)
            {                
                WriteToLog("FtReset: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same five-byte float reply handling as READHUM, requested with READMAINANALOG1Command.
        /// </summary>
        public float ReadMainAnalog1(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READMAINANALOG1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READMAINANALOG1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same five-byte float reply handling as READHUM, requested with READMAINANALOG2Command.
        /// </summary>
        public float ReadMainAnalog2(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READMAINANALOG2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READMAINANALOG2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Float reply decoded as in READHUM, requested with READPRESSURECommand.
        /// </summary>
        public float ReadPressure(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READPRESSURECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {               
                WriteToLog("READPRESSURE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Float reply decoded as in READHUM, requested with READTEMPINCommand.
        /// </summary>
        public float ReadTempIn(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READTEMPINCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("READTEMPIN: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Float reply decoded as in READHUM, requested with READTEMPOUTCommand.
        /// </summary>
        public float ReadTempOut(int FTHandle, ref UInt32 Error)
        {
            float odczyt = 0;
            byte[] input = new byte[5];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, READTEMPOUTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToSingle(input, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK) 
            { 
                
                WriteToLog("READTEMPOUT: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends STANDBYOFFCommand with zero arguments; GetPowerState reads the resulting state
        /// byte.
        /// </summary>
        public void StandByOff(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, STANDBYOFFCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("STANDBYOFF: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends STANDBYONCommand with zero arguments.
        /// </summary>
        public void StandByOn(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, STANDBYONCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("STANDBYON: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the first reply byte unchanged, or 0 when every attempt fails, so 0 alone does
        /// not tell a state from a failure.
        /// </summary>
        public byte GetPowerState(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte data = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GPOWERSTATECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        data = (byte)cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK)
            {                
                WriteToLog("GPOWERSTATE: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }

            return data;
        }

        /// <summary>
        /// Splits the unsigned 32-bit value into two frames like SetCounterMaxExt; 4000 =
        /// 0x00000FA0 goes as A0 0F, then 00 00. Errors of both frames are ORed.
        /// </summary>
        public void SetImpPerTurn(int FTHandle, UInt32 Max, ref UInt32 Error)
        {
            byte LSB = (byte)(Max);
            byte LMSB = (byte)(Max >> 8);
            byte HLSB = (byte)(Max >> 16);
            byte MSB = (byte)(Max >> 24);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETIMPPERTURN1Command, LSB, LMSB);
                Error = Error | Write((UInt32)FTHandle, SETIMPPERTURN2Command, HLSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SETIMPPERTURN: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Decodes the value as a signed Int32, so a setting above 2147483647 made with
        /// SetImpPerTurn reads back negative.
        /// </summary>
        public Int32 GetImpPerTurn(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[5];
            Int32 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETIMPPERTURNCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = BitConverter.ToInt32(cbufin, 0);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetImpPerTurn: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends UPDATEFIRMWARECommand once it is acknowledged, with no further exchange in this
        /// method.
        /// </summary>
        public void UpdateFirmware(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, UPDATEFIRMWARECommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("UpdateFirmware: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends UPDATEROTARYFIRMWARESERIALCommand and checks only the acknowledgement.
        /// </summary>
        public void UpdateRotaryFirmwareSerial(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, UPDATEROTARYFIRMWARESERIALCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("UPDATEROTARYFIRMWARESERIAL: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends UPDATEROTARYFIRMWARERFCommand and checks only the acknowledgement.
        /// </summary>
        public void UpdateRotaryFirmwareRF(int FTHandle, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, UPDATEROTARYFIRMWARERFCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("UPDATEROTARYFIRMWARERF: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the raw first reply byte, or 0 after failed attempts.
        /// </summary>
        public byte ReadLinkStrength(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadLinkStrengthCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadLinkStrength Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends the voltage in tenths as a 16-bit value. 12.5 becomes 125, sent as 7D 00, and the
        /// cast truncates, so 12.34 becomes 123. Input of 50 or more is forced to 500 and negative
        /// input to 0, giving a wire range of 0 to 500.
        /// </summary>
        public void SetLowVoltageMain(int FTHandle, float voltage, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(voltage * 10);
            if (voltage >= 50) { upper_lower = 500; }
            if (voltage < 0) { upper_lower = 0; }

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetLowVoltageMainCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetLowVoltageMain: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same tenths encoding and 0 to 500 clamp as SetLowVoltageMain, sent with
        /// SetLowVoltageRotaryCommand.
        /// </summary>
        public void SetLowVoltageRotary(int FTHandle, float voltage, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(voltage * 10);
            if (voltage >= 50) { upper_lower = 500; }
            if (voltage < 0) { upper_lower = 0; }

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetLowVoltageRotaryCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetLowVoltageRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Decodes a signed 16-bit value and divides it by 10, so a reply of 7D 00 gives 12.5. A
        /// failed read returns 0.
        /// </summary>
        public float GetLowVoltageMain(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetLowVoltageMainCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetLowVoltageMain: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 10;
        }

        /// <summary>
        /// Same tenths decoding as GetLowVoltageMain for the rotary threshold.
        /// </summary>
        public float GetLowVoltageRotary(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetLowVoltageRotaryCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetLowVoltageRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 10;
        }

        /// <summary>
        /// Sends the signed value low byte first; 500 = 0x01F4 goes as F4 01, and -1 goes as FF FF.
        /// </summary>
        public void SetHomeSensorPosition(int FTHandle, Int16 data, ref UInt32 Error)
        {
            byte LSB = (byte)(data);
            byte MSB = (byte)(data >> 8);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetHomeSensorPositionCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetHomeSensorPosition: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Reverses SetHomeSensorPosition with the signed decoding used by ReadCounter, so FF FF
        /// reads as -1.
        /// </summary>
        public Int16 GetHomeSensorPosition(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetHomeSensorPositionCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetHomeSensorPosition: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Decodes an unsigned 16-bit value, low byte first, from a three-byte reply; returns 0 on
        /// failure.
        /// </summary>
        public UInt16 ReadStartCnt(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            UInt16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadStartCntCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (UInt16)(cbufin[1] << 8);
                        odczyt = (UInt16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadStartCnt: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Boolean getter with the same rule as ReadDigitalChannel: false only for an intact zero
        /// reply.
        /// </summary>
        public bool Ready(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadyCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        if (cbufin[0] == 0)
                        {
                            return false;
                        }
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("Ready: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return true;
        }

        /// <summary>
        /// Multiplies the single reply byte by 100, so 15 gives 1500 and the largest possible
        /// result is 25500. The two-byte reply is one data byte plus checksum.
        /// </summary>
        public UInt16 ReadStopTime(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
           UInt16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetStopTimeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (UInt16)(cbufin[0] * 100);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));

            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadStopTime Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Divides the value by 100 with truncation, so 1500 becomes 15 and 150 becomes 1. Anything
        /// above 25500 becomes 255, and 25500 itself also gives 255. ReadStopTime multiplies back,
        /// so only multiples of 100 survive a round trip.
        /// </summary>
        public void SetStopTime(int FTHandle, UInt32 data, ref UInt32 Error)
        {
            if (data > 25500) { data = 255; }
            else { data = data / 100; }

            byte LSB = (byte)(data);
            // Both argument bytes carry the same scaled value.
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetStopTimeCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetStopTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Splits the 16-bit debounce time low byte first, as SetCounterDebounceTimeExt does, with
        /// the inputs command.
        /// </summary>
        public void SetDebounceTimeInputs(int FTHandle, UInt16 DebounceTime, ref UInt32 Error)
        {
            byte LSB = (byte)(DebounceTime);
            byte MSB = (byte)(DebounceTime >> 8);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetDebounceTimeInputsCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetDebounceTimeInputs: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }
        /// <summary>
        /// Unsigned 16-bit decoding as in ReadCounterDebounceTimeExt; FF FF reads as 65535.
        /// </summary>
        public UInt16 ReadDebounceTimeInputs(int FTHandle, ref UInt32 Error)
        {
            UInt16 odczyt = 0;            
            byte[] cbufin = new byte[3];
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadDebounceTimeInputsCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (UInt16)(cbufin[1] << 8);
                        odczyt = (UInt16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadDebounceTimeInputs: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Sends FindHomeCommand with zero arguments; only the acknowledgement is checked.
        /// </summary>
        public void FindHome(int FTHandle, ref UInt32 Error)
        {
             int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, FindHomeCommand, 0, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("FindHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// The single byte is copied into both argument slots of the frame.
        /// </summary>
        public void NegHomeSensorActiveState(int FTHandle, byte data, ref UInt32 Error)
        {
            byte LSB = (byte)(data);
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, NegHomeSensorActiveStateCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("NegHomeSensorActiveState: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// The single byte is copied into both argument slots, as in NegHomeSensorActiveState.
        /// </summary>
        public void PowerOnlyAtHome(int FTHandle, byte data, ref UInt32 Error)
        {
            byte LSB = (byte)(data);
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, PowerOnlyAtHomeCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("PowerOnlyAtHome: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Clamps the count to 255 before narrowing, so 300 is sent as 255 rather than wrapping to
        /// 44. The byte is then copied into both argument slots.
        /// </summary>
        public void SetAutoCloseEvents(int FTHandle, UInt32 data, ref UInt32 Error)
        {
            if (data > 255) { data = 255; }

            byte LSB = (byte)(data);
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetAutoCloseEventsCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetAutoCloseEvents: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the raw first reply byte, or 0 when every attempt fails.
        /// </summary>
        public byte GetAutoCloseEvents(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetAutoCloseEventsCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetAutoCloseEvents: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same clamp to 255 and duplicated argument byte as SetAutoCloseEvents.
        /// </summary>
        public void SetAutoCloseTime(int FTHandle, UInt32 data, ref UInt32 Error)
        {
            if (data > 255) { data = 255; }

            byte LSB = (byte)(data);
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetAutoCloseTimeCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetAutoCloseTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the raw first reply byte, or 0 when every attempt fails.
        /// </summary>
        public byte GetAutoCloseTime(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetAutoCloseTimeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetAutoCloseTime: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// The value is clamped to 255, then the byte is copied into both argument slots.
        /// </summary>
        public void SetShutterConfig(int FTHandle, UInt32 data, ref UInt32 Error)
        {
            if (data > 255) { data = 255; }
            byte LSB = (byte)(data);
            byte MSB = (byte)(data);
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SetShutterConfigCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetShutterConfig: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the raw configuration byte, or 0 when every attempt fails.
        /// </summary>
        public byte GetShutterConfig(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GetShutterConfigCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetShutterConfig: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Same (b - 1) / 10 + 1 mapping as ReadVersionFirmware, applied to the rotary reply byte.
        /// </summary>
        public double ReadVersionFirmwareRotary(int FTHandle, ref UInt32 Error)
        {
            double wersja = 0;
            byte[] input = new byte[2];

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadVersionFirmwareRotaryCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref input);
                    if (Error == FT_OK)
                    {
                        wersja = Convert.ToDouble(input[0] - 1) / 10 + 1;
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadVersionFirmwareRotary: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return wersja;
        }

        /// <summary>
        /// Returns the raw mode byte, or 0 when every attempt fails.
        /// </summary>
        public byte ReadCommunicationMode(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, ReadCommunicationModeCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("ReadCommunicationMode Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// The mode goes in the first argument byte and the second is 0.
        /// </summary>
        public void WriteCommunicationMode(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, WriteCommunicationModeCommand, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog(" WriteCommunicationMode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends the mode byte as the first argument with a zero second byte. The out1 and out2
        /// setters and the Therm2 and Therm3 copies use the same layout.
        /// </summary>
        public void SetTherm1mode(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM1MODECommand, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm1mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout as SetTherm1mode, with SETTHERM1OUT1Command.
        /// </summary>
        public void SetTherm1out1(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM1OUT1Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog(" SetTherm1out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout as SetTherm1mode, with SETTHERM1OUT2Command.
        /// </summary>
        public void SetTherm1out2(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM1OUT2Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm1out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Sends the value in signed hundredths, low byte first. 21.5 becomes 2150 = 0x0866 and is
        /// sent as 66 08, while -5.25 becomes -525 and is sent as F3 FD. The cast truncates, and
        /// there is no clamp, so inputs must stay within about -327.68 to 327.67.
        /// </summary>
        public void SetTherm1Hist(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM1HISTCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm1Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same hundredths encoding and range limit as SetTherm1Hist, sent with
        /// SETTHERM1VALCommand.
        /// </summary>
        public void SetTherm1Val(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM1VALCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm1Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Returns the raw mode byte, or 0 when every attempt fails.
        /// </summary>
        public byte GetTherm1mode(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM1MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm1mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Returns the raw first reply byte, or 0 on failure.
        /// </summary>
        public byte GetTherm1out1(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM1OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm1out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Returns the raw first reply byte, or 0 on failure.
        /// </summary>
        public byte GetTherm1out2(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM1OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm1out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Reverses the hundredths encoding. F3 FD gives (Int16)0xFD00 = -768, plus 0xF3 = 243
        /// gives -525, and that divided by 100 is -5.25. A failed read returns 0.
        /// </summary>
        public float GetTherm1Hist(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM1HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm1Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        /// <summary>
        /// Same signed hundredths decoding as GetTherm1Hist.
        /// </summary>
        public float GetTherm1Val(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM1VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm1Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        /// <summary>
        /// Same layout as SetTherm1mode for the second block.
        /// </summary>
        public void SetTherm2mode(int FTHandle, byte mode, ref UInt32 Error)
        {
           int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM2MODECommand, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetTherm2mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout, with SETTHERM2OUT1Command.
        /// </summary>
        public void SetTherm2out1(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM2OUT1Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog(" SetTherm2out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout, with SETTHERM2OUT2Command.
        /// </summary>
        public void SetTherm2out2(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM2OUT2Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm2out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same hundredths encoding and range limit as SetTherm1Hist for the second block.
        /// </summary>
        public void SetTherm2Hist(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM2HISTCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm2Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same hundredths encoding as SetTherm1Val for the second block.
        /// </summary>
        public void SetTherm2Val(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM2VALCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm2Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Raw mode byte for the second block, or 0 on failure.
        /// </summary>
        public byte GetTherm2mode(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM2MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm2mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Raw byte reply for the second block, or 0 on failure.
        /// </summary>
        public byte GetTherm2out1(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM2OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm2out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Raw byte reply for the second block, or 0 on failure.
        /// </summary>
        public byte GetTherm2out2(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM2OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm2out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Signed hundredths decoding as in GetTherm1Hist.
        /// </summary>
        public float GetTherm2Hist(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM2HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm2Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        /// <summary>
        /// Signed hundredths decoding as in GetTherm1Val.
        /// </summary>
        public float GetTherm2Val(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM2VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm2Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        /// <summary>
        /// Same layout as SetTherm1mode for the third block.
        /// </summary>
        public void SetTherm3mode(int FTHandle, byte mode, ref UInt32 Error)
        {
             int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM3MODECommand, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetTherm3mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout, with SETTHERM3OUT1Command.
        /// </summary>
        public void SetTherm3out1(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM3OUT1Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog(" SetTherm3out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same one-byte layout, with SETTHERM3OUT2Command.
        /// </summary>
        public void SetTherm3out2(int FTHandle, byte mode, ref UInt32 Error)
        {
            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM3OUT2Command, mode, 0);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("SetTherm3out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same hundredths encoding and range limit as SetTherm1Hist for the third block.
        /// </summary>
        public void SetTherm3Hist(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM3HISTCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm3Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Same hundredths encoding as SetTherm1Val for the third block.
        /// </summary>
        public void SetTherm3Val(int FTHandle, float data, ref UInt32 Error)
        {
            byte LSB, MSB;

            Int16 upper_lower = (Int16)(data * 100);

            LSB = (byte)(upper_lower);
            MSB = (byte)(upper_lower >> 8);

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, SETTHERM3VALCommand, LSB, MSB);
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("SetTherm3Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
        }

        /// <summary>
        /// Raw mode byte for the third block, or 0 on failure.
        /// </summary>
        public byte GetTherm3mode(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM3MODECommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm3mode: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Raw byte reply for the third block, or 0 on failure.
        /// </summary>
        public byte GetTherm3out1(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM3OUT1Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm3out1: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Raw byte reply for the third block, or 0 on failure.
        /// </summary>
        public byte GetTherm3out2(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[2];
            byte odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM3OUT2Command, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = cbufin[0];
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK)
            {                
                WriteToLog("GetTherm3out2: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return odczyt;
        }

        /// <summary>
        /// Signed hundredths decoding as in GetTherm1Hist.
        /// </summary>
        public float GetTherm3Hist(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM3HISTCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm3Hist: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        /// <summary>
        /// Signed hundredths decoding as in GetTherm1Val; the result is the 16-bit reply divided by
        /// 100.
        /// </summary>
        public float GetTherm3Val(int FTHandle, ref UInt32 Error)
        {
            byte[] cbufin = new byte[3];
            Int16 odczyt = 0;

            int i = CIterationI;
            do
            {
                Error = Write((UInt32)FTHandle, GETTHERM3VALCommand, 0, 0);
                if (Error == FT_OK)
                {
                    Error = Read((UInt32)FTHandle, ref cbufin);
                    if (Error == FT_OK)
                    {
                        odczyt = (Int16)(cbufin[1] << 8);
                        odczyt = (Int16)(odczyt + cbufin[0]);
                    }
                }
                i--;
            } while ((Error != FT_OK) && (i > 0));
            if (Error != FT_OK) 
            { 
                
                WriteToLog("GetTherm3Val: Wystąpił błąd numer: " + Error.ToString(), Error.ToString()); 
            }
            return (float)odczyt / 100;
        }

        #endregion

        #endregion

        #region USTAWIENIA FUNKCJI

        /// <summary>
        /// Message of the most recent logged failure. Successful calls never clear it, and it is
        /// shared by every handle used through this instance.
        /// </summary>
        public string ErrorInfo { get { return m_error_info; } set { m_error_info = value; } }
        /// <summary>
        /// Status of the most recent logged failure as a decimal string, updated together with
        /// ErrorInfo.
        /// </summary>
        public string ErrorNum { get { return m_error_num; } set { m_error_num = value; } }

        #endregion
        #region USTAWIENIA LOCALNE

        private System.Text.ASCIIEncoding enc = new System.Text.ASCIIEncoding();
        private string m_error_info = "";
        private string m_error_num = "";

        /// <summary>
        /// Stores the message and status in ErrorInfo and ErrorNum, then appends a timestamped line
        /// to DCM.log in the current working directory. The line is written only if that file
        /// already exists, so creating the file is what turns file logging on. Error_Num goes only
        /// to the property; the file line holds the time and the message.
        /// </summary>
        private void WriteToLog(string Message, string Error_Num) 
        { 
            ErrorInfo = Message;
            ErrorNum = Error_Num;

            if (File.Exists("DCM.log"))
	        {
                System.IO.FileInfo kontrola = new System.IO.FileInfo("DCM.log");
                // 10485760 bytes is 10 MiB. Beyond that the file is emptied by opening it with
                // Truncate, and then the new line is appended, so the log restarts rather than
                // rotating.
                if (kontrola.Length > 10485760)
                {
                    System.IO.FileStream fs = new System.IO.FileStream("DCM.log", System.IO.FileMode.Truncate);
                    fs.Close();
                    // DateTime.Now.ToString formats with the current culture, so timestamps in the
                    // file vary with the machine's regional settings.
                    System.IO.File.AppendAllText("DCM.log", System.DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);
                }
                else
                    System.IO.File.AppendAllText("DCM.log", System.DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);
	        }
        }
        #endregion

    }
    
}
