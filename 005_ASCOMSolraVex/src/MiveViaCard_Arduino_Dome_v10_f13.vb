' Drives a dome controller made of a main board and an optional rotary (slave) board, reached
' through one ArduinoLibrary.Arduino connection. CardOpen connects through CardInit and
' Arduino_Set_Card_Parameters, then starts a background worker that polls the status about once
' per second. Each poll feeds the Status_Main, Status_Slave, Inp, Out and Button caches and pushes
' readings into Dome_TopLevel_Command.th. Dome and shutter properties read those caches and send
' commands through Arduino_Command, which lets one command run at a time through a flag guarded by
' a lock. Errors go through the shared Dome_TopLevel_Command.CardError.ErrorNum, which every
' command resets to 0 first, so callers must read it right after the call they care about.
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
Option Explicit On

Imports System.ComponentModel
Imports System.Math
''' <summary>
''' One instance holds the cached I/O state of both boards; dome motion, shutters, relays and
''' thermostats all go through the same Arduino_Command path.
''' </summary>
Public Class MiveViaCard_Arduino_Dome_v10_f13
    ''' <summary>
    ''' Used by FTDIDeviceName to build the display name of the card.
    ''' </summary>
    Public CardType As Class_Card_Types.TCardTypes = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
    ''' <summary>
    ''' The single connection shared by every command; CardExists reports its Connected flag, and
    ''' the Status_Master, Status_Slave and Status_Complex objects it fills are copied after each
    ''' getStatus.
    ''' </summary>
    Public arduino As New ArduinoLibrary.Arduino
    ''' <summary>
    ''' Encoder reading that stands for zero dome rotation. CardRotateCounter_Read subtracts it and
    ''' negates the result, and CardRotateCounter_Reset writes it back to the board; with a board
    ''' value of 32150 the counter reads -150.
    ''' </summary>
    Dim m_counter_base As Object = 32000
    Dim m_CardRotateCounter As Long = 0
    ''' <summary>
    ''' Arrays declared with this bound have 51 slots (indexes 0 to 50) and are indexed directly by
    ''' the numeric value of the CardIo role enums, so a role value above 50 would throw.
    ''' </summary>
    Dim InpOutArraySize = 50 'Big enough to test the Card version
    Public DefInputName(InpOutArraySize) As String
    Public DefOutputName(InpOutArraySize) As String
    Public DefButtonName(InpOutArraySize) As String
    ''' <summary>
    ''' Caches of the last known input, relay and button states.
    ''' Read_Card_Inputs_Outputs_Buttons_State overwrites them from each good status, and
    ''' setStateOutDigitalChannel writes Out ahead of the hardware reply.
    ''' </summary>
    Dim mInp(InpOutArraySize) As CheckState
    Dim mOut(InpOutArraySize) As CheckState
    Dim mButton(InpOutArraySize) As CheckState
    Dim mInputName(InpOutArraySize) As String
    Dim mOutputName(InpOutArraySize) As String
    Dim mButtonName(InpOutArraySize) As String
    ''' <summary>
    ''' Rotary flag comes from Status_Complex.IS_SLAVE_ONLINE on each poll; the main flag is true
    ''' when the last command had no transport error. Rotary relay commands are skipped while the
    ''' rotary flag is false.
    ''' </summary>
    Dim m_Card_Rotary_Connected = False
    Dim m_Card_Main_Connected = False
    ''' <summary>
    ''' Raw reply of the last getStatus command, kept even when the reply failed the format checks.
    ''' </summary>
    Public CardState As String = ""
    Public CardStateOld As String = ""
    Dim CardActionCurrent, CardActionOld As Dome_TopLevel_Command.Action_Command
    Dim Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Dim m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
   Dim m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
     
    Dim m_Shutter_3_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_3_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Dim m_Shutter_3_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    ''' <summary>
    ''' Starts at the base value so the dome counter reads 0 until the first good status arrives.
    ''' </summary>
    Dim m_encoder_1_Dome_value As Long = m_counter_base
    ''' <summary>
    ''' NaN marks a reading that has not been received yet.
    ''' </summary>
    Dim m_vcc_main_value As Double = Double.NaN
    Dim m_vcc_slave_value As Double = Double.NaN
    ''' <summary>
    ''' Link indicator passed to the thermometer table: 100 while the rotary board is online and 0
    ''' otherwise.
    ''' </summary>
    Dim m_shutter_link As Double = Double.NaN
    ''' <summary>
    ''' Copied from Status_Main.Fresh on each poll; the Card_Was_Reseted setter sends the flag to
    ''' the board instead of writing this field.
    ''' </summary>
    Dim m_Card_Was_Reseted As Byte = 0


    Dim mOnOfAllState As CheckState = CheckState.Unchecked
    Public Status_Main As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Slave As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Complex As New ArduinoLibrary.Arduino.Card_Status_Complex

    Public WithEvents BackGround_Card_State As BackgroundWorker
    ''' <summary>
    ''' Time of the last status poll; the worker compares it with Now in whole seconds to space
    ''' polls about one second apart.
    ''' </summary>
    Dim last_Get_Status_Time As Object = Now
    Dim m_cardcounts As Integer = 0
    ''' <summary>
    ''' Busy flag for Arduino_Command. It is tested and set only under m_Command_Lock in
    ''' Arduino_Command_Try_Take_Lock, and cleared on each exit path of Arduino_Command.
    ''' </summary>
    Dim lock_Arduino_Command_In_Progress As Boolean = False
    Dim m_Command_Lock As New Object
    Dim m_power_state As CheckState = CheckState.Checked
    ''' <summary>
    ''' Shutter travel counters and their maxima start from saved settings;
    ''' Shutter_Counter_Get_Local may raise a maximum and writes the new value back to My.Settings.
    ''' </summary>
    Dim m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Dim m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Dim m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Dim m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    Dim m_shutter_3_counter As Long = My.Settings.Def_Shutter_3_Counter
    Dim m_shutter_3_Counter_MaxValue As Long = My.Settings.Def_Shutter_3_Counter_MaxValue
    Dim m_encoder_Shutter_1_value As Long = 0
    Dim m_encoder_Shutter_2_value As Long = 0
    Dim m_encoder_Shutter_3_value As Long = 0
    ''' <summary>
    ''' Opening angle reached at the maximum counter value; Shutter_Degrees_Position scales the
    ''' counter against it.
    ''' </summary>
    Dim m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Dim m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree
    Dim m_shutter_3_MaxOpening_Degree As Double = My.Settings.Def_Shutter_3_MaxOpening_Degree
    Dim m_Temperature_main_pirometer_ambient As Double = Double.NaN
    Dim m_Temperature_main_pirometer_sensor As Double = Double.NaN
    Dim m_Temperature_main_oneWire_InBox As Double = Double.NaN
    Dim m_Temperature_main_oneWire_Motor As Double = Double.NaN
    Dim m_Temperature_shutter_pirometer_ambient As Double = Double.NaN
    Dim m_Temperature_shutter_pirometer_sensor As Double = Double.NaN
    Dim m_Temperature_shutter_oneWire_InBox As Double = Double.NaN
    Dim m_Temperature_shutter_oneWire_Motor As Double = Double.NaN
    Dim m_Temperature_shutter_oneWire_Out As Double = Double.NaN
    Dim m_preasure_main As Double = Double.NaN
    Dim m_preasure_slave As Double = Double.NaN
    Dim m_loop_time_slave_value As Double = Double.NaN
    Dim m_loop_time_main_value As Double = Double.NaN

    ''' <summary>
    ''' Creates a fresh worker on each call. Because the field is WithEvents, assigning the new
    ''' instance attaches the DoWork handler to it, and the handler then polls the card until
    ''' cancellation is requested.
    ''' </summary>
    Public Sub Background_Worker_Start_Card_State()
        BackGround_Card_State = Nothing
        BackGround_Card_State = New BackgroundWorker
        BackGround_Card_State.WorkerSupportsCancellation = True
        BackGround_Card_State.WorkerReportsProgress = True
        BackGround_Card_State.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Only requests cancellation; the loop notices it after the current Pause_Soft ends.
    ''' Exceptions raised here are ignored.
    ''' </summary>
    Public Sub Background_Worker_Stop_Card_State()
        Try
            If BackGround_Card_State IsNot Nothing Then
                BackGround_Card_State.CancelAsync()
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Polling loop run on the worker thread. Each pass may read the board status, update the dome
    ''' direction and azimuth, and check the connection; then it sleeps for the configured loop time
    ''' and reports a heartbeat.
    ''' </summary>
    Private Sub BackGround_Card_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackGround_Card_State.DoWork
        Dim i As Integer = 0
        If BackGround_Card_State.CancellationPending = False Then

            ' Keeps looping until cancellation is requested on the worker held in the field.
            While BackGround_Card_State IsNot Nothing And
                    BackGround_Card_State.CancellationPending = False
                ' When the top-level command layer last recorded Info_Program_End, its own command
                ' worker is asked to stop; this polling worker continues until
                ' Background_Worker_Stop_Card_State cancels it.
                If Dome_TopLevel_Command.DomeActionOld = Dome_TopLevel_Command.Action_Command.Info_Program_End Then
                    Dome_TopLevel_Command.BackGround_Dome_Command.CancelAsync()
                End If
                Try
                    ' Whole seconds since the last poll. In simulator mode the one-second gate is
                    ' bypassed and every pass polls, so the poll rate then follows the loop time
                    ' alone.
                    Dim td As Long = DateDiff(DateInterval.Second, last_Get_Status_Time, Now)
                    If (td >= 1 Or Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode) = ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum.DomeSimulator) Then
                        last_Get_Status_Time = Now

                        ' Reads the status first, so the DomeState passed on the next line is
                        ' derived from relay states that were just refreshed.
                        Read_Card_Inputs_Outputs_Buttons_State()
                        Dome_TopLevel_Command.GetDomeMoveDirectionAndDomeAzPosition(DomeState)
                        Dome_TopLevel_Command._CheckCardConnection()

                    End If
                Catch ex As Exception

                End Try
                ' The pause sets the pass rate. With the one-second gate, a 250 ms loop time gives
                ' a poll on about every fourth pass.
                Pause_Soft(My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds)
                ' Heartbeat counter that runs from 1 to 999 and then wraps to 0. It is passed to
                ' ReportProgress as a liveness signal only.
                i = i + 1
                If i > 999 Then
                    i = 0
                End If
                BackGround_Card_State.ReportProgress(i)

            End While
        End If
    End Sub
    Public Property CardCounts As Integer
        Get
            Return m_cardcounts
        End Get
        Set(value As Integer)
            m_cardcounts = value
        End Set
    End Property

    ''' <summary>
    ''' True while the library reports the connection as open.
    ''' </summary>
    Public ReadOnly Property CardExists As Boolean
        Get
            Return arduino.Connected
        End Get
    End Property
    Private Property Card_Rotary_Connected As Boolean
        Get
            Return m_Card_Rotary_Connected
        End Get
        Set(value As Boolean)
            m_Card_Rotary_Connected = value
        End Set
    End Property
    Private Property Card_Main_Connected As Boolean
        Get
            Return m_Card_Main_Connected
        End Get
        Set(value As Boolean)
            m_Card_Main_Connected = value
        End Set
    End Property

    ''' <summary>
    ''' Clears input, relay and button caches 0 to 49 (slot 50 is left as is). With communication
    ''' mode "none" no connection is attempted and 0 is returned. Otherwise it connects only when no
    ''' card is counted yet, and sets the count to 1 if the shared error number is 0 afterwards.
    ''' </summary>
    Private Function CardInit() As Object
        For i As Object = 0 To InpOutArraySize - 1
            Inp(i) = CheckState.Unchecked
            Out(i) = CheckState.Unchecked
            Button(i) = CheckState.Unchecked
        Next
        ' Exact, case-sensitive comparison with the saved mode text.
        If My.Settings.Def_Arduino_Communication_Mode = "none" Then
            CardCounts = 0
            Return 0
        Else
            If CardCounts = 0 Then
                Arduino_Set_Card_Parameters()
            End If
            ' The connection attempt leaves ErrorNum nonzero when the firmware query fails, so a
            ' failed connect keeps CardCounts at 0.
            If Dome_TopLevel_Command.CardError.ErrorNum = 0 Then
                CardCounts = 1
            End If
            Return CardCounts
        End If
    End Function

    ''' <summary>
    ''' Opens the card if it is not already counted. On success with no error, the stored
    ''' counts-per-360 value is rewritten through DomeAzCounterFor360, which converts it through
    ''' UInteger (a negative setting would throw there). When no card is found, ErrorNum becomes
    ''' 100, which CardCriticalErrors treats as critical. Returns the card count.
    ''' </summary>
    Public Function CardOpen(Card_Type As Class_Card_Types.TCardTypes) As Object
        If CardCounts = 0 Then
            CardInit()
        End If
        If CardCounts > 0 Then
            If Dome_TopLevel_Command.CardError.ErrorNum = 0 Then
                DomeAzCounterFor360 = CUInt(My.Settings.Def_DomeAzCounterFor360)
            End If
        Else
            CardCounts = 0
        End If
        If CardCounts = 0 Then
            Dome_TopLevel_Command.CardError.ErrorNum = 100
        End If
        ' The poller starts even when no card was found; its exceptions are caught inside the
        ' loop.
        Background_Worker_Start_Card_State()
        Return CardCounts
    End Function

    ''' <summary>
    ''' Closes the connection first, then asks the poller to stop, so a pass already under way may
    ''' still try to talk to the card.
    ''' </summary>
    Public Sub CardClose()
        arduino.DisConnect(arduino.arduinodevice, Dome_TopLevel_Command.CardError.ErrorNum)
        Background_Worker_Stop_Card_State()
    End Sub

    ''' <summary>
    ''' Converts the saved mode text to the library enum through the top-level helper; shared so it
    ''' can be used without an instance.
    ''' </summary>
    Public Shared Function Communication_Mode_Get(mode As String) As ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum
        Return Dome_TopLevel_Command.Get_Communication_Mode(mode)
    End Function

    ''' <summary>
    ''' Fills the single device record from settings, registers it with the library, points the
    ''' library's command and error logs at files chosen by the top-level logger, then connects.
    ''' </summary>
    Private Sub Arduino_Set_Card_Parameters()
        ' A fixed response string stored on the device record; the library uses it, and it is
        ' passed on unchanged.
        arduino.arduinodevice.responce = "SD_ROLLOFF"
        arduino.arduinodevice.password = My.Settings.Def_Arduino_Password
        arduino.arduinodevice.name = "mivevia"
        arduino.arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
        arduino.arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
        arduino.arduinodevice.communication_mode = Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)
        ' Adds the record on each call; CardInit calls this only while CardCounts is 0.
        arduino.arduinoDevices.Add(arduino.arduinodevice)
        ArduinoLibrary.Helper.Log_FileName_Command = Dome_TopLevel_Command.log.GetLogFileName("Arduino_Commads_Log.txt")
        ArduinoLibrary.Helper.Log_FileName_Error = Dome_TopLevel_Command.log.GetLogFileName("Arduino_Error_Log.txt")
        arduino.Connect(arduino.arduinodevice, Dome_TopLevel_Command.CardError.ErrorNum)
        ' The result of Connect is discarded here; success is judged only by the firmware query
        ' that follows, which sets ErrorNum to 7000 if it fails.
        Dome_TopLevel_Command.CardError.ErrorNum = 0
        Dim reply As String = ""
        reply = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion)
        If Dome_TopLevel_Command.CardError.ErrorNum <> 0 Then
            CardCounts = 0
        End If
    End Sub

    ''' <summary>
    ''' Relay pin numbers used by switchOnRelay and switchOffRelay. Each board has its own pins 1 to
    ''' 9, so main and rotary roles reuse numbers, and shutter 2 and the selectors share pins 7, 8
    ''' and 9 with other roles. This map gives RotateCW 1 and RotateCCW 2, while OutRole_To_Card_Pin
    ''' gives the opposite. Roles not listed return 254.
    ''' </summary>
    Private Function OutRole_To_local_Out_Card_Pin(role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins
        Select Case role
            Case CardIo.TOutRole.RotateCW
                Return CType(1, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.RotateCCW
                Return CType(2, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.TelescopeOnOff
                Return CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.CCDOnOff
                Return CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Power_Reset_Main
                Return CType(8, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_Main_InBox
                Return CType(3, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_Main_Motor
                Return CType(4, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_PWM_1_Main
                Return CType(5, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_PWM_2_Main
                Return CType(6, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Close
                Return CType(2, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Open
                Return CType(1, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Open
                Return CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Close
                Return CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Selector
                Return CType(8, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Selector
                Return CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_3_Selector
                Return CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.LightOnOff
                Return CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.FanOnOff
                Return CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Power_Reset_Shutter
                Return CType(8, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_Shutter_InBox
                Return CType(3, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_Shutter_Motor
                Return CType(4, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_PWM_1_Slave
                Return CType(5, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Heater_PWM_2_Slave
                Return CType(6, ArduinoLibrary.Arduino.Pins)
            Case Else
                Return CType(254, ArduinoLibrary.Arduino.Pins)
        End Select
    End Function

    ''' <summary>
    ''' Looks up the Boards member that has the same numeric value as the role; Enum.GetName returns
    ''' Nothing when no member matches.
    ''' </summary>
    Private Function Arduino_Boards_To_Txt(Board As CardIo.TBoardRole) As String
        Dim boardName As String = [Enum].GetName(GetType(ArduinoLibrary.Arduino.Boards), Board)
        Return boardName
    End Function

    ''' <summary>
    ''' Atomic test-and-set of the busy flag. It returns False while another command holds the flag,
    ''' unless force is True, in which case it takes the flag anyway.
    ''' </summary>
    Private Function Arduino_Command_Try_Take_Lock(force As Boolean) As Boolean
        SyncLock m_Command_Lock
            If lock_Arduino_Command_In_Progress And Not force Then Return False
            lock_Arduino_Command_In_Progress = True
            Return True
        End SyncLock
    End Function

    ''' <summary>
    ''' Sends one command and returns the useful part of the reply. It waits for the busy flag,
    ''' builds the command text, executes it on the chosen board, logs both sides, and parses the
    ''' reply. ErrorNum is cleared first and set to 7000 on a transport error, a non-OK status or a
    ''' parse exception. The flag is cleared before each return.
    ''' </summary>
    Public Function Arduino_Command(board As CardIo.TBoardRole, command As ArduinoLibrary.Arduino.Commands, Optional param1 As String = "", Optional param2 As String = "", Optional param3 As String = "", Optional param4 As String = "", Optional param5 As String = "", Optional param6 As String = "", Optional param7 As String = "") As String
        If arduino Is Nothing Then
            Return ""
        Else
            Dim waitCount As Integer = 0
            ' Retries every 100 ms. From the 50th retry (about 5 s) force is passed and the flag
            ' is taken even if another call still holds it, so the loop ends there and the wrap at
            ' 100 is not reached.
            While Not Arduino_Command_Try_Take_Lock(waitCount >= 50)
                Dome_TopLevel_Command.Pause_Soft(100)
                waitCount = waitCount + 1
                If waitCount > 100 Then waitCount = 0
            End While
            Dim cmd As String = ""
            Dim cmdText As String = ArduinoLibrary.Arduino.Command_ToString(command, param1, param2, param3, param4, param5, param6, param7)
            Dim reply As String = ""
            ' Replies are split on pipe, space, semicolon, tab and comma, with empty pieces
            ' dropped, so a value containing a space or comma becomes several parts.
            Dim separators() As Char = {"|"c, " "c, ";"c, ControlChars.Tab, ","c}
            cmd = cmdText
            ' With the _none command, param1 is sent as raw command text.
            If command = ArduinoLibrary.Arduino.Commands._none Then cmd = param1
            ' Cleared on every call, so a poll on the worker thread can overwrite an error left by
            ' a command on another thread.
            Dome_TopLevel_Command.CardError.ErrorNum = 0
            Try
                Dim parts() As String
                lock_Arduino_Command_In_Progress = True
                reply = arduino.execute(arduino.arduinodevice, board, cmd)
                Dome_TopLevel_Command.log.Debug_On_Console(cmd)
                Dome_TopLevel_Command.log.Debug_On_Console(reply)
                ' A transport failure returns the raw reply without parsing and records the
                ' command text in the error log.
                If arduino.last_command_Error_Status <> 0 Then
                    Dome_TopLevel_Command.CardError.ErrorNum = 7000
                    Dome_TopLevel_Command.CardError.AddToErrorLog(7000, cmd)
                    lock_Arduino_Command_In_Progress = False
                    Return reply
                End If
                ' Expected layout is command, command, status, value. For "CMD | CMD|OK|1.3" the
                ' parts are CMD, CMD, OK, 1.3 and "1.3" is returned. A reply with more than four
                ' parts is returned whole, with exactly three parts the status word itself is
                ' returned, and with fewer than three parts parts(2) throws and the catch below
                ' handles it.
                parts = reply.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                ' A non-OK status marks the error, but the reply is still returned to the caller.
                If parts(2) <> "OK" Then Dome_TopLevel_Command.CardError.ErrorNum = 7000
                If parts.Length > 4 Then
                    lock_Arduino_Command_In_Progress = False
                    Return reply
                End If
                If parts.Length = 4 Then
                    lock_Arduino_Command_In_Progress = False
                    Return parts(3)
                End If
                lock_Arduino_Command_In_Progress = False
                Return parts(2)
            Catch ex As Exception
                Dome_TopLevel_Command.CardError.ErrorNum = 7000
                lock_Arduino_Command_In_Progress = False
                Return ArduinoLibrary.Arduino.Command_ToString(command) & "|Error|" & Dome_TopLevel_Command.CardError.Error2Txt(Dome_TopLevel_Command.CardError.ErrorNum).Trim()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Default property, so indexing the card object directly reads or writes an input slot by role
    ''' value.
    ''' </summary>
    Default Public Property Inp(i As CardIo.TInpRole) As CheckState
        Get
            Return mInp(i)
        End Get
        Set(value As CheckState)
            mInp(i) = value
        End Set
    End Property

    Public Property Out(i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(value As CheckState)
            mOut(i) = value
        End Set
    End Property

    Public Property Button(i As CardIo.TButtonRole) As CheckState
        Get
            Return mButton(i)
        End Get
        Set(value As CheckState)
            mButton(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Runs one getStatus on the main board. The library's status objects are copied into this
    ''' class only when the transport succeeded and the main reply passed its format check; slave
    ''' fields are copied only when the slave is online and its part of the reply passes too. After
    ''' that, the fresh flag and the thermometer table are updated on every call, from the last good
    ''' copies.
    ''' </summary>
    Private Sub Read_Card_Inputs_Outputs_Buttons_State()
        Dim status As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getStatus)
        Dim commandOk As Boolean = arduino.last_command_Error_Status = 0
        Dim mainFormatOk As Boolean = ArduinoLibrary.Helper.CheckStatusFormat(ArduinoLibrary.Arduino.Boards.master, status)
        ' Taken from the library's complex status before any format check, so it reflects whatever
        ' that status last held.
        Card_Rotary_Connected = arduino.Status_Complex.IS_SLAVE_ONLINE = CheckState.Checked
        CardState = status
        ' CInt(True) is -1, so an online rotary gives -1 * -1 * 100 = 100 and an offline one gives
        ' 0.
        m_shutter_link = -1 * CInt(Card_Rotary_Connected) * 100
        Card_Main_Connected = arduino.last_command_Error_Status = 0
        If Card_Main_Connected And commandOk And mainFormatOk Then
            Status_Main = arduino.Status_Master
            Status_Complex = arduino.Status_Complex
            m_encoder_1_Dome_value = CLng(Status_Main.Encoder_Value)
            m_Temperature_main_oneWire_InBox = Status_Main.Thermometer_PCB
            m_Temperature_main_oneWire_Motor = Status_Main.Thermometer_OneWire_1
            m_loop_time_main_value = Status_Main.LoopTime
            m_vcc_main_value = Status_Main.Vcc
            m_preasure_main = Status_Main.Barometer_Pressure
            Inp(CardIo.TInpRole.Dome_Encoder_Sensor) = Status_Main.EncoderSensor
            Inp(CardIo.TInpRole.Dome_At_Home) = Status_Main.DomeAtHome
            Inp(CardIo.TInpRole.Dome_Telescope_AtHome) = Status_Main.TelescopeAtHome
            Inp(CardIo.TInpRole.Dome_Rain) = Status_Main.Rain
            Inp(CardIo.TInpRole.Dome_LS_Open) = Status_Main.LS_Open
            Inp(CardIo.TInpRole.Dome_Ls_Close) = Status_Main.LS_Close
            Inp(CardIo.TInpRole.Dome_Cloud) = Status_Main.Cloud
            Inp(CardIo.TInpRole.Dome_Cloudy) = Status_Main.Cloudy
            Out(CardIo.TOutRole.RotateCW) = Status_Main.Rel_Cw_Close
            Out(CardIo.TOutRole.RotateCCW) = Status_Main.Rel_CCw_Open
            Out(CardIo.TOutRole.TelescopeOnOff) = Status_Main.Rel_Telescope_Light
            Out(CardIo.TOutRole.CCDOnOff) = Status_Main.Rel_CCD_Fan
            Out(CardIo.TOutRole.Power_Reset_Main) = Status_Main.Rel_Power_Reset
            Out(CardIo.TOutRole.Heater_Main_InBox) = Status_Main.Rel_InBox
            Out(CardIo.TOutRole.Heater_Main_Motor) = Status_Main.Rel_Motor
            ' PWM levels are cast to CheckState: 0 is Unchecked, 1 Checked, 2 Indeterminate; any
            ' other level gives an enum value with no name.
            Out(CardIo.TOutRole.Heater_PWM_1_Main) = CType(Status_Main.PWM_1, CheckState)
            Out(CardIo.TOutRole.Heater_PWM_2_Main) = CType(Status_Main.PWM_2, CheckState)
            Button(CardIo.TButtonRole.Button_Dome_CW) = Status_Main.Button_Cw
            Button(CardIo.TButtonRole.Button_Dome_CCW) = Status_Main.Button_CCw
            ' The main board's free buttons 2, 3 and 1 serve the scope, CCD and dome power-reset
            ' buttons.
            Button(CardIo.TButtonRole.Button_Scope_On_Off) = Status_Main.Button_Free_2
            Button(CardIo.TButtonRole.Button_CCD_On_Off) = Status_Main.Button_Free_3
            Button(CardIo.TButtonRole.Button_Power_Reset_Dome) = Status_Main.Button_Free_1
            Button(CardIo.TButtonRole.Button_Pair_Main) = Status_Main.Button_Pair
        End If
        If Card_Rotary_Connected Then
            ' The slave block is checked against the same reply text as the main block.
            Dim slaveFormatOk As Boolean = ArduinoLibrary.Helper.CheckStatusFormat(ArduinoLibrary.Arduino.Boards.slave, status)
            If commandOk And slaveFormatOk Then
                Status_Slave = arduino.Status_Slave
                m_encoder_Shutter_1_value = CLng(Status_Slave.Encoder_Value)
                m_Temperature_shutter_oneWire_InBox = Status_Slave.Thermometer_PCB
                m_Temperature_shutter_oneWire_Motor = Status_Slave.Thermometer_OneWire_1
                m_Temperature_shutter_pirometer_ambient = Status_Slave.Pirometer_Ambient
                m_Temperature_shutter_pirometer_sensor = Status_Slave.Pirometer_Sensor
                m_Temperature_shutter_oneWire_Out = Status_Slave.Thermometer_OneWire_2
                m_preasure_slave = Status_Slave.Barometer_Pressure
                m_loop_time_slave_value = Status_Slave.LoopTime
                m_vcc_slave_value = Status_Slave.Vcc
                ' Shutter limit inputs come from slave fields named for other sensors: shutter 2
                ' open uses Cloud, shutter 3 open and closed use DomeAtHome and EncoderSensor.
                Inp(CardIo.TInpRole.Shutter_1_Open) = Status_Slave.LS_Open
                Inp(CardIo.TInpRole.Shutter_1_Close) = Status_Slave.LS_Close
                Inp(CardIo.TInpRole.Shutter_2_Open) = Status_Slave.Cloud
                Dim shutter2Closed As CheckState = CheckState.Indeterminate
                ' The PT100 reading is used as a closed switch for shutter 2: 0.2 gives Checked
                ' and 3.0 gives Unchecked. A NaN reading fails the comparison and gives Unchecked.
                If Status_Slave.T_PT100 < 0.5 Then
                    shutter2Closed = CheckState.Checked
                Else
                    shutter2Closed = CheckState.Unchecked
                End If
                Inp(CardIo.TInpRole.Shutter_2_Close) = shutter2Closed
                Inp(CardIo.TInpRole.Shutter_3_Open) = Status_Slave.DomeAtHome
                Inp(CardIo.TInpRole.Shutter_3_Close) = Status_Slave.EncoderSensor
                Inp(CardIo.TInpRole.Shutter_At_Home) = Status_Slave.DomeAtHome
                Inp(CardIo.TInpRole.Shutter_Telescope_AtHome) = Status_Slave.TelescopeAtHome
                Inp(CardIo.TInpRole.Shutter_230V_Detect) = Status_Slave.Detect230V
                Inp(CardIo.TInpRole.Shutter_Encoder_Sensor) = Status_Slave.EncoderSensor
                Inp(CardIo.TInpRole.Shutter_Rain) = Status_Slave.Rain
                Inp(CardIo.TInpRole.Shutter_Cloud) = Status_Slave.Cloud
                Inp(CardIo.TInpRole.Shutter_Cloudy) = Status_Slave.Cloudy
                Button(CardIo.TButtonRole.Button_Shutter_1_Open) = Status_Slave.Button_Cw
                Button(CardIo.TButtonRole.Button_Shutter_1_Close) = Status_Slave.Button_CCw
                Button(CardIo.TButtonRole.Button_Light_On_Off) = Status_Slave.Button_Free_2
                Button(CardIo.TButtonRole.Button_Fan_On_Off) = Status_Slave.Button_Free_3
                Button(CardIo.TButtonRole.Button_Power_Reset_Shutter) = Status_Slave.Button_Free_1
                Button(CardIo.TButtonRole.Button_Pair_Shutter) = Status_Slave.Button_Pair
                ' Shutter 1 is driven by the slave's rotate relays: the CCW relay reports closing
                ' and the CW relay reports opening.
                Out(CardIo.TOutRole.Shutter_1_Close) = Status_Slave.Rel_CCw_Open
                Out(CardIo.TOutRole.Shutter_1_Open) = Status_Slave.Rel_Cw_Close
                Out(CardIo.TOutRole.LightOnOff) = Status_Slave.Rel_Telescope_Light
                Out(CardIo.TOutRole.FanOnOff) = Status_Slave.Rel_CCD_Fan
                Out(CardIo.TOutRole.Power_Reset_Shutter) = Status_Slave.Rel_Power_Reset
                Out(CardIo.TOutRole.Heater_Shutter_InBox) = Status_Slave.Rel_InBox
                Out(CardIo.TOutRole.Heater_Shutter_Motor) = Status_Slave.Rel_Motor
                Out(CardIo.TOutRole.Heater_PWM_1_Slave) = CType(Status_Slave.PWM_1, CheckState)
                Out(CardIo.TOutRole.Heater_PWM_2_Slave) = CType(Status_Slave.PWM_2, CheckState)
            End If
        End If
        ' Read from the cached main status even when this poll failed, so it keeps the last good
        ' value.
        m_Card_Was_Reseted = CByte(Status_Main.Fresh)
        Set_Thermometers_And_Sensors_Values()
    End Sub

    ''' <summary>
    ''' The getter returns the flag from the last poll. The setter sends setFresh with "1" for any
    ''' nonzero value and "0" otherwise; the getter changes only after a later poll.
    ''' </summary>
    Public Property Card_Was_Reseted As Byte
        Get
            Return m_Card_Was_Reseted
        End Get
        Set(value As Byte)
            Dim flag As Integer = 0
            If value <> 0 Then flag = 1
            Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setFresh, CStr(flag))
        End Set
    End Property

    ''' <summary>
    ''' No field is kept; the value lives in My.Settings. The getter's CUInt throws for a negative
    ''' saved value.
    ''' </summary>
    Public Property DomeAzCounterFor360 As UInteger
        Get
            Return CUInt(My.Settings.Def_DomeAzCounterFor360)
        End Get
        Set(value As UInteger)
            My.Settings.Def_DomeAzCounterFor360 = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Shows the IP address once a card is counted, even when the connection is in serial mode.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName As String
        Get
            If CardCounts > 0 Then
                Dim deviceName As String = Class_Card_Types.Get_Name(CardType) & " at IP=" & arduino.arduinodevice.ip
                Return deviceName
            Else
                Return Class_Card_Types.Get_Name(CardType) & " not found"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only error numbers 1, 2, 3 and 100 count as critical; 7000 from a failed command does not.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Dim critical As Boolean = False
        If Dome_TopLevel_Command.CardError.ErrorNum = 1 Or Dome_TopLevel_Command.CardError.ErrorNum = 2 Or Dome_TopLevel_Command.CardError.ErrorNum = 3 Or Dome_TopLevel_Command.CardError.ErrorNum = 100 Then critical = True
        Return critical
    End Function

    Public Property DomeCommand As CardIo.TDomeState
        Get
            Return Dome_Command
        End Get
        Set(value As CardIo.TDomeState)
            Dome_Command = value
        End Set
    End Property

    Public Property DomeCommandOld As CardIo.TDomeState
        Get
            Return Dome_Command_Old
        End Get
        Set(value As CardIo.TDomeState)
            Dome_Command_Old = value
        End Set
    End Property

    ''' <summary>
    ''' Later tests override earlier ones. It starts at Unknown, becomes RotateTo when that is the
    ''' command, then CCW or CW when exactly one rotate relay is on, Stop when both are off, and
    ''' StandBy whenever ErrorNum is 112. With RotateTo commanded and only the CW relay on, the
    ''' result is DomeRotateCW. With both relays on, the result stays RotateTo or Unknown. The
    ''' result is also stored in Dome_State for DomeStateTxt.
    ''' </summary>
    Public ReadOnly Property DomeState As CardIo.TDomeState
        Get
            Dome_State = CardIo.TDomeState.DomeUnknown
            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then Dome_State = CardIo.TDomeState.DomeRotateTo
            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop
            If Dome_TopLevel_Command.CardError.ErrorNum = 112 Then Dome_State = CardIo.TDomeState.DomeOnStanBy
            Return Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Describes Dome_State as last stored by the DomeState getter, which the poller calls each
    ''' pass, rather than computing it again. A value not listed gives an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt As String
        Get
            Dim stateText As String = ""
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    stateText = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    stateText = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    stateText = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    stateText = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    stateText = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    stateText = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    stateText = "Card Error"
            End Select
            Return stateText
        End Get
    End Property

    Public Sub FindHome()
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.findHome)
    End Sub

    ''' <summary>
    ''' Reads Checked only when the CCW relay is on and the CW relay is off. Setting Checked starts
    ''' an open-ended CCW move, Unchecked sends stopDome, and Indeterminate sends nothing.
    ''' </summary>
    Public Property DomeRotateCCW As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then state = CheckState.Checked
            Return state
        End Get
        Set(value As CheckState)
            If value = CheckState.Checked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW")
            If value = CheckState.Unchecked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)
        End Set
    End Property

    ''' <summary>
    ''' Mirror of DomeRotateCCW for the CW relay and the "CW" move.
    ''' </summary>
    Public Property DomeRotateCW As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then state = CheckState.Checked
            Return state
        End Get
        Set(value As CheckState)
            If value = CheckState.Checked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW")
            If value = CheckState.Unchecked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)
        End Set
    End Property

    ''' <summary>
    ''' Checked when both rotate relays are off. Any assigned value sends stopDome.
    ''' </summary>
    Public Property DomeStop As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then state = CheckState.Checked
            Return state
        End Get
        Set(value As CheckState)
            Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)
        End Set
    End Property

    ''' <summary>
    ''' Moves the dome by a count of encoder steps. The delta is clamped to 0 to 65535 so the UInt16
    ''' conversion cannot overflow: 70000 becomes 65535 and -5 becomes 0. Directions other than CW
    ''' and CCW send nothing.
    ''' </summary>
    Public Sub DomeRotate(direction As CardIo.TDomeState, DeltaAzCounter As Long)
        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)
        Dome_TopLevel_Command.log.Debug_On_Console("Direction: " & CStr(direction) & " | DeltaAz: " & CStr(DeltaAzCounter))
        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW
                Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW", CStr(DeltaAzCounter))
            Case CardIo.TDomeState.DomeRotateCCW
                Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW", CStr(DeltaAzCounter))
        End Select
    End Sub

    ''' <summary>
    ''' When this setting is False, both shutter condition functions allow every move.
    ''' </summary>
    Private ReadOnly Property Force_Shutter As Boolean
        Get
            Return My.Settings.def_Shutter_Force_Open_Close_Order
        End Get
    End Property

    ''' <summary>
    ''' Reads or writes the saved active flag for shutters 1 to 3. Other selectors read as False and
    ''' ignore writes.
    ''' </summary>
    Private Property Shutter_Is_Active(Shutter_Selector As Byte) As Boolean
        Get
            Dim active As Boolean
            Select Case Shutter_Selector
                Case 1
                    active = My.Settings.Def_Shutter_1_Active
                Case 2
                    active = My.Settings.Def_Shutter_2_Active
                Case 3
                    active = My.Settings.Def_Shutter_3_Active
            End Select
            Return active
        End Get
        Set(value As Boolean)
            Select Case Shutter_Selector
                Case 1
                    My.Settings.Def_Shutter_1_Active = value
                Case 2
                    My.Settings.Def_Shutter_2_Active = value
                Case 3
                    My.Settings.Def_Shutter_3_Active = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Opening order rule when forcing is on and the target shutter is active. Opening 3 needs 1
    ''' and 2 closed; opening 2 needs 1 closed and 3 open; opening 1 needs 2 and 3 open. An inactive
    ''' shutter counts as meeting its part. For example, with all three active, opening 2 is allowed
    ''' when shutter 1's closed input and shutter 3's open input are both Checked.
    ''' </summary>
    Private Function Shutters_Opening_Condition(Shutter_Selector As Byte) As Boolean
        Dim allowed As Boolean = False
        Dim shutter1Ok As Boolean = False
        Dim shutter2Ok As Boolean = False
        Dim shutter3Ok As Boolean = False
        If Force_Shutter Then
            If Shutter_Is_Active(Shutter_Selector) Then
                Select Case Shutter_Selector
                    Case 3
                        If Shutter_Is_Active(1) Then
                            shutter1Ok = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            shutter1Ok = True
                        End If
                        If Shutter_Is_Active(2) Then
                            shutter2Ok = Shutter_Inp_Close_Get(2) = CheckState.Checked
                        Else
                            shutter2Ok = True
                        End If
                        allowed = shutter1Ok And shutter2Ok
                    Case 2
                        If Shutter_Is_Active(1) Then
                            shutter1Ok = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            shutter1Ok = True
                        End If
                        If Shutter_Is_Active(3) Then
                            shutter3Ok = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            shutter3Ok = True
                        End If
                        allowed = shutter1Ok And shutter3Ok
                    Case 1
                        If Shutter_Is_Active(2) Then
                            shutter2Ok = Shutter_Inp_Open_Get(2) = CheckState.Checked
                        Else
                            shutter2Ok = True
                        End If
                        If Shutter_Is_Active(3) Then
                            shutter3Ok = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            shutter3Ok = True
                        End If
                        allowed = shutter2Ok And shutter3Ok
                End Select
            Else
                allowed = True
            End If
        Else
            allowed = True
        End If
        Return allowed
    End Function

    ''' <summary>
    ''' Closing rule, evaluated the same way. Closing 1 needs 2 and 3 open; closing 2 needs 1 closed
    ''' and 3 open; closing 3 needs 1 and 2 closed. An inactive target, or forcing off, allows the
    ''' move.
    ''' </summary>
    Private Function Shutters_Closing_Condition(Shutter_Selector As Byte) As Boolean
        Dim allowed As Boolean = False
        Dim shutter1Ok As Boolean = False
        Dim shutter2Ok As Boolean = False
        Dim shutter3Ok As Boolean = False
        If Force_Shutter Then
            If Shutter_Is_Active(Shutter_Selector) Then
                Select Case Shutter_Selector
                    Case 1
                        If Shutter_Is_Active(2) Then
                            shutter2Ok = Shutter_Inp_Open_Get(2) = CheckState.Checked
                        Else
                            shutter2Ok = True
                        End If
                        If Shutter_Is_Active(3) Then
                            shutter3Ok = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            shutter3Ok = True
                        End If
                        allowed = shutter2Ok And shutter3Ok
                    Case 2
                        If Shutter_Is_Active(1) Then
                            shutter1Ok = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            shutter1Ok = True
                        End If
                        If Shutter_Is_Active(3) Then
                            shutter3Ok = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            shutter3Ok = True
                        End If
                        allowed = shutter1Ok And shutter3Ok
                    Case 3
                        If Shutter_Is_Active(1) Then
                            shutter1Ok = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            shutter1Ok = True
                        End If
                        If Shutter_Is_Active(2) Then
                            shutter2Ok = Shutter_Inp_Close_Get(2) = CheckState.Checked
                        Else
                            shutter2Ok = True
                        End If
                        allowed = shutter1Ok And shutter2Ok
                End Select
            Else
                allowed = True
            End If
        Else
            allowed = True
        End If
        Return allowed
    End Function

    ''' <summary>
    ''' The stored command only; nothing is sent to a board. Selectors outside 1 to 3 read as
    ''' ShutterUnknown and ignore writes.
    ''' </summary>
    Public Property Shutter_Command(Shutter_Selector As Byte) As CardIo.TShutterState
        Get
            Select Case Shutter_Selector
                Case 1
                    Return m_Shutter_1_Command
                Case 2
                    Return m_Shutter_2_Command
                Case 3
                    Return m_Shutter_3_Command
                Case Else
                    Return CardIo.TShutterState.ShutterUnknown
            End Select
        End Get
        Set(value As CardIo.TShutterState)
            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_Command = value
                Case 2
                    m_Shutter_2_Command = value
                Case 3
                    m_Shutter_3_Command = value
            End Select
        End Set
    End Property

    Public Property Shutter_CommandOld(Shutter_Selector As Byte) As CardIo.TShutterState
        Get
            Select Case Shutter_Selector
                Case 1
                    Return m_Shutter_1_Command_Old
                Case 2
                    Return m_Shutter_2_Command_Old
                Case 3
                    Return m_Shutter_3_Command_Old
                Case Else
                    Return CardIo.TShutterState.ShutterUnknown
            End Select
        End Get
        Set(value As CardIo.TShutterState)
            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_Command_Old = value
                Case 2
                    m_Shutter_2_Command_Old = value
                Case 3
                    m_Shutter_3_Command_Old = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Selectors outside 1 to 3 return Indeterminate, which no caller here treats as open.
    ''' </summary>
    Public ReadOnly Property Shutter_Inp_Open_Get(Shutter_Selector As Byte) As CheckState
        Get
            Select Case Shutter_Selector
                Case 1
                    Return Inp(CardIo.TInpRole.Shutter_1_Open)
                Case 2
                    Return Inp(CardIo.TInpRole.Shutter_2_Open)
                Case 3
                    Return Inp(CardIo.TInpRole.Shutter_3_Open)
                Case Else
                    Return CheckState.Indeterminate
            End Select
        End Get
    End Property

    Public ReadOnly Property Shutter_Inp_Close_Get(Shutter_Selector As Byte) As CheckState
        Get
            Select Case Shutter_Selector
                Case 1
                    Return Inp(CardIo.TInpRole.Shutter_1_Close)
                Case 2
                    Return Inp(CardIo.TInpRole.Shutter_2_Close)
                Case 3
                    Return Inp(CardIo.TInpRole.Shutter_3_Close)
                Case Else
                    Return CheckState.Indeterminate
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The state combines the limit switches (position) with the relay direction (motion). The
    ''' position defaults to ShutterStop, meaning between the switches; the closed switch wins if
    ''' both are on. The motion defaults to Unknown, and Opening outranks Closing, which outranks
    ''' Stop. When motion is stopped or unknown the position is returned. An Opening move returns
    ''' IsOpen once the open switch is on and Opening before that. Shutter 3 has no relay readback,
    ''' so its state is its position.
    ''' </summary>
    Public Property Shutter_State(Shutter_Selector As Byte) As CardIo.TShutterState
        Get
            Dim motion As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            Dim position As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
            Dim state As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            If Shutter_Inp_Open_Get(Shutter_Selector) = CheckState.Checked Then position = CardIo.TShutterState.ShutterIsOpen
            If Shutter_Inp_Close_Get(Shutter_Selector) = CheckState.Checked Then position = CardIo.TShutterState.ShutterIsClose
            If Shutter_Stop(Shutter_Selector) = CheckState.Checked Then motion = CardIo.TShutterState.ShutterStop
            If Shutter_Close(Shutter_Selector) = CheckState.Checked Then motion = CardIo.TShutterState.ShutterIsClosing
            If Shutter_Open(Shutter_Selector) = CheckState.Checked Then motion = CardIo.TShutterState.ShutterIsOpening
            If motion = CardIo.TShutterState.ShutterStop Then state = position
            If motion = CardIo.TShutterState.ShutterUnknown Then state = position
            If motion = CardIo.TShutterState.ShutterIsOpening And position = CardIo.TShutterState.ShutterIsOpen Then state = CardIo.TShutterState.ShutterIsOpen
            If motion = CardIo.TShutterState.ShutterIsClosing And position = CardIo.TShutterState.ShutterIsClose Then state = CardIo.TShutterState.ShutterIsClose
            If motion = CardIo.TShutterState.ShutterIsOpening And position = CardIo.TShutterState.ShutterIsClose Then state = CardIo.TShutterState.ShutterIsOpening
            If motion = CardIo.TShutterState.ShutterIsClosing And position = CardIo.TShutterState.ShutterIsOpen Then state = CardIo.TShutterState.ShutterIsClosing
            If motion = CardIo.TShutterState.ShutterIsOpening And position = CardIo.TShutterState.ShutterStop Then state = CardIo.TShutterState.ShutterIsOpening
            If motion = CardIo.TShutterState.ShutterIsClosing And position = CardIo.TShutterState.ShutterStop Then state = CardIo.TShutterState.ShutterIsClosing
            Return state
        End Get
        Set(value As CardIo.TShutterState)
            ' The setter only records the value; reads always recompute from the cached inputs and
            ' relays.
            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_State = value
                Case 2
                    m_Shutter_2_State = value
                Case 3
                    m_Shutter_3_State = value
            End Select
        End Set
    End Property

    Public ReadOnly Property Shutter_State_To_Txt(state As CardIo.TShutterState) As String
        Get
            Dim stateText As String = ""
            Select Case state
                Case CardIo.TShutterState.ShutterIsOpen
                    stateText = "IsOpen"
                Case CardIo.TShutterState.ShutterIsClose
                    stateText = "IsClose"
                Case CardIo.TShutterState.ShutterStop
                    stateText = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    stateText = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    stateText = "Opening Now"
                Case Else
                    stateText = "Shutter Error"
            End Select
            Return stateText
        End Get
    End Property

    ''' <summary>
    ''' Checked only when the open relay is on and the close relay is off; shutter 3 always reads
    ''' Unchecked.
    ''' </summary>
    Private ReadOnly Property Shutter_Open_Get(Shutter_Selector As Byte) As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then state = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then state = CheckState.Checked
            End Select
            Return state
        End Get
    End Property

    ''' <summary>
    ''' The order rule is checked first, for any requested value, so a blocked shutter also ignores
    ''' a stop request sent here. A failed check sets DriverError 5701, 5702 or 5703 and resets the
    ''' top-level action and mode to do-nothing. Shutter 1 opens with a moveShutter command on the
    ''' main board, shutter 2 through a rotary relay, and shutter 3 sends nothing.
    ''' </summary>
    Private Sub Shutter_Open_Set(Shutter_Selector As Byte, value As CheckState)
        Select Case Shutter_Selector
            Case 3
                If Not Shutters_Opening_Condition(3) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5703
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 2
                If Not Shutters_Opening_Condition(2) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5702
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 1
                If Not Shutters_Opening_Condition(1) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5701
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
        End Select
        If value = CheckState.Checked Then
            Select Case Shutter_Selector
                Case 1
                    ' The maximum opening time setting is multiplied by 1000 before sending, so a
                    ' setting of 60 is sent as "60000", followed by the sensor delay setting.
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveShutter, "OPEN", CStr(My.Settings.Def_Shutter_1_MaxOpeningTime * 1000), CStr(My.Settings.Def_Shutter_1_SensorDelay))
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, CheckState.Checked)
            End Select
        End If
        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    ' Clears the open relay by its pin on the rotary board; the command is skipped
                    ' while the rotary board is offline, though the Out cache still changes.
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, CheckState.Unchecked)
            End Select
        End If
    End Sub

    Public Property Shutter_Open(Shutter_Selector As Byte) As CheckState
        Get
            Return Shutter_Open_Get(Shutter_Selector)
        End Get
        Set(value As CheckState)
            Shutter_Open_Set(Shutter_Selector, value)
        End Set
    End Property

    ''' <summary>
    ''' Checked only when the close relay is on and the open relay is off; shutter 3 always reads
    ''' Unchecked.
    ''' </summary>
    Private ReadOnly Property Shutter_Close_Get(Shutter_Selector As Byte) As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then state = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then state = CheckState.Checked
            End Select
            Return state
        End Get
    End Property

    ''' <summary>
    ''' Closing counterpart of Shutter_Open_Set, with DriverError codes 5704 to 5706 when the order
    ''' rule refuses the move.
    ''' </summary>
    Private Sub Shutter_Close_Set(Shutter_Selector As Byte, value As CheckState)
        Select Case Shutter_Selector
            Case 1
                If Not Shutters_Closing_Condition(1) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5704
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 2
                If Not Shutters_Closing_Condition(2) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5705
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 3
                If Not Shutters_Closing_Condition(3) Then
                    Dome_TopLevel_Command.DriverError.ErrorNum = 5706
                    Dome_TopLevel_Command.DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
        End Select
        If value = CheckState.Checked Then
            Select Case Shutter_Selector
                Case 1
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveShutter, "CLOSE", CStr(My.Settings.Def_Shutter_1_MaxOpeningTime * 1000), CStr(My.Settings.Def_Shutter_1_SensorDelay))
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, CheckState.Checked)
            End Select
        End If
        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, CheckState.Unchecked)
            End Select
        End If
    End Sub

    Public Property Shutter_Close(Shutter_Selector As Byte) As CheckState
        Get
            Return Shutter_Close_Get(Shutter_Selector)
        End Get
        Set(value As CheckState)
            Shutter_Close_Set(Shutter_Selector, value)
        End Set
    End Property

    ''' <summary>
    ''' Checked when both relays of shutter 1 or 2 are off. Any assigned value stops the shutter:
    ''' shutter 1 through stopShutter on the main board, shutter 2 by clearing both rotary relays.
    ''' </summary>
    Public Property Shutter_Stop(Shutter_Selector As Byte) As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then state = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then state = CheckState.Checked
            End Select
            Return state
        End Get
        Set(value As CheckState)
            Select Case Shutter_Selector
                Case 1
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopShutter)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, CheckState.Unchecked)
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, CheckState.Unchecked)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Anything other than Checked reads as Unchecked here, while CCDOnOff, LightOnOff and FanOnOff
    ''' return the cached value as is, including Indeterminate.
    ''' </summary>
    Public Property TelescopeOnOff As CheckState
        Get
            Dim state As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then state = CheckState.Checked
            Return state
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.TelescopeOnOff, value)
        End Set
    End Property

    Public Property CCDOnOff As CheckState
        Get
            Return Out(CardIo.TOutRole.CCDOnOff)
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property

    Public Property LightOnOff As CheckState
        Get
            Return Out(CardIo.TOutRole.LightOnOff)
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.LightOnOff, value)
        End Set
    End Property

    Public Property FanOnOff As CheckState
        Get
            Return Out(CardIo.TOutRole.FanOnOff)
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.FanOnOff, value)
        End Set
    End Property

    Public Property REL_PowerReset_OnOff As CheckState
        Get
            Return Out(CardIo.TOutRole.Power_Reset_Main)
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Power_Reset_Main, value)
        End Set
    End Property

    ''' <summary>
    ''' ScopeSync, WindSync and WeatherProtect are local flags in the button cache. The poll does
    ''' not write these roles, so they keep the last value set here until CardInit clears them.
    ''' </summary>
    Public Property ScopeSync As CheckState
        Get
            Return Button(CardIo.TButtonRole.Button_Telescope_Sync)
        End Get
        Set(value As CheckState)
            Button(CardIo.TButtonRole.Button_Telescope_Sync) = value
        End Set
    End Property

    Public Property WindSync As CheckState
        Get
            Return Button(CardIo.TButtonRole.Button_Wind_Sync)
        End Get
        Set(value As CheckState)
            Button(CardIo.TButtonRole.Button_Wind_Sync) = value
        End Set
    End Property

    Public Property WeatherProtect As CheckState
        Get
            Return Button(CardIo.TButtonRole.Button_Weather_Protect)
        End Get
        Set(value As CheckState)
            Button(CardIo.TButtonRole.Button_Weather_Protect) = value
        End Set
    End Property

    ''' <summary>
    ''' Relay commands for the rotary board are dropped while it is offline; commands for the main
    ''' board are always sent. The pin enum is sent as its number, for example "7".
    ''' </summary>
    Private Sub CardSetDigitalChannel(board As CardIo.TBoardRole, relay As CardIo.TOutRole)
        If Not Card_Rotary_Connected And board = CardIo.TBoardRole.Rotary Then Exit Sub
        Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchOnRelay, CStr(OutRole_To_local_Out_Card_Pin(relay)))
    End Sub

    Private Sub CardClearDigitalChannel(board As CardIo.TBoardRole, relay As CardIo.TOutRole)
        If Not Card_Rotary_Connected And board = CardIo.TBoardRole.Rotary Then Exit Sub
        Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchOffRelay, CStr(OutRole_To_local_Out_Card_Pin(relay)))
    End Sub

    ''' <summary>
    ''' The Out cache is updated before the command, so getters show the requested state at once
    ''' even if the command is dropped or fails; the next poll with good data overwrites it.
    ''' Indeterminate updates the cache but sends nothing.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(board As CardIo.TBoardRole, relay As CardIo.TOutRole, state As CheckState)
        Out(relay) = state
        Select Case state
            Case CheckState.Checked
                CardSetDigitalChannel(board, relay)
            Case CheckState.Unchecked
                CardClearDigitalChannel(board, relay)
        End Select
    End Sub

    ''' <summary>
    ''' Returns "0" when the upper-cased reply contains ERROR, which includes the text
    ''' Arduino_Command builds on an exception. Otherwise it strips the echoed header, which is
    ''' present only when Arduino_Command returned the whole reply, and the CRLF. The version text
    ''' comes back in upper case.
    ''' </summary>
    Public ReadOnly Property Firmware_Version_Main As String
        Get
            Dim version As String = "0.0"
            version = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper()
            If Not (version.IndexOf("ERROR") < 0) Then
                Return "0"
            Else
                Dim commandName As String = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper()
                version = version.Replace(commandName & " | " & commandName & "|OK|", "")
                version = version.Replace(vbCrLf, "")
                Return version
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sends a getStatus first so the slave-online flag read next is current. The rotary board is
    ''' queried only when that flag is not Unchecked; otherwise the initial "0.0" passes through the
    ''' else branch and is returned. An error reply returns "0" and clears ErrorNum.
    ''' </summary>
    Public ReadOnly Property Firmware_Version_Rotary As String
        Get
            Dim version As String = "0.0"
            Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getStatus)
            If Dome_TopLevel_Command.card.Status_Complex.IS_SLAVE_ONLINE <> CheckState.Unchecked Then version = Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper()
            If Not (version.IndexOf("ERROR") < 0) Then
                Dome_TopLevel_Command.CardError.ErrorNum = 0
                Return "0"
            Else
                Dim commandName As String = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper()
                version = version.Replace("SLAVE=", "")
                version = version.Replace(commandName & " | " & commandName & "|OK|", "")
                version = version.Replace(vbCrLf, "")
                Return version
            End If
        End Get
    End Property

    Public ReadOnly Property CardVersionDll As String
        Get
            Return arduino.arduinodevice.DLLVersion
        End Get
    End Property

    Public Property OnOffAllState As CheckState
        Get
            Return mOnOfAllState
        End Get
        Set(value As CheckState)
            mOnOfAllState = value
        End Set
    End Property

    ''' <summary>
    ''' Counts relative to the base with the sign reversed: an encoder value of 32150 gives -150 and
    ''' 31900 gives 100. While ErrorNum is nonzero the last computed value is returned. The result
    ''' is also the value Set_Thermometers_And_Sensors_Values publishes.
    ''' </summary>
    Public ReadOnly Property CardRotateCounter_Read As Long
        Get
            If Dome_TopLevel_Command.CardError.ErrorNum = 0 Then
                m_CardRotateCounter = -1 * (m_encoder_1_Dome_value - m_counter_base)
                Return m_CardRotateCounter
            Else
                Return m_CardRotateCounter
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as CardRotateCounter_Read; CounterNr and direction are not read or
    ''' changed.
    ''' </summary>
    Public Function CardRotateCounter_Get(CounterNr As Integer, ByRef direction As CardIo.TDomeState) As Long
        Dim counter As Long = CardRotateCounter_Read
        Return counter
    End Function

    ''' <summary>
    ''' Sets the local value to the base at once, so the counter reads 0 right away, and writes the
    ''' same value to the board's encoder A. The next good poll replaces the local value with what
    ''' the board reports.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        m_encoder_1_Dome_value = m_counter_base
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setEncoderA, CStr(m_encoder_1_Dome_value))
    End Sub

    Public ReadOnly Property ErrorNum As Integer
        Get
            Return Dome_TopLevel_Command.CardError.ErrorNum
        End Get
    End Property

    ''' <summary>
    ''' With an encoder, the counter is the slave encoder value for every shutter. Without one, each
    ''' call adds 1 while opening and subtracts 1 while closing, so the count depends on how often
    ''' Shutter_Counter is read. A count above the maximum becomes the new saved maximum. The closed
    ''' state then forces 0, and the open state forces the maximum; for example, a count of 101
    ''' against a maximum of 100 saves 101 and reports 101 once open.
    ''' </summary>
    Private Sub Shutter_Counter_Get_Local(Shutter_Selector As Byte, Def_Shutter_Have_Encoder As Byte, ByRef m_shutter_Counter As Long, ByRef m_shutter_Counter_MaxValue As Long, ByRef m_encoder_Shutter_value As Long)
        If Def_Shutter_Have_Encoder <> 0 Then
            m_shutter_Counter = CLng(Dome_TopLevel_Command.My_CDbl(CStr(Status_Slave.Encoder_Value), "TempDecimal", "TempGroup"))
        Else
            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpening Then m_shutter_Counter = m_shutter_Counter + 1
            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClosing Then m_shutter_Counter = m_shutter_Counter - 1
        End If
        If m_shutter_Counter > m_shutter_Counter_MaxValue Then
            m_shutter_Counter_MaxValue = m_shutter_Counter
            Select Case Shutter_Selector
                Case 1
                    My.Settings.Def_Shutter_1_Counter_MaxValue = m_shutter_Counter_MaxValue
                Case 2
                    My.Settings.Def_Shutter_2_Counter_MaxValue = m_shutter_Counter_MaxValue
                Case 3
                    My.Settings.Def_Shutter_3_Counter_MaxValue = m_shutter_Counter_MaxValue
            End Select
        End If
        If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then
            m_shutter_Counter = 0
            m_encoder_Shutter_value = 0
        End If
        If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then m_shutter_Counter = m_shutter_Counter_MaxValue
    End Sub

    ''' <summary>
    ''' Writes the same value to both the counter and the encoder value; Shutter_Selector is not
    ''' read here.
    ''' </summary>
    Private Sub Shutter_Counter_Set(Shutter_Selector As Byte, value As Long, ByRef m_shutter_counter As Long, ByRef m_encoder_Shutter_value As Long)
        m_shutter_counter = value
        m_encoder_Shutter_value = value
    End Sub

    ''' <summary>
    ''' Reading recomputes the selected shutter's counter through Shutter_Counter_Get_Local; writing
    ''' sets both counter and encoder value. Selectors outside 1 to 3 read 0 and ignore writes.
    ''' </summary>
    Public Property Shutter_Counter(Shutter_Selector As Byte) As Long
        Get
            Dim counter As Long
            Select Case Shutter_Selector
                Case 1
                    Shutter_Counter_Get_Local(Shutter_Selector, CByte(My.Settings.Def_Shutter_1_Have_Encoder), m_shutter_1_counter, m_shutter_1_Counter_MaxValue, m_encoder_Shutter_1_value)
                    counter = m_shutter_1_counter
                Case 2
                    Shutter_Counter_Get_Local(Shutter_Selector, CByte(My.Settings.Def_Shutter_2_Have_Encoder), m_shutter_2_counter, m_shutter_2_Counter_MaxValue, m_encoder_Shutter_2_value)
                    counter = m_shutter_2_counter
                Case 3
                    Shutter_Counter_Get_Local(Shutter_Selector, CByte(My.Settings.Def_Shutter_3_Have_Encoder), m_shutter_3_counter, m_shutter_3_Counter_MaxValue, m_encoder_Shutter_3_value)
                    counter = m_shutter_3_counter
            End Select
            Return counter
        End Get
        Set(value As Long)
            Select Case Shutter_Selector
                Case 1
                    Shutter_Counter_Set(Shutter_Selector, value, m_shutter_1_counter, m_encoder_Shutter_1_value)
                Case 2
                    Shutter_Counter_Set(Shutter_Selector, value, m_shutter_2_counter, m_encoder_Shutter_2_value)
                Case 3
                    Shutter_Counter_Set(Shutter_Selector, value, m_shutter_3_counter, m_encoder_Shutter_3_value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored counter without recomputing it, and copies it into the matching
    ''' ShutterN_Encoder thermometer slot; selectors outside 1 to 3 return 0.
    ''' </summary>
    Public ReadOnly Property Shutter_Counter_Get(Shutter_Selector As Byte) As Long
        Get
            Dim counter As Long
            Select Case Shutter_Selector
                Case 1
                    Dome_TopLevel_Command.th(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder).Value = m_shutter_1_counter
                    counter = m_shutter_1_counter
                Case 2
                    Dome_TopLevel_Command.th(Class_Thermometers.Thermometer_Id.Shutter_2_Encoder).Value = m_shutter_2_counter
                    counter = m_shutter_2_counter
                Case 3
                    Dome_TopLevel_Command.th(Class_Thermometers.Thermometer_Id.Shutter_3_Encoder).Value = m_shutter_3_counter
                    counter = m_shutter_3_counter
            End Select
            Return counter
        End Get
    End Property

    Public Property Shutter_Counter_MaxValue(Shutter_Selector As Byte) As Long
        Get
            Dim maxValue As Long
            Select Case Shutter_Selector
                Case 1
                    maxValue = m_shutter_1_Counter_MaxValue
                Case 2
                    maxValue = m_shutter_2_Counter_MaxValue
                Case 3
                    maxValue = m_shutter_3_Counter_MaxValue
            End Select
            Return maxValue
        End Get
        Set(value As Long)
            Select Case Shutter_Selector
                Case 1
                    m_shutter_1_Counter_MaxValue = value
                Case 2
                    m_shutter_2_Counter_MaxValue = value
                Case 3
                    m_shutter_3_Counter_MaxValue = value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Angle is the maximum angle scaled by counter over maximum: 90 degrees, a counter of 50 and a
    ''' maximum of 100 give 45. A zero maximum returns 0 instead of the Infinity or NaN that Long
    ''' division by zero would give.
    ''' </summary>
    Public ReadOnly Property Shutter_Degrees_Position(Shutter_Selector As Byte) As Double
        Get
            Dim degrees As Double
            Select Case Shutter_Selector
                Case 1
                    If m_shutter_1_Counter_MaxValue = 0 Then
                        degrees = 0
                    Else
                        degrees = m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
                    End If
                Case 2
                    If m_shutter_2_Counter_MaxValue = 0 Then
                        degrees = 0
                    Else
                        degrees = m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
                    End If
                Case 3
                    If m_shutter_3_Counter_MaxValue = 0 Then
                        degrees = 0
                    Else
                        degrees = m_shutter_3_MaxOpening_Degree * (m_shutter_3_counter / m_shutter_3_Counter_MaxValue)
                    End If
            End Select
            Return degrees
        End Get
    End Property

    ''' <summary>
    ''' Starts the board's calibration, waits a fixed 6 s, then waits for the dome to stop before
    ''' reading the calibrated counts per rotation. Only a positive result is stored, rounded by
    ''' CUInt, so 36000.4 is saved as 36000.
    ''' </summary>
    Public Sub FullSystemCal(ScriptName As String)
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.calibrate)
        Dome_TopLevel_Command.Pause_Soft(6000)
        Dome_TopLevel_Command.Wait_For_Dome_Stop(ScriptName)
        Dim counterFor360 As Double = Dome_TopLevel_Command.My_CDbl(Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getCalibratedRotation), "TempDecimal", "TempGroup")
        If counterFor360 > 0 Then DomeAzCounterFor360 = CUInt(counterFor360)
    End Sub

    ''' <summary>
    ''' Clears thermostats and relay input switches on both boards; the rotary commands are sent
    ''' even while that board is offline. Local thermometer objects are then set to no thermostat
    ''' mode and no hardware control.
    ''' </summary>
    Public Sub Thermostats_Disable_All()
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearThermostats)
        Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.clearThermostats)
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearRelayInputSwitches)
        Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.clearRelayInputSwitches)
        For Each thermometer As Class_Thermometers.Class_Thrmometer In Dome_TopLevel_Command.th.thermometers
            thermometer.Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none
            thermometer.Thermostate_Controlled_By_Card_Hardware = False
        Next
    End Sub

    Public Sub Thermostats_Get_Settings_From_Card()
    End Sub

    ''' <summary>
    ''' Sends one thermostat rule to a board. DevControl is sent as HEATER. Temperature and
    ''' hysteresis are normalised through My_CDbl and sent with a dot decimal separator, so 21,5 is
    ''' sent as "21.5". The enabled flag is sent as "True" or "False". In DigitalInput mode the
    ''' relay follows an input pin instead, and a disabled rule sends pin 0. Mode none sends
    ''' nothing.
    ''' </summary>
    Public Sub Thermostat_Set_Settings_In_Card(board As CardIo.TBoardRole, thermometer_id As Class_Thermometers.Thermometer_Id, enabled As Boolean, mode As Class_Thermometers.Thermostate_Mode, Temperature As Double, Histeresis As Double, Relay_Number_1 As CardIo.TOutRole, Relay_Number_2 As CardIo.TOutRole, CompareThermometer_id As Class_Thermometers.Thermometer_Id)
        Dim modeText As String = "NONE"
        If mode = Class_Thermometers.Thermostate_Mode.Cooler Then modeText = "COOLER"
        If mode = Class_Thermometers.Thermostate_Mode.Heater Then modeText = "HEATER"
        If mode = Class_Thermometers.Thermostate_Mode.DevControl Then modeText = "HEATER"
        Dim relayPin As ArduinoLibrary.Arduino.Pins = OutRole_To_Card_Pin(board, Relay_Number_1)
        Dim thermometerPin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)
        Dim comparePin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, CompareThermometer_id)
        Dim temperatureText As String = Dome_TopLevel_Command.My_CDbl(CStr(Temperature), "TempDecimal", "TempGroup").ToString().Replace(",", ".")
        Dim hysteresisText As String = Dome_TopLevel_Command.My_CDbl(CStr(Histeresis), "TempDecimal", "TempGroup").ToString().Replace(",", ".")
        Select Case mode
            Case Class_Thermometers.Thermostate_Mode.Heater, Class_Thermometers.Thermostate_Mode.Cooler, Class_Thermometers.Thermostate_Mode.DevControl
                ' Without a comparison thermometer the last parameter is sent empty.
                If CompareThermometer_id = Class_Thermometers.Thermometer_Id.none Then
                    Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, CStr(thermometerPin), CStr(enabled), modeText, temperatureText, hysteresisText, CStr(relayPin), "")
                Else
                    Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, CStr(thermometerPin), CStr(enabled), modeText, temperatureText, hysteresisText, CStr(relayPin), CStr(comparePin))
                End If
            Case Class_Thermometers.Thermostate_Mode.DigitalInput
                Dim inputPin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)
                If Not enabled Then inputPin = CType(0, ArduinoLibrary.Arduino.Pins)
                Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchRelayWithInput, CStr(True), CStr(relayPin), CStr(inputPin), CStr(True))
        End Select
    End Sub

    ''' <summary>
    ''' Board-specific relay pins used for thermostat rules. Main rotate CW is 2 and CCW is 1, and
    ''' rotary shutter 1 open is 2 and close is 1, the reverse of OutRole_To_local_Out_Card_Pin. A
    ''' role not listed for a known board gets the enum's default 0; an unknown board gets 254.
    ''' </summary>
    Private Function OutRole_To_Card_Pin(board As CardIo.TBoardRole, role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins
        Dim pin As ArduinoLibrary.Arduino.Pins
        Select Case board
            Case CardIo.TBoardRole.Main
                Select Case role
                    Case CardIo.TOutRole.RotateCW
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.RotateCCW
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.TelescopeOnOff
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.CCDOnOff
                        pin = CType(9, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Power_Reset_Main
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_Main_InBox
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_Main_Motor
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_PWM_1_Main
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_PWM_2_Main
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                End Select
            Case CardIo.TBoardRole.Rotary
                Select Case role
                    Case CardIo.TOutRole.Shutter_1_Open
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Shutter_1_Close
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.FanOnOff
                        pin = CType(9, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.LightOnOff
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Power_Reset_Shutter
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_Shutter_InBox
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_Shutter_Motor
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_PWM_1_Slave
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TOutRole.Heater_PWM_2_Slave
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                End Select
            Case Else
                pin = CType(254, ArduinoLibrary.Arduino.Pins)
        End Select
        Return pin
    End Function

    ''' <summary>
    ''' Board-specific input pin map with the same fallbacks: 0 for a role not listed on a known
    ''' board and 254 for an unknown board.
    ''' </summary>
    Private Function InpRole_To_local_Inp_Card_Pin(board As CardIo.TBoardRole, role As CardIo.TInpRole) As ArduinoLibrary.Arduino.Pins
        Dim pin As ArduinoLibrary.Arduino.Pins
        Select Case board
            Case CardIo.TBoardRole.Main
                Select Case role
                    Case CardIo.TInpRole.Dome_Ls_Close
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_LS_Open
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Encoder_Sensor
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Rain
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Cloud
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Telescope_AtHome
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_At_Home
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_230V_Detect
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                End Select
            Case CardIo.TBoardRole.Rotary
                Select Case role
                    Case CardIo.TInpRole.Shutter_1_Close
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_1_Open
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Encoder_Sensor
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Rain
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Cloud
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Telescope_AtHome
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_At_Home
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_230V_Detect
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                End Select
            Case Else
                pin = CType(254, ArduinoLibrary.Arduino.Pins)
        End Select
        Return pin
    End Function

    ''' <summary>
    ''' Maps thermometers and digital sensors to the board's sensor slots, so several ids share a
    ''' number (InBox heater, cloudy and power failure all use 1). Anything unmatched, including an
    ''' unknown board, returns 0.
    ''' </summary>
    Private Function ThermometerRole_To_Local_Card_Pin(board As CardIo.TBoardRole, thermometer_id As Class_Thermometers.Thermometer_Id) As ArduinoLibrary.Arduino.Pins
        Dim pin As ArduinoLibrary.Arduino.Pins = CType(0, ArduinoLibrary.Arduino.Pins)
        Select Case board
            Case CardIo.TBoardRole.Main
                Select Case thermometer_id
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Out
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Temperature
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Ambient
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Sensor
                        pin = CType(9, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Dome_At_Home_Sensor
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Scope_At_Home_Sensor
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Dome_Encoder_Sensor
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_LS_Open
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_LS_Close
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Rain_Sensor
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Cloud_Sensor
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Cloudy_Sensor
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Power_Failure_Sensor
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                End Select
            Case CardIo.TBoardRole.Rotary
                Select Case thermometer_id
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Temperature
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor
                        pin = CType(9, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Dome_At_Home_Sensor
                        pin = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Scope_At_Home_Sensor
                        pin = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Dome_Encoder_Sensor
                        pin = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_LS_Open
                        pin = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_LS_Close
                        pin = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor
                        pin = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor
                        pin = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Power_Failure_Sensor
                        pin = CType(1, ArduinoLibrary.Arduino.Pins)
                End Select
        End Select
        Return pin
    End Function

    Public Sub Read_InternalSensors()
    End Sub

    ''' <summary>
    ''' Publishes the cached status to the top-level thermometer table. The main block runs while
    ''' the last command had no transport error and the rotary block while the slave is online, each
    ''' in its own Try, so an exception partway leaves later slots of that block with their old
    ''' values. Nothing is published when the table does not exist yet.
    ''' </summary>
    Public Sub Set_Thermometers_And_Sensors_Values()
        Dim mainConnected As Boolean = Card_Main_Connected
        Dim rotaryConnected As Boolean = Card_Rotary_Connected
        If Dome_TopLevel_Command.th Is Nothing Then Exit Sub
        If mainConnected Then
            Try
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) = m_shutter_link
                ' m_CardRotateCounter changes only when CardRotateCounter_Read runs, so this slot
                ' shows the value from the last read.
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Dome_Encoder_Value) = m_CardRotateCounter
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Dome_Azimuth_Value) = Dome_TopLevel_Command.DomeAz
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Internal_Voltage) = Status_Main.Vcc
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage) = Status_Main.Voltage064V
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater) = Status_Main.Thermometer_PCB
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater) = Status_Main.Thermometer_OneWire_1
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Out) = Status_Main.Thermometer_OneWire_2
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1) = Status_Main.Thermometer_OneWire_3
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2) = Status_Main.Thermometer_OneWire_4
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Ambient) = Status_Main.Pirometer_Ambient
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Sensor) = Status_Main.Pirometer_Sensor
                ' The cloud-sensor value is corrected by the top-level helper from the pyrometer
                ' sensor and ambient readings, the outdoor one-wire temperature, the rain input
                ' and PWM 1 as a CheckState.
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Program_Temperature_Pirometer_Cloud_Sensor) = Dome_TopLevel_Command.Pirometer_Temp_Correction(Status_Main.Pirometer_Sensor, Status_Main.Pirometer_Ambient, Status_Main.Thermometer_OneWire_2, Status_Main.Rain, CType(Status_Main.PWM_1, CheckState))
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature) = Status_Main.Higrometer_Temperature
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Humidity) = Status_Main.Higrometer_Humidity
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Program_DewPoint) = Dome_TopLevel_Command.m_Weather.Dew_Point(Status_Main.Higrometer_Temperature, Status_Main.Higrometer_Humidity)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Temperature) = Status_Main.Barometer_Temperature
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Preasure) = Status_Main.Barometer_Pressure
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Pt100) = Status_Main.T_PT100
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Loop_Time) = Status_Main.LoopTime
                ' CInt of a CheckState gives 0, 1 or 2, unlike the combined sensors at the end,
                ' which use CInt of a Boolean and give 0 or -1.
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Cloud_Sensor) = CInt(Status_Main.Cloud)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Rain_Sensor) = CInt(Status_Main.Rain)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Dome_At_Home_Sensor) = CInt(Status_Main.DomeAtHome)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Dome_Encoder_Sensor) = CInt(Status_Main.EncoderSensor)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Scope_At_Home_Sensor) = CInt(Status_Main.TelescopeAtHome)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_LS_Open) = CInt(Status_Main.LS_Open)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_LS_Close) = CInt(Status_Main.LS_Close)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Power_Failure_Sensor) = CInt(Status_Main.Detect230V)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Cloudy_Sensor) = CInt(Status_Main.Cloudy)
            Catch ex As Exception

            End Try
        End If
        If rotaryConnected Then
            Try
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) = m_shutter_link
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater) = Status_Slave.Thermometer_PCB
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater) = Status_Slave.Thermometer_OneWire_1
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out) = Status_Slave.Thermometer_OneWire_2
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1) = Status_Slave.Thermometer_OneWire_3
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2) = Status_Slave.Thermometer_OneWire_4
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient) = Status_Slave.Pirometer_Ambient
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor) = Status_Slave.Pirometer_Sensor
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor) = Dome_TopLevel_Command.Pirometer_Temp_Correction(Status_Slave.Pirometer_Sensor, Status_Slave.Pirometer_Ambient, Status_Slave.Thermometer_OneWire_2, Status_Slave.Rain, CType(Status_Slave.PWM_1, CheckState))
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature) = Status_Slave.Higrometer_Temperature
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Humidity) = Status_Slave.Higrometer_Humidity
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Program_DewPoint) = Dome_TopLevel_Command.m_Weather.Dew_Point(Status_Slave.Higrometer_Temperature, Status_Slave.Higrometer_Humidity)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Temperature) = Status_Slave.Barometer_Temperature
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Preasure) = Status_Slave.Barometer_Pressure
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Pt100) = Status_Slave.T_PT100
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Loop_Time) = Status_Slave.LoopTime
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor) = CInt(Status_Slave.Cloud)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor) = CInt(Status_Slave.Rain)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Dome_At_Home_Sensor) = CInt(Status_Slave.DomeAtHome)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Dome_Encoder_Sensor) = CInt(Status_Slave.EncoderSensor)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Scope_At_Home_Sensor) = CInt(Status_Slave.TelescopeAtHome)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_LS_Open) = CInt(Status_Slave.LS_Open)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_LS_Close) = CInt(Status_Slave.LS_Close)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Power_Failure_Sensor) = CInt(Status_Slave.Detect230V)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor) = CInt(Status_Slave.Cloudy)
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder) = m_encoder_Shutter_1_value
                ' Shutter states are recomputed from the caches and stored as their numeric enum
                ' values.
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_1_State) = CInt(Shutter_State(1))
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_2_Encoder) = m_encoder_Shutter_2_value
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_2_State) = CInt(Shutter_State(2))
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_3_Encoder) = m_encoder_Shutter_3_value
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_3_State) = CInt(Shutter_State(3))
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage) = Status_Slave.Vcc
                Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage) = Status_Slave.Voltage064V
            Catch ex As Exception

            End Try
        End If
        Try
            ' The combined sensors are -1 (CInt of True) when either board reports Checked, the value
            ' the rain icon looks for. Status_Slave may still hold old values when the rotary board
            ' is offline.
            Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Main_Or_Slave) = CInt(Status_Main.Cloud = CheckState.Checked Or Status_Slave.Cloud = CheckState.Checked)
            Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Rain_Sensor_Main_Or_Slave) = CInt(Status_Main.Rain = CheckState.Checked Or Status_Slave.Rain = CheckState.Checked)
            Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloudy_Sensor_Main_Or_Slave) = CInt(Status_Main.Cloudy = CheckState.Checked Or Status_Slave.Cloudy = CheckState.Checked)
            ' Only the main board's 230 V input is used. The value is -1 whenever the main board
            ' does not report 230 V as Checked.
            Dome_TopLevel_Command.th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Power_Failure_Sensor_Main_Or_Slave) = CInt(Not (Status_Main.Detect230V = CheckState.Checked))
        Catch ex As Exception

        End Try
    End Sub
    #Enable Warning BC42105 ' Function doesn't return a value on all code paths
    #Enable Warning BC42105 ' Function doesn't return a value on all code paths
    #Enable Warning BC42105 ' Function doesn't return a value on all code paths
End Class
