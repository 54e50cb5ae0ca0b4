/*
 * Drives a USB device through the FTDI D2XX native library and exposes each device operation as a
 * public method that takes an integer handle and reports a status code through a ref Error
 * parameter. FindDevices lists the attached FTDI devices, opens each by serial number, applies
 * ConnectionSettings, runs the Authorisation handshake and returns the serial numbers that passed;
 * OpenDevices then reopens one of them and returns the handle that the command methods take until
 * CloseDevice. Each command goes out as a six-byte frame via Write, which first drains stale bytes
 * with ClearQueue and then waits for a one-byte acknowledgment. Commands that return data then
 * call Read, whose reply length is fixed per command and ends in an XOR checksum. Public methods
 * repeat the whole exchange up to CIterationJ times and log the final nonzero code through
 * WriteToLog.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.Threading;

namespace DCMlib_1_0
{
	#region Class DCMClass
	//
  // DCM class
	//
  public class DCMClass_1_0
  {
    #region Import DLL

    /// <summary>
    /// Native D2XX entry points. Each returns an FT_STATUS code where 0 (FT_OK) means success, and
    /// the class passes those codes straight back to callers, mixed with its own codes defined
    /// below. The handle is carried as UInt32 here and as int in the public API, so it is cast at
    /// each call.
    /// </summary>
    [DllImport("ftd2xx.dll")]
    static unsafe extern UInt32 FT_OpenEx(void* pSerialNumber, UInt32 Flags, ref UInt32 FTHandle);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_Close(UInt32 FTHandle);
    [DllImport("ftd2xx.dll")]
    static unsafe extern UInt32 FT_ListDevices(void* pNumDevices, void* Arg, UInt32 Flags);
    /// <summary>
    /// Second overload of the same export. With FT_LIST_BY_INDEX the first argument is a device
    /// index, and the buffer receives that device's serial number or description, depending on the
    /// flag combined with it.
    /// </summary>
    [DllImport("ftd2xx.dll")]
    static unsafe extern UInt32 FT_ListDevices(UInt32 IndexDevice, void* pSerialNumber, UInt32 Flags);
    [DllImport("ftd2xx.dll")]
    static unsafe extern UInt32 FT_Write(UInt32 FTHandle, void* Buffer, UInt32 BytesToWrite, ref UInt32 BytesWritten);
    [DllImport("ftd2xx.dll")]
    static unsafe extern UInt32 FT_Read(UInt32 FTHandle, void* Buffer, UInt32 BytesToRead, ref UInt32 BytesReturned);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetTimeouts(UInt32 FTHandle, UInt32 ReadTimeout, UInt32 WriteTimeout);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetDivisor(UInt32 FTHandle, UInt16 Divisor);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetDataCharacteristics(UInt32 FTHandle, byte WordLength, byte StopBits, byte Parity);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetFlowControl(UInt32 FTHandle, UInt16 FlowControl, byte Xon, byte Xoff);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_Purge(UInt32 FTHandle, UInt32 Mask);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_GetStatus(UInt32 FTHandle, ref UInt32 AmountInRxQueue, ref UInt32 AmountInTxQueue, ref UInt32 EventStatus);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetUSBParameters(UInt32 FTHandle, UInt32 InTransferSize, UInt32 OutTransferSize);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_ResetDevice(UInt32 FTHandle);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetChars(UInt32 ftHandle, byte uEventCh, byte uEventChEn, byte uErrorCh, byte uErrorChEn);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_SetLatencyTimer(UInt32 ftHandle, byte Timer);
    [DllImport("ftd2xx.dll")]
    static extern UInt32 FT_CyclePort(UInt32 ftHandle);

    #endregion

    #region Constant declaration

    // FTDI constant declaration
    
    // Function FT_OpenEx
    const UInt32 FT_LIST_NUMBER_ONLY = 0x80000000;
    /// <summary>
    /// Flags for FT_ListDevices and FT_OpenEx. FindDevices combines FT_LIST_BY_INDEX with an
    /// open-by flag to choose whether the serial number or the description string is copied into
    /// its 64-byte buffer.
    /// </summary>
    const UInt32 FT_OPEN_BY_DESCRIPTION = 0x00000002;
    const UInt32 FT_LIST_BY_INDEX = 0x40000000;
    const UInt32 FT_LIST_ALL = 0x20000000;

    // Function FT_SetFlowControl
    const UInt16 FT_FLOW_NONE = 0x0000;

    // FTDIW function error code
    const UInt32 FT_OK = 0x00000000;
    /// <summary>
    /// Read and Write return these codes themselves when fewer bytes than expected arrive or leave
    /// after all low-level attempts. They, the checksum and authorisation codes, and the 30-plus
    /// device codes all sit beside the driver's own codes in the same Error value, so callers test
    /// success only as Error == 0.
    /// </summary>
    const UInt32 FT_READ_TIMEOUT = 19;
    const UInt32 FT_WRITE_TIMEOUT = 20;
    
    // FT_AUTHORISATION_ERROR - Authorisation to use the device failed
    const UInt32 FT_AUTHORISATION_ERROR = 21;
    // FT_CHECKSUM_ERROR - Communication fails error check resulting from miscalculated checksum
    const UInt32 FT_CHECKSUM_ERROR = 22;

    // Function FT_OpenEx
    const UInt32 FT_OPEN_BY_SERIAL_NUMBER = 0x00000001;

    // Function FT_Purge
    const UInt32 FT_PURGE_TX = 0x00000002;

    // Constant TP_Header
    const byte HeaderA = 0x44;
    /// <summary>
    /// Two fixed header bytes that open every outgoing frame built by Write, ahead of the command,
    /// two argument bytes and the checksum.
    /// </summary>
    const byte HeaderB = 0x43;

    // Constant TP_Request
    const byte AuthorisationCommand = 0x01;
    /// <summary>
    /// The device must return this value in the first reply byte of the Authorisation exchange. It
    /// shares the number 0x02 with WriteAllDigitalCommand, but one is a reply value and the other a
    /// command byte, so they are never compared with each other.
    /// </summary>
    const byte AuthorisationKey = 0x02;
    /// <summary>
    /// Command codes sent as byte 2 of the frame. They are not defined in numeric order (the
    /// max/min reads are 0x19 and 0x1A), so check the value rather than the position when adding a
    /// new one.
    /// </summary>
    const byte WriteAllDigitalCommand = 0x02;
    const byte ClearDigitalChannelCommand = 0x03;
    const byte ClearAllDigitalCommand = 0x04;
    const byte SetDigitalChannelCommand = 0x05;
    const byte SetAllDigitalCommand = 0x06;
    const byte ReadDigitalChannelCommand = 0x07;
    const byte ReadAllDigitalCommand = 0x08;
    const byte ReadCounterCommand = 0x09;
    const byte ResetCounterCommand = 0x0A;
    const byte SetCounterDebounceTimeCommand = 0x0B;
    const byte SetCounterMaxCommand = 0x0C;
    const byte ReadCounterMaxCommand = 0x19;
    const byte SetCounterMinCommand = 0x0D;
    const byte ReadCounterMinCommand = 0x1A;
    const byte CCWRotationCommand = 0x0E;
    const byte CWRotationCommand = 0x0F;
    const byte ReadAnalogChannelCommand = 0x10;
    const byte ReadAllAnalogCommand = 0x11;
    const byte OutputAnalogChannel1Command = 0x12;
    const byte OutputAnalogChannel2Command = 0x18;
    const byte OutputAllAnalogCommand = 0x13;
    const byte ClearAnalogChannelCommand = 0x14;
    const byte SetAllAnalogCommand = 0x15;
    const byte ClearAllAnalogCommand = 0x16;
    const byte SetAnalogChannelCommand = 0x17;
    const byte ReadVersionFirmwareCommand = 0x1B;
    /// <summary>
    /// Wrote the value to all relays.
    /// </summary>
    const byte WriteAllRelaysCommand = 0x1C;
    const byte ClearRelayCommand = 0x1D;
    const byte SetRelayCommand = 0x1E;
    /// <summary>
    /// The uppercase-named public methods further down send these commands. The reply length for
    /// each is set by the buffer size in that method, not here.
    /// </summary>
    const byte READSTATUSCommand = 0x1F;
    const byte READTEMP1Command = 0x20;
    const byte READTEMP2Command = 0x21;
    const byte READTEMP3Command = 0x22;
    const byte READTEMP4Command = 0x23;
    const byte READTEMP5Command = 0x24;
    const byte READDSCNTCommand = 0x25;
    const byte READDIGITALCommand = 0x26;
    const byte READHUMCommand = 0x27;
    const byte READTEMPHUMCommand = 0x28;
    const byte READANALOG1Command = 0x29;
    const byte READANALOG2Command = 0x2A;
    const byte READ230Command = 0x2B;
    const byte EAUTOCLOSECommand = 0x2C;
    const byte DAUTOCLOSECommand = 0x2D;
    const byte EPOSSAVECommand = 0x2E;
    const byte DPOSSAVECommand = 0x2F;
    //rozszerzenie FW rev.2
    const byte ReadCounterCommandExt = 0x30;
    /// <summary>
    /// Extension command codes used by ResetCounterExt, ReadCounterExt and GoHome. The counter
    /// reply for these carries four data bytes plus a checksum instead of two.
    /// </summary>
    const byte ResetCounterCommandExt = 0x31;
    const byte SETCOUNTERDEBOUNCETIMEEXT = 0x32;
    const byte SETCOUNTERMAXEXT = 0x33;
    const byte SETCOUNTERMINEXT = 0x34;
    const byte GoHomeCommand = 0x35;//Go to home position in steps

    // Function FT_SetTimeouts
    const UInt32 CReadTimeout = 50;
    /// <summary>
    /// FT_SetTimeouts takes milliseconds. One FT_Read attempt returns after at most 50 ms with
    /// whatever has arrived, and one FT_Write attempt after 16 ms. These bounds, multiplied by the
    /// retry counts, set how long a failing call can block.
    /// </summary>
    const UInt32 CWriteTimeout = 16;

    // Function FT_SetDivisor
    const UInt32 CBaudRate = 9600;
    /// <summary>
    /// Passed unchanged to FT_SetDivisor in ConnectionSettings to set the line speed.
    /// </summary>
    const UInt16 CDivisor = 3;

    // Function FT_SetDataCharacteristics
    const byte CWordLength = 8;
    /// <summary>
    /// With 8 data bits, the values 0 and 0 select one stop bit and no parity in D2XX.
    /// </summary>
    const byte CStopBits = 0;
    const byte CParity = 0;

    // Constans for Array verification
    const byte CByteNumber = 6;
    const UInt32 CDeadmanTimeout = 0x02;

    // Constants for function SetLatencyTimer
    const byte CLatencyTimer = 0x10;

    // Constant for Authorisation
    const byte CIterationJ = 16;

    // Constant for number of trys to transmit 
    const byte CIterationI = 2;

    // Constant for version dll
    const double CVersion = 1.2;

    #endregion

    #region Provate function

    /// <summary>
    /// Applies the port configuration in a fixed order and stops at the first call that fails,
    /// returning its status, so a nonzero result names the failed step only through its code. It
    /// must run after FT_OpenEx and before any Write or Read, because the timeouts set here bound
    /// each FT_Read and FT_Write loop in this class. OpenDevices and both FindDevices variants call
    /// it right after opening.
    /// </summary>
    UInt32 ConnectionSettings(int FTHandle)
    {
      UInt32 varFTStatus;

      // Reset port
      varFTStatus = FT_ResetDevice((UInt32)FTHandle);
      if (varFTStatus == FT_OK)
      {
        // Set the size of the receive and transmit buffers.
        varFTStatus = FT_SetUSBParameters((UInt32)FTHandle, 64, 0);
        if (varFTStatus == FT_OK)
        {
          // Set latency timer
          varFTStatus = FT_SetLatencyTimer((UInt32)FTHandle, CLatencyTimer);
          if (varFTStatus == FT_OK)
          {
            // Set the FTDIW via FT_SetDivisor function
            varFTStatus = FT_SetDivisor((UInt32)FTHandle, CDivisor);
            if (varFTStatus == FT_OK)
            {
              // Set data characteristics via FT_SetDataCharacteristics function
              varFTStatus = FT_SetDataCharacteristics((UInt32)FTHandle, CWordLength, CStopBits, CParity);
              if (varFTStatus == FT_OK)
              {
                // Set time out define via FT_SetTimeouts - For USB interface there is no need to set time out
                varFTStatus = FT_SetTimeouts((UInt32)FTHandle, CReadTimeout, CWriteTimeout);
                if (varFTStatus == FT_OK)
                {
                  // Set flow control via FT_SetFlowControl function
                  varFTStatus = FT_SetFlowControl((UInt32)FTHandle, FT_FLOW_NONE, 0x01, 0x02);
                  if (varFTStatus == FT_OK)
                  {
                    // Set event and error characters
                    varFTStatus = FT_SetChars((UInt32)FTHandle, 0, 0, 0, 0);
                  }
                }
              }
            }
          }
        }
      }
      return varFTStatus;
    }

    /// <summary>
    /// Drains anything left over from an earlier exchange so that the next FT_Read in Write or Read
    /// sees only the reply to the new command. FT_GetStatus fills queueCount with the receive-queue
    /// count and recivedBytes with the transmit-queue count (its third parameter). Waiting received
    /// bytes are read into a scratch buffer and discarded, and pending outgoing bytes are purged.
    /// The returned status comes from the last FT_Read, or from FT_GetStatus when nothing was
    /// waiting. Write ignores it.
    /// </summary>
    unsafe UInt32 ClearQueue(UInt32 FTHandle)
    {
      UInt32 varFTStatus;
      UInt32 queueCount = 0;
      UInt32 eventCount = 0;
      UInt32 recivedBytes = 0;

      // Check connection status and return amount of receive buffer
      varFTStatus = FT_GetStatus(FTHandle, ref queueCount, ref recivedBytes, ref eventCount);

      // Check amount of bytes in receive buffer
      if (queueCount != 0)
      {
        UInt32 readBytes = 0;
        // The buffer is sized to exactly the number of bytes reported waiting. Bytes that arrive
        // after the status query are not covered by this pass.
        byte[] readArray = new byte[queueCount];

        fixed (byte* rA = readArray)
        {
          // At most two reads. A second pass runs only if the first returned FT_OK with fewer
          // bytes than counted, and it reuses the same buffer, since the contents are thrown away.
          int i = 2;
          do
          {
            // Read and clear receive buffer via FT_Read function
            varFTStatus = FT_Read(FTHandle, (void*)rA, queueCount, ref readBytes);
            i--;
          }
          while (varFTStatus == FT_OK && queueCount != readBytes && i > 0);
        }
      }

      // Check amount of bytes in transmit buffer
      if (recivedBytes != 0)
      {
        // Clear transmit buffer via FT_Purge function
        FT_Purge(FTHandle, FT_PURGE_TX);
      }
      return varFTStatus;
    }

    /// <summary>
    /// XOR of each byte except the last, which is where the checksum sits in both directions. Write
    /// calls it before filling byte 5, and Read compares its result with the received last byte.
    /// Example for an outgoing frame 44 43 05 00 00: 0x44^0x43 = 0x07, ^0x05 = 0x02, and the two
    /// zero bytes leave 0x02, so byte 5 becomes 0x02. An empty array throws at cbuf[0].
    /// </summary>
    byte Checksum(byte[] cbuf)
    {
      byte lsum = cbuf[0];
      int j;

      // Special case if written 2 bytes - for command: Authorisation
      if (cbuf.Length == 2)
      {
        return cbuf[0];
      }
      else
      {
        // Normal case - calculate checksum
        for (j = 1; j < cbuf.Length - 1; j++)
        {
          lsum ^= cbuf[j];
        }
      }
      return lsum;
    }

    /// <summary>
    /// Sends one command frame (HeaderA, HeaderB, Command, Buff1, Buff2, checksum) and waits for a
    /// one-byte acknowledgment. FT_Write is tried up to CIterationI (2) times while the driver
    /// reports FT_OK but a short count; if it is still short, the result is FT_WRITE_TIMEOUT. One
    /// byte is then read the same way, and a short read gives FT_READ_TIMEOUT. A nonzero
    /// acknowledgment b becomes 30 + b (3 gives 33), so only 0 means success. Commands that return
    /// data call Read afterwards for the reply that follows this byte.
    /// </summary>
    unsafe UInt32 Write(UInt32 FTHandle, byte Command, byte Buff1, byte Buff2)
    {
      UInt32 varFTStatus = 0;
      UInt32 writeBytes = CByteNumber;
      UInt32 byteWritten = 0;
      int i;

      // Clear number of byte written
      byteWritten = 0;

      // Prepare ByteArray
      byte[] writeArray = new byte[writeBytes];
      writeArray[0] = HeaderA;
      writeArray[1] = HeaderB;
      writeArray[2] = Command;
      writeArray[3] = Buff1;
      writeArray[4] = Buff2;

      // Calculate checksum
      writeArray[5] = Checksum(writeArray);
      
      // Send ByteArray unsafe - pointer operation
     
      fixed (byte* wA = writeArray)
      {
        // Clear receive and transmit buffer
        ClearQueue(FTHandle);

        // Transmit ByteArray
        i = CIterationI;
        do
        {
          //FT_Write
          varFTStatus = FT_Write(FTHandle, (void*)wA, writeBytes, ref byteWritten);
          // A second attempt resends the whole six-byte frame from the start, and byteWritten
          // reflects only the latest attempt.
          i--;
        }
        while (varFTStatus == FT_OK && writeBytes != byteWritten && i > 0);
        
        // Send returned code
        if (varFTStatus == FT_OK && writeBytes != byteWritten)
        {
          varFTStatus = FT_WRITE_TIMEOUT;
        }
        else
        {
          if (varFTStatus == FT_OK)
          {
            UInt32 reciveBytes = 1; ;
            // The name is reused for a one-byte receive buffer. The outer fixed block pinned the
            // old frame array, so this new array gets its own fixed statement below.
            writeArray = new byte[reciveBytes];
            UInt32 byteRecived;

            // Receive ByteArray unsafe - pointer operation
            fixed (byte* wAc = writeArray)
            {
              i = CIterationI;
              do
              {
                // Reset before each attempt so that a count from an earlier attempt cannot be
                // mistaken for the current one.
                byteRecived = 0;
                //FT_Read
                varFTStatus = FT_Read(FTHandle, (void*)wAc, reciveBytes, ref byteRecived);
                i--;
              }
              while (varFTStatus == FT_OK && reciveBytes != byteRecived && i > 0);
              
              // Send returned code
              if (varFTStatus == FT_OK && reciveBytes != byteRecived)
              {
                varFTStatus = FT_READ_TIMEOUT;
              }
              else
              {
                // Acknowledgment byte: 0 means the device accepted the command. Any other value v
                // is reported as 30 + v, keeping device-reported codes above the 19–22 codes this
                // class defines.
                if (writeArray[0] != 0)
                {
                  varFTStatus = 30 + (UInt32)writeArray[0];
                }
              }

            }
          }
        }
      }
      return varFTStatus;
    }

    /// <summary>
    /// Reads exactly cbuf.Length bytes in up to two FT_Read attempts, each starting at the
    /// beginning of the buffer. The caller sizes the array as the command's data bytes plus one
    /// checksum byte. It returns FT_READ_TIMEOUT on a short read and FT_CHECKSUM_ERROR when the
    /// last byte differs from Checksum of the rest. Example for a three-byte reply 34 12 26:
    /// 0x34^0x12 = 0x26 matches, so the result is FT_OK. On any error cbuf may hold partial data,
    /// which is why callers decode only after FT_OK.
    /// </summary>
    unsafe UInt32 Read(UInt32 FTHandle, ref byte[] cbuf)
    {
      UInt32 varFTStatus = 0;
      UInt32 reciveBytes = (UInt32)cbuf.Length;
      UInt32 byteRecived;
      int i = CIterationI;
      
      fixed (byte* cA = cbuf)
      {
        do
        {
          byteRecived = 0;
          varFTStatus = FT_Read(FTHandle, (void*)cA, reciveBytes, ref byteRecived);
          i--;
        }
        while (varFTStatus == FT_OK && reciveBytes != byteRecived && i > 0);

        if (varFTStatus == FT_OK && reciveBytes != byteRecived)
        {
          varFTStatus = FT_READ_TIMEOUT;
        }
        else
        {
          if (varFTStatus == FT_OK)
          {
            // Checksum verification
            if (cbuf[cbuf.Length - 1] != Checksum(cbuf))
            {
              varFTStatus = FT_CHECKSUM_ERROR;
            }
          }
        }
      }
      return varFTStatus;
    }

    /// <summary>
    /// Checks that the opened device answers this protocol. It sends AuthorisationCommand with zero
    /// arguments, reads a two-byte reply and requires the first byte to equal AuthorisationKey. Any
    /// failure, whether transport, timeout, checksum or a wrong key, starts a fresh attempt, up to
    /// CIterationJ (16) times. The last attempt's code is returned, so a wrong key on each attempt
    /// ends as FT_AUTHORISATION_ERROR (21).
    /// </summary>
    UInt32 Authorisation(UInt32 FTHandle)
    {
      UInt32 varFTStatus;

      // One key byte plus its checksum byte. Checksum's two-byte rule means a valid reply has both
      // bytes equal.
      byte[] tByteArray = new byte[2];
      int i = CIterationJ;
      do
      {
        // Send command Authorisation with parameters zero and zero
        varFTStatus = Write(FTHandle, AuthorisationCommand, 0, 0);
        if (varFTStatus == FT_OK)
        {
          // Check returned value response from Arduino
          varFTStatus = Read(FTHandle, ref tByteArray);
          if (varFTStatus == FT_OK)
          {
            if (tByteArray[0] == AuthorisationKey)
            {
              // Correct response - exit return positive value 0 - FT_OK
              varFTStatus = 0;
            }
            else
            {
              // Incorrect response - user replace DCM module - exit return error 21 - FT_AUTHORISATION_ERROR
              varFTStatus = FT_AUTHORISATION_ERROR;
            }
          }
        }
        i--;
      }
      while (varFTStatus != FT_OK && i > 0);

      // Exit varFTStatus value - return FT_OK (0) when authorisation OKm other - return error code 
      return varFTStatus;
    }

    #endregion

    #region Public function . connection function

    //
    // Public function . connection function
    //
    
    #endregion


    #region Old unsafe FindDevices
    public unsafe int FindDevices_old(ref byte[][] TDevices, ref UInt32 Error)
    {
      // Same discovery as FindDevices but without the product-description check: each listed
      // device is opened by serial number, configured and authorised, and those that pass are
      // returned. Serial numbers go onto a stack and are popped into TDevices, so the array comes
      // out in reverse index order. Error holds the outcome of the last step tried for the last
      // index, not a summary. It is logged when nonzero, even if some devices were found.
      System.Collections.Generic.Stack<byte[]> TStack = new System.Collections.Generic.Stack<byte[]>();

      // Get number of devices that connected
      UInt32 NumDevices = 0;
      // FT_ListDevices with FT_LIST_NUMBER_ONLY writes the count of attached devices through this
      // pointer. NumDevices is a stack local, so taking its address needs no fixed block.
      UInt32* wTable = &NumDevices;
      Error = FT_ListDevices(wTable, null, FT_LIST_NUMBER_ONLY);

      // check Error value
      if (Error == FT_OK)
      {
        if (NumDevices != 0)
        {
          UInt32 i = 0;
          do
          {
            // A 64-byte buffer receives the serial-number string. The same bytes are passed to
            // FT_OpenEx and handed back to the caller, so an element of TDevices can be given to
            // OpenDevices directly.
            byte[] varDescription = new byte[64];
            fixed (byte* varDescription1 = varDescription)
            {
              Error = FT_ListDevices(i, (void*)varDescription1, FT_LIST_BY_INDEX | FT_OPEN_BY_SERIAL_NUMBER);

              // Check Error value and return only if identification is correctl (Error=0)
              if (Error == FT_OK)
              {
                // Try to open chanel
                UInt32 FTHandle = 0;
                Error = FT_OpenEx((void*)varDescription1, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);
                if (Error == FT_OK)
                {
                  // Read Stack of abilited chanels
                  Error = ConnectionSettings((int)FTHandle);
                  if (Error == FT_OK)
                  {
                    Error = Authorisation(FTHandle);
                    if (Error == FT_OK)
                    {
                      TStack.Push(varDescription);
                    }
                  }
                  // Closed whether or not configuration and authorisation succeeded, so discovery
                  // leaves no handle open. Callers reopen the chosen device with OpenDevices.
                  FT_Close(FTHandle);
                }
              }
            }
            i++;
          }
          while (i < NumDevices);

          // NumDevices is reused: it now counts only the devices that passed and becomes the
          // return value, and TDevices is empty when none passed. When the initial count is zero,
          // this block is skipped and TDevices keeps whatever the caller passed in.
          NumDevices = (UInt32)TStack.Count;
          TDevices = new byte[NumDevices][];
          for (int j = 0; j < NumDevices; j++)
          {
            TDevices[j] = TStack.Pop();
          }
        }
      }
      if (Error != 0) WriteToLog("FindDevices_old: Wystąpił błąd numer: " + Error.ToString());
      return (int)NumDevices;
    }
    #endregion

    #region Unsafe FindDevices
    /// <summary>
    /// Counts the attached FTDI devices. For each index it fetches both the serial number and the
    /// product description, and it keeps only devices whose description compares equal to a fixed
    /// product string, that open by serial number, accept ConnectionSettings and pass
    /// Authorisation. The serial numbers that pass are returned in TDevices in reverse index order,
    /// and their count is the return value. Each candidate is closed again after testing.
    /// </summary>
    public unsafe int FindDevices(ref byte[][] TDevices, ref UInt32 Error)
    {
      UInt32 Stat;

      System.Collections.Generic.Stack<byte[]> TStack = new System.Collections.Generic.Stack<byte[]>();

      // Get number of devices that connected
      UInt32 NumDevices = 0;
      UInt32* wTable = &NumDevices;
      Error = FT_ListDevices(wTable, null, FT_LIST_NUMBER_ONLY);

      // check Error value
      if (Error == FT_OK)
      {
        if (NumDevices != 0)
        {
          UInt32 i = 0;
          do
          {
            byte[] varDescription = new byte[64];
            byte[] varProductDescription = new byte[64];
            fixed (byte* VD1 = varDescription)
            {
              fixed (byte* VD2 = varProductDescription)
              {
                Error = FT_ListDevices(i, (void*)VD1, FT_LIST_BY_INDEX | FT_OPEN_BY_SERIAL_NUMBER);
                // A second lookup at the same index, with the description flag, fills the parallel
                // buffer. Its status goes to Stat so that it does not overwrite the serial-number
                // result in Error, and Stat is never copied into Error or logged.
                Stat = FT_ListDevices(i, (void*)VD2, FT_LIST_BY_INDEX | FT_OPEN_BY_DESCRIPTION);
                Encoding enc = Encoding.ASCII;
                string prod_Str = enc.GetString(varProductDescription);

                // Check Error value and return only if identification is correctl (Error=0) and Product description matches the dome card
                if (Error == FT_OK && Stat == FT_OK && String.Compare(prod_Str, "MiveViaUSB Card") == 0)
                {
                  // Try to open chanel
                  UInt32 FTHandle = 0;
                  // VD1 still holds the serial number from the first lookup, so the device is
                  // opened by serial number, not by description.
                  Error = FT_OpenEx((void*)VD1, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);
                  if (Error == FT_OK)
                  {
                    // Read Stack of abilited chanels
                    Error = ConnectionSettings((int)FTHandle);
                    if (Error == FT_OK)
                    {
                      Error = Authorisation(FTHandle);
                      if (Error == FT_OK)
                      {
                        TStack.Push(varDescription);
                      }
                    }
                    FT_Close(FTHandle);
                  }
                }
              }
            }
            i++;
          }
          while (i < NumDevices);

          // As in FindDevices_old, the count is replaced by the number of devices that passed, and
          // the stack is emptied into TDevices in last-found-first order.
          NumDevices = (UInt32)TStack.Count;
          TDevices = new byte[NumDevices][];
          for (int j = 0; j < NumDevices; j++)
          {
            TDevices[j] = TStack.Pop();
          }
        }
      }
      if (Error != 0) WriteToLog("FindDevices: Wystąpił błąd numer: " + Error.ToString());
      return (int)NumDevices;
    }
    #endregion

    #region Public function . forward function
    //
    // Public function . forward function
    //
    public bool ConnectionTest(int FTHandle,ref UInt32 Error)
    {
      // Runs the full Authorisation handshake on an already open handle, with up to 16 attempts,
      // to check that the device still responds. It returns true only on FT_OK and leaves the code
      // in Error either way.
      Error = Authorisation((UInt32)FTHandle);
      if (Error ==FT_OK) return true;
      else
      {
       WriteToLog("ConnectionTest: Wystąpił błąd numer: " + Error.ToString());
        return false;
      }
     }

    /// <summary>
    /// Opens a device by the serial-number bytes from FindDevices, which FT_OpenEx reads as a
    /// null-terminated string, and then configures it. On open failure it logs and returns -1. On
    /// success it returns the handle even when ConnectionSettings failed, so callers need to check
    /// Error as well as the return value. The command methods cast the int handle back to UInt32.
    /// </summary>
    public unsafe int OpenDevices(ref byte[] sSerialNumber,ref UInt32 Error)
    {
      UInt32 FTHandle = 0;
      fixed (byte* s1 = sSerialNumber)
      {
        Error = FT_OpenEx((void*)s1, FT_OPEN_BY_SERIAL_NUMBER, ref FTHandle);
      }
      if (Error == FT_OK)
      {
        // Set FTDI port via ConnectionSetting function
        Error = ConnectionSettings((int)FTHandle);
        return (int)FTHandle;
      }
      else
      {
        WriteToLog("OpenDevices: Wystąpił błąd numer: " + Error.ToString());
        return -1;
      }
    }

    public void CloseDevice(int FTHandle,ref UInt32 Error)
    {
      // Releases a handle from OpenDevices. After this the int must not be passed to any command
      // method.
      Error = FT_Close((UInt32)FTHandle); if (Error != 0) WriteToLog("CloseDevice: Wystąpił błąd numer: " + Error.ToString());
    }

    public void WriteAllDigital(int FTHandle,Byte Data, ref UInt32 Error)
    {
      // Sends one byte that sets all digital outputs at once. The whole Write exchange, including
      // ClearQueue and the acknowledgment read, is repeated up to CIterationJ (16) times until it
      // returns 0. Only the final code is kept and logged. Most public command methods below use
      // this same retry-and-log pattern.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, WriteAllDigitalCommand, Data, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("WriteAllDigital: Wystąpił błąd numer: " + Error.ToString());
    }

    //Rozszerzenie FW V2.x
    public void WriteAllRelays(int FTHandle, Byte Data, ref UInt32 Error)
    {
      // Same exchange as WriteAllDigital with the relay command code. Success depends only on the
      // device's acknowledgment byte.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, WriteAllRelaysCommand, Data, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("WriteAllRelays: Wystąpił błąd numer: " + Error.ToString());
    }

    public void ClearDigitalChannel(int FTHandle,Byte Channel, ref UInt32 Error)
    {
      // Callers number channels from 1, while the frame carries a 0-based index, so channel 1 is
      // sent as 0. A byte argument of 0 wraps to 255 in the default unchecked context.
      Channel--;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ClearDigitalChannelCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ClearDigitalChannel: Wystąpił błąd numer: " + Error.ToString());
    }

    //Rozszerzenie FW V2.x
    public void ClearRelay(int FTHandle, Byte Channel, ref UInt32 Error)
    {
      // Same 1-based to 0-based conversion as ClearDigitalChannel before the relay command is
      // sent.
      Channel--;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ClearRelayCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ClearRelay: Wystąpił błąd numer: " + Error.ToString());
    }

    public void ClearAllDigital(int FTHandle,ref UInt32 Error)
    {
      // Both argument bytes are zero; the command byte alone selects the action.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ClearAllDigitalCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ClearAllDigital: Wystąpił błąd numer: " + Error.ToString());
    }

    public void SetDigitalChannel(int FTHandle,Byte Channel, ref UInt32 Error)
    {
      // Converted to the 0-based index sent in the frame, so channel 8 goes out as 7.
      Channel--;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetDigitalChannelCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetDigitalChannel: Wystąpił błąd numer: " + Error.ToString());
    }

    //Rozszerzenie FW V2.x
    public void SetRelay(int FTHandle,Byte Channel, ref UInt32 Error)
    {
      // Same decrement as SetDigitalChannel, applied before the relay command code.
      Channel--;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetRelayCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetRelay: Wystąpił błąd numer: " + Error.ToString());
    }

    public void SetAllDigital(int FTHandle,ref UInt32 Error)
    {
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetAllDigitalCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetAllDigital: Wystąpił błąd numer: " + Error.ToString());
    }

    /// <summary>
    /// Sends the 0-based channel, then reads a two-byte reply of one value byte plus its checksum
    /// copy. It returns false as soon as a valid reply carries 0, which leaves Error at FT_OK and
    /// skips the log line. A nonzero value ends the loop and returns true. The result means
    /// something only when Error is 0.
    /// </summary>
    public bool ReadDigitalChannel(int FTHandle,byte Channel, ref UInt32 Error)
    {
      Channel--;
      byte[] tByteArray = new byte[2];
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadDigitalChannelCommand, Channel, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            if (tByteArray[0] == 0) return false;
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadDigitalChannel: Wystąpił błąd numer: " + Error.ToString());
      return true;
    }

    public UInt32 ReadAllDigital(int FTHandle,ref UInt32 Error)
    {
      // Five-byte reply: four data bytes, least significant first, then the checksum.
      byte[] tByteArray = new byte[5];
      UInt32 tAllDigital = 0;

      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadAllDigitalCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            // Assembles the 32-bit value from the four bytes. For example, 01 00 00 80 gives
            // 0x80000001. If every attempt fails, 0 is returned, which differs from all inputs off
            // only through Error.
            tAllDigital = (UInt32)tByteArray[3] << 24;
            tAllDigital = tAllDigital + ((UInt32)tByteArray[2] << 16);
            tAllDigital = tAllDigital + ((UInt32)tByteArray[1] << 8);
            tAllDigital = tAllDigital + tByteArray[0];
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadAllDigital: Wystąpił błąd numer: " + Error.ToString());
      return tAllDigital;
    }

    /// <summary>
    /// The channel is sent as given, without the decrement the digital and relay methods apply. The
    /// reply is low byte, high byte, then checksum, combined into a signed 16-bit value. For
    /// example, 0x34 0x12 gives 0x1234 = 4660, and the result is 0 when all attempts fail.
    /// </summary>
    public Int16 ReadAnalogChannel(int FTHandle,byte Channel, ref UInt32 Error)
    {
      byte[] tByteArray = new byte[3]; 
      Int16 tAnalog = 0;

      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadAnalogChannelCommand, Channel, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            // The cast to Int16 wraps in the default unchecked context, so a high byte of 0x80 or
            // more gives a negative value. For example, FF FF gives (Int16)0xFF00 = -256, plus 255
            // = -1.
            tAnalog = (Int16)((int)tByteArray[1] << 8);
            tAnalog = (Int16)(tAnalog + tByteArray[0]);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadCounter: Wystąpił błąd numer: " + Error.ToString());
      return tAnalog;
    }

    public void ReadAllAnalog(int FTHandle,ref Int16 Data1, ref Int16 Data2, ref UInt32 Error)
    {
      // One exchange returns both inputs: bytes 0–1 are the first value and bytes 2–3 the second,
      // each low byte first, then the checksum. Data1 and Data2 are written only after a valid
      // reply, so on failure they keep the caller's values.
      byte[] tByteArray = new byte[5];
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadAllAnalogCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            Data1 = (Int16)((int)tByteArray[1] << 8);
            Data1 = (Int16)(Data1 + tByteArray[0]);
            Data2 = (Int16)((int)tByteArray[3] << 8);
            Data2 = (Int16)(Data2 + tByteArray[2]);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadAllAnalog: Wystąpił błąd numer: " + Error.ToString());
    }

    public void OutputAnalogChannel(int FTHandle,byte Channel, Int16 Data, ref UInt32 Error)
    {
      int i = CIterationJ;
      // Splits Data into a low and a high byte for the two argument slots. For example, 1000 =
      // 0x03E8 goes out as 0xE8, 0x03. Channels 1 and 2 select different command codes, and any
      // other channel value sends nothing.
      byte Data1 = (byte)Data;
      byte Data2 = (byte)(Data >> 8);
      do
      {
        if (Channel == 1)
        {
          Error = Write((UInt32)FTHandle, OutputAnalogChannel1Command, Data1, Data2);
        }
        if (Channel == 2)
        {
          Error = Write((UInt32)FTHandle, OutputAnalogChannel2Command, Data1, Data2);
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("OutputAnalogChannel: Wystąpił błąd numer: " + Error.ToString());
    }

    public void OutputAllAnalog(int FTHandle,Int16 Data1, Int16 Data2, ref UInt32 Error)
    {
      // Writes channel 1 and then, only if that succeeded, channel 2, each with its own 16-attempt
      // retry. A failure is logged both inside OutputAnalogChannel and here.
      OutputAnalogChannel(FTHandle,1, Data1, ref Error);
      if (Error == FT_OK) OutputAnalogChannel(FTHandle,2, Data2, ref Error);
      if (Error != 0) WriteToLog("OutputAllAnalog: Wystąpił błąd numer: " + Error.ToString());
    }

    public void ClearAnalogChannel(int FTHandle,byte Channel, ref UInt32 Error)
    {
      // The channel goes out unchanged here, unlike the digital and relay methods, which convert
      // from 1-based.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ClearAnalogChannelCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ClearAnalogChannel: Wystąpił błąd numer: " + Error.ToString());
    }

    public void ClearAllAnalog(int FTHandle,ref UInt32 Error)
    {
      // Command-only exchange with both argument bytes zero.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ClearAllAnalogCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ClearAllAnalog: Wystąpił błąd numer: " + Error.ToString());
    }

    public void SetAnalogChannel(int FTHandle,byte Channel, ref UInt32 Error)
    {
      // As in ClearAnalogChannel, the channel number is sent without conversion.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetAnalogChannelCommand, Channel, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetAnalogChannel: Wystąpił błąd numer: " + Error.ToString());
    }

    public void SetAllAnalog(int FTHandle,ref UInt32 Error)
    {
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetAllAnalogCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetAllAnalog: Wystąpił błąd numer: " + Error.ToString());
    }

    public void ResetCounter(int FTHandle,ref UInt32 Error)
    {
      // Command-only exchange with zero arguments. ResetCounterExt sends a separate command code.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ResetCounterCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ResetCounter: Wystąpił błąd numer: " + Error.ToString());
    }

    public Int16 ReadCounter(int FTHandle,ref UInt32 Error)
    {
      // Three-byte reply: low byte, high byte, checksum. The decode is signed, so FF FF reads as
      // -1 rather than 65535, and 0 is returned when all attempts fail.
      byte[] tByteArray = new byte[3];
      Int16 tCounter = 0;

      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadCounterCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tCounter = (Int16)((int)tByteArray[1] << 8);
            tCounter = (Int16)(tCounter + tByteArray[0]);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadCounter: Wystąpił błąd numer: " + Error.ToString());
      return tCounter;
    }

    public void SetCounterDebounceTime(int FTHandle,UInt16 DebounceTime, ref UInt32 Error)
    {
      // The UInt16 is split into the two argument bytes, low first. For example, 300 = 0x012C is
      // sent as 0x2C, 0x01.
      byte Buff1 = (byte)DebounceTime;
      byte Buff2 = (byte)(DebounceTime >> 8);
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetCounterDebounceTimeCommand, Buff1, Buff2);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetCounterDebounceTime: Wystąpił błąd numer: " + Error.ToString());
    }

    public void CCWRotation(int FTHandle,UInt16 Step, ref UInt32 Error)
    {
      // The step count travels in the two argument bytes, low first, so one call carries at most
      // 65535 steps. For example, 4660 = 0x1234 goes out as 0x34, 0x12. Success means only that
      // the acknowledgment byte was 0.
      byte Buff1 = (byte)Step;
      byte Buff2 = (byte)(Step >> 8);
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, CCWRotationCommand, Buff1, Buff2);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("CCWRotation: Wystąpił błąd numer: " + Error.ToString());
    }

    public void CWRotation(int FTHandle,UInt16 Step, ref UInt32 Error)
    {
      // Same encoding as CCWRotation; only the command code differs.
      byte Buff1 = (byte)Step;
      byte Buff2 = (byte)(Step >> 8);
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, CWRotationCommand, Buff1, Buff2);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("CWRotation: Wystąpił błąd numer: " + Error.ToString());
    }

    public void SetCounterMax(int FTHandle,Int16 Max, ref UInt32 Error)
    {
      // Max >> 8 is an arithmetic shift on the signed value, so -2 (0xFFFE) is sent as 0xFE, 0xFF,
      // which matches the signed decode in ReadCounterMax.
      byte Buff1 = (byte)Max;
      byte Buff2 = (byte)(Max >> 8);
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetCounterMaxCommand, Buff1, Buff2);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetCounterMax: Wystąpił błąd numer: " + Error.ToString());
    }

    public Int16 ReadCounterMax(int FTHandle,ref UInt32 Error)
    {
      // Same three-byte reply and signed low-byte-first decode as ReadCounter, using the max
      // command code.
      byte[] tByteArray = new byte[3];
      Int16 tCounter = 0;

      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadCounterMaxCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tCounter = (Int16)((int)tByteArray[1] << 8);
            tCounter = (Int16)(tCounter + tByteArray[0]);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadCounterMax: Wystąpił błąd numer: " + Error.ToString());
      return tCounter;
    }

    public Int16 ReadCounterMin(int FTHandle,ref UInt32 Error)
    {
      // Same decode as ReadCounterMax, using the min command code.
      byte[] tByteArray = new byte[3];
      Int16 tCounter = 0;

      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadCounterMinCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tCounter = (Int16)((int)tByteArray[1] << 8);
            tCounter = (Int16)(tCounter + tByteArray[0]);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadCounterMin: Wystąpił błąd numer: " + Error.ToString());
      return tCounter;
    }

    public void SetCounterMin(int FTHandle,Int16 Min, ref UInt32 Error)
    {
      // Same signed low/high split as SetCounterMax, so a negative minimum keeps its sign in the
      // high byte.
      byte Buff1 = (byte)Min;
      byte Buff2 = (byte)(Min >> 8);
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, SetCounterMinCommand, Buff1, Buff2);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("SetCounterMin: Wystąpił błąd numer: " + Error.ToString());
    }

    public double ReadVersionDll()
    {
      // Returns the class's own constant and never touches a device.
      return CVersion;
    }

    public double ReadVersionFirmware(int FTHandle,ref UInt32 Error)
    {
      // Two-byte reply with one version byte b, mapped as (b - 1) / 10 + 1. For example, 12
      // becomes 2.1 and 1 becomes 1.0. When every attempt fails, 0 is returned.
      byte[] tByteArray = new byte[2];
      double version = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadVersionFirmwareCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            version = ((Convert.ToDouble((tByteArray[0]) - 1)) / 10) + 1;
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadVersionFirmware: Wystąpił błąd numer: " + Error.ToString());
      return version;
    }

    public byte READSTATUS(int FTHandle,ref UInt32 Error)
    {
      byte[] tByteArray = new byte[2];
      byte tStatus = 0;
      int i = CIterationJ;
     
      do
      {
        Error = Write((UInt32)FTHandle, READSTATUSCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          
        }
        // This check sits outside the Write branch, but Error is FT_OK here only when both Write
        // and Read succeeded, so a failed Write never reaches the decode.
        if (Error == FT_OK)
        {
          tStatus = tByteArray[0];
        }
        i--;
      }
      
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READSTATUS: Wystąpił błąd numer: " + Error.ToString());
      
      return tStatus;
    }

    public float READTEMP1(int FTHandle,ref UInt32 Error)
    {
      // Five-byte reply: a 32-bit float in bytes 0–3, then the checksum. BitConverter.ToSingle
      // uses the host's byte order, so the device has to send the float in that same order. The
      // result is 0 when all attempts fail.
      byte[] tByteArray = new byte[5];
      float tTemp = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMP1Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTemp = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMP1: Wystąpił błąd numer: " + Error.ToString());
      return tTemp;
    }

    public float READTEMP2(int FTHandle,ref UInt32 Error)
    {
      // Identical to READTEMP1 apart from the command code, as are READTEMP3 to READTEMP5.
      byte[] tByteArray = new byte[5];
      float tTemp = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMP2Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTemp = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMP2: Wystąpił błąd numer: " + Error.ToString());
      return tTemp;
    }

    public float READTEMP3(int FTHandle,ref UInt32 Error)
    {
      byte[] tByteArray = new byte[5];
      float tTemp = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMP3Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTemp = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMP3: Wystąpił błąd numer: " + Error.ToString());
      return tTemp;
    }

    public float READTEMP4(int FTHandle,ref UInt32 Error)
    {
      byte[] tByteArray = new byte[5];
      float tTemp = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMP4Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTemp = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMP4: Wystąpił błąd numer: " + Error.ToString());
      return tTemp;
    }

    public float READTEMP5(int FTHandle,ref UInt32 Error)
    {
      byte[] tByteArray = new byte[5];
      float tTemp = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMP5Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTemp = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMP5: Wystąpił błąd numer: " + Error.ToString());
      return tTemp;
    }

    public byte READDSCNT(int FTHandle,ref UInt32 Error)
    {
      // Returns the first byte of a two-byte reply without interpreting it; 0 on failure.
      byte[] tByteArray = new byte[2];
      byte tStatus = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READDSCNTCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tStatus = tByteArray[0];
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READDSCNT: Wystąpił błąd numer: " + Error.ToString());
      return tStatus;
    }

    public byte READDIGITAL(int FTHandle,ref UInt32 Error)
    {
      // Returns a single data byte, unlike the four-byte value of ReadAllDigital, so at most eight
      // bits are reported.
      byte[] tByteArray = new byte[2];
      byte tStatus = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READDIGITALCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tStatus = tByteArray[0];
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READDIGITAL: Wystąpił błąd numer: " + Error.ToString());
      return tStatus;
    }

    public float READHUM(int FTHandle,ref UInt32 Error)
    {
      // Same five-byte float reply and decode as the READTEMP methods. Since 0 is also a possible
      // reading, Error decides whether the value is valid.
      byte[] tByteArray = new byte[5];
      float tHUM = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READHUMCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tHUM = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READHUM: Wystąpił błąd numer: " + Error.ToString());
      return tHUM;
    }

    public float READTEMPHUM(int FTHandle,ref UInt32 Error)
    {
      // Same float decode as READHUM with its own command code.
      byte[] tByteArray = new byte[5];
      float tTEMPHUM = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READTEMPHUMCommand, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tTEMPHUM = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READTEMPHUM: Wystąpił błąd numer: " + Error.ToString());
      return tTEMPHUM;
    }

    public float READANALOG1(int FTHandle,ref UInt32 Error)
    {
      // Returns a float from a five-byte reply, unlike ReadAnalogChannel, which returns a raw
      // signed 16-bit value.
      byte[] tByteArray = new byte[5];
      float tANALOG = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READANALOG1Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tANALOG = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READANALOG1: Wystąpił błąd numer: " + Error.ToString());
      return tANALOG;
    }

    public float READANALOG2(int FTHandle,ref UInt32 Error)
    {
      // Same as READANALOG1 with the second command code.
      byte[] tByteArray = new byte[5];
      float tANALOG = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READANALOG2Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            tANALOG = BitConverter.ToSingle(tByteArray, 0);
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READANALOG2: Wystąpił błąd numer: " + Error.ToString());
      return tANALOG;
    }

    public Boolean READ230(int FTHandle,ref UInt32 Error)
    {
      // Returns false only when a valid reply's byte is 0, and true for any nonzero byte. Check
      // Error before trusting the result.
      byte[] tByteArray = new byte[2];
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, READ230Command, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref tByteArray);
          if (Error == FT_OK)
          {
            if (tByteArray[0] == 0) return false;
          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("READ230: Wystąpił błąd numer: " + Error.ToString());
      return true;
    }

    public void EAUTOCLOSE(int FTHandle,ref UInt32 Error)
    {
      // Command-only exchange with zero arguments. DAUTOCLOSE, EPOSSAVE and DPOSSAVE follow the
      // same pattern with their own codes.
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, EAUTOCLOSECommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("EAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString());
    }
    public void DAUTOCLOSE(int FTHandle,ref UInt32 Error)
    {
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, DAUTOCLOSECommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("DAUTOCLOSE: Wystąpił błąd numer: " + Error.ToString());
    }

    public void EPOSSAVE(int FTHandle,ref UInt32 Error)
    {
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, EPOSSAVECommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("EPOSSAVE: Wystąpił błąd numer: " + Error.ToString());
    }

    public void DPOSSAVE(int FTHandle,ref UInt32 Error)
    {
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, DPOSSAVECommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("DPOSSAVE: Wystąpił błąd numer: " + Error.ToString());
    }
    #endregion
    #region Wersje firmware >=2.0

    /// <summary>
    /// This method restores the 32-bit counter attribute of an opeated device to trigger the device to start counting
    /// from zero.
    /// </summary>
    /// <param name="FTHandle">
    /// An integer that specifies the device Handle of the device whose encoder counter is to be reset. Device Handle for a device are obtained from
    /// one of an overloaded versions of the FindDevices method.
    /// </param>
    /// <param name="Error">
    /// An reference to an unsigned 32-bit integer that, if the function fails, contains the error code that specifies the reason for function failure.
    /// If the function succeeds, this parameter contains 0 (FT_OK).
    /// </param>
    public void ResetCounterExt(int FTHandle, ref uint Error)
    {
      int i = CIterationJ;
      do
      {
        // A nonzero acknowledgment byte from the device comes back as 30 plus that byte and
        // triggers another attempt.
        Error = Write((UInt32)FTHandle, ResetCounterCommandExt, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ResetCounterExt: Wystąpił błąd numer: " + Error.ToString());
    }

    /// <summary>
    /// This method is used to read the 32-bit position counter, that reports the number of steps moved since it was reset.
    /// </summary>
    /// <param name="FTHandle">
    /// An integer that specifies the device Handle of the device whose position counter is to be read. Device Handle for a device are obtained from
    /// the FindDevices method.
    /// </param>
    /// <param name="Error">
    /// An reference to an unsigned 32-bit integer that, if the function fails, contains the error code that specifies the reason for function failure.
    /// If the function succeeds, this parameter contains 0 (FT_OK).
    /// </param>
    /// <returns>
    /// Integer value read from device
    /// </returns>
    public int ReadCounterExt(int FTHandle, ref uint Error)
    {
      // Five-byte reply: a signed 32-bit counter in bytes 0–3 in host byte order, then the
      // checksum. For example, FF FF FF FF decodes to -1.
      byte[] ommBuffer = new byte[5];
      Int32 ExtCounter = 0;
      int i = CIterationJ;
      do
      {
        Error = Write((UInt32)FTHandle, ReadCounterCommandExt, 0, 0);
        if (Error == FT_OK)
        {
          Error = Read((UInt32)FTHandle, ref ommBuffer);
          if (Error == FT_OK)
          {
            ExtCounter = BitConverter.ToInt32(ommBuffer, 0);

          }
        }
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("ReadCounterExt: Wystąpił błąd numer: " + Error.ToString());
      return ExtCounter;
    }

    /// <summary>
    /// Go to home position (step value set in PosHome varable in firmware)
    /// </summary>
    /// <param name="FTHandle">
    /// An integer that specifies the device Handle of the device whose position counter is to be read. Device Handle for a device are obtained from
    /// the FindDevices method.
    /// </param>
    /// <param name="Error">
    /// An reference to an unsigned 32-bit integer that, if the function fails, contains the error code that specifies the reason for function failure.
    /// If the function succeeds, this parameter contains 0 (FT_OK).
    /// </param>
    public void GoHome(int FTHandle, ref uint Error)
    {
      int i = CIterationJ;
      do
      {
        // Success means only that the device acknowledged the command with 0. The method does not
        // wait for the move to finish.
        Error = Write((UInt32)FTHandle, GoHomeCommand, 0, 0);
        i--;
      }
      while (Error != 0 && i > 0);
      if (Error != 0) WriteToLog("GoHome: Wystąpił błąd numer: " + Error.ToString());
    }

    #endregion



    /// <summary>
    /// This method is used only in case of communication error occurance and may force the USB port to be cleaned and reset.
    /// </summary>
    /// <param name="FTHandle">
    /// Device handle specified by FindDevices method.
    /// </param>
    /// <param name="Error">
    ///  An reference to an unsigned 32-bit integer that, if the function fails, contains the error code that specifies the reason for function failure. If the function succeeds, this parameter contains 0 (FT_OK).
    /// </param>
    public void FtReset(int FTHandle, ref uint Error) //USB reset
    {

      // FT_CyclePort is called once, without the retry loop the command methods use. No port
      // settings are reapplied here, because ConnectionSettings runs only from OpenDevices and the
      // FindDevices methods.
      Error = FT_CyclePort((UInt32)FTHandle);
      if (Error != 0)
        WriteToLog("FtReset: Wystąpił błąd numer: " + Error.ToString());
    }



    #region Prywatne funkcje
    //
    // Prywatne funkcje
    //

    private void WriteToLog(String Message)
    {
      // Appends a timestamped line to DCM.log in the current directory, but only when that file
      // already exists, so creating the file turns logging on. File.AppendAllText exceptions are
      // not caught here, so they reach the public method that logged.
      if (System.IO.File.Exists("DCM.log")) System.IO.File.AppendAllText("DCM.log", System.DateTime.Now.ToString() + " " + Message + System.Environment.NewLine);
    }
    #endregion

    private ASCIIEncoding enc = new ASCIIEncoding();

  }
  #endregion
}
