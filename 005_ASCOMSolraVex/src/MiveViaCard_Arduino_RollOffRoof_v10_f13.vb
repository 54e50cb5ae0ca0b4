' Drives a roll-off roof controller built from a main Arduino board and a rotary (slave) board,
' through one ArduinoLibrary.Arduino object. CardOpen configures and connects the device, checks
' it with a firmware query and starts a BackgroundWorker. That worker's loop sends getStatus,
' copies the parsed Status_Main and Status_Slave records into role-indexed input, output and
' button arrays, and pushes sensor values into the shared th thermometer table. Most getters
' answer from those cached arrays. Setters send commands through Arduino_Command, which admits one
' command at a time through a busy flag and records failures in CardError.ErrorNum. Shutter moves
' first pass interlock rules across three shutters.
Imports ASCOM.SolraVex.Dome_TopLevel_Command
Imports ASCOM.SolraVex.Class_Thermometers
Imports ASCOM.Utilities
Imports System.Math

Imports Microsoft.VisualBasic.DateAndTime
Imports System.IO.Ports

Imports Microsoft.VisualBasic.Devices
Imports Microsoft.VisualBasic
Imports System.ComponentModel

''' <summary>
''' Each instance owns one device connection and the cached card state. The background poll loop and
''' public callers read and write the same fields, and commands to the boards are serialised only
''' inside Arduino_Command.
''' </summary>
Public Class MiveViaCard_Arduino_RollOffRoof_v10_f13
    ''' <summary>
    ''' Identifies the card kind; FTDIDeviceName turns it into a display name through
    ''' Class_Card_Types.Get_Name.
    ''' </summary>
    Public CardType As Class_Card_Types.TCardTypes = Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13


    ''' <summary>
    ''' Single connection object for both boards. Arduino_Set_Card_Parameters fills its
    ''' arduinodevice, Arduino_Command sends every command through it with a board role, and after
    ''' getStatus the poll copies its Status_Master, Status_Slave and Status_Complex records.
    ''' </summary>
    Public arduino As ArduinoLibrary.Arduino = New ArduinoLibrary.Arduino

    '********************************************************************************************************************
    '***
    '***         New card interface
    '***
    '********************************************************************************************************************

    Private m_counter_base = 32000
    ''' <summary>
    ''' Last dome count computed by CardRotateCounter_Read; it keeps its value while ErrorNum is
    ''' nonzero, so readers get the last good count.
    ''' </summary>
    Private m_CardRotateCounter As Long = 0


    ''' <summary>
    ''' Upper bound for the role-indexed arrays below. A VB array declared with 50 has indexes 0 to
    ''' 50, so a role enum value above 50 makes Inp, Out or Button throw IndexOutOfRangeException.
    ''' CardInit clears only indexes 0 to 49.
    ''' </summary>
    Private InpOutArraySize = 50
    Public DefInputName(InpOutArraySize) As String
    Public DefOutputName(InpOutArraySize) As String
    Public DefButtonName(InpOutArraySize) As String


    ''' <summary>
    ''' Backing arrays for the Inp, Out and Button properties, indexed by the numeric value of the
    ''' role enums. Each good poll overwrites the roles it maps; roles it does not map keep whatever
    ''' was last written locally.
    ''' </summary>
    Private mInp(InpOutArraySize) As CheckState
    Private mOut(InpOutArraySize) As CheckState
    Private mButton(InpOutArraySize) As CheckState

    Private mInputName(InpOutArraySize) As String
    Private mOutputName(InpOutArraySize) As String
    Private mButtonName(InpOutArraySize) As String

    ''' <summary>
    ''' Connection flags that the poll refreshes. They decide which status record is copied, and the
    ''' rotary flag also decides whether relay commands for the rotary board are sent at all.
    ''' </summary>
    Private m_Card_Rotary_Connected = False
    Private m_Card_Main_Connected = False


    ''' <summary>
    ''' Raw reply text of the latest getStatus poll, kept as received before any parsing.
    ''' </summary>
    Public CardState As String = ""
    Public CardStateOld As String = ""
    '===================================================================================================================
    '=== current and previous script action
    '===================================================================================================================
    Private CardActionCurrent As ASCOM.SolraVex.Dome_TopLevel_Command.Action_Command
    Private CardActionOld As ASCOM.SolraVex.Dome_TopLevel_Command.Action_Command


    ''' <summary>
    ''' Dome_State is rewritten each time the DomeState getter runs, and DomeStateTxt reads it
    ''' without recomputing, so the text reflects the last DomeState evaluation. Dome_Command is set
    ''' from outside and matters to DomeState only when it is DomeRotateTo.
    ''' </summary>
    Private Dome_State As ASCOM.SolraVex.CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As ASCOM.SolraVex.CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As ASCOM.SolraVex.CardIo.TDomeState = CardIo.TDomeState.DomeStop
    ''' <summary>
    ''' Per-shutter command and state stores behind Shutter_Command, Shutter_CommandOld and the
    ''' Shutter_State setter. The Shutter_State getter does not read these; it derives its answer
    ''' from limit inputs and relay outputs.
    ''' </summary>
    Private m_Shutter_1_State As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private m_Shutter_2_State As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private m_Shutter_3_State As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_3_Command As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_3_Command_Old As ASCOM.SolraVex.CardIo.TShutterState = CardIo.TShutterState.ShutterStop


    ''' <summary>
    ''' Raw dome encoder reading. It starts at m_counter_base, so CardRotateCounter_Read gives 0
    ''' until a poll or CardRotateCounter_Reset changes it.
    ''' </summary>
    Private m_encoder_1_Dome_value As Long = m_counter_base


    ''' <summary>
    ''' NaN marks a voltage not yet read; the poll replaces it only after a good status read from
    ''' the matching board.
    ''' </summary>
    Private m_vcc_main_value As Double = Double.NaN
    Private m_vcc_slave_value As Double = Double.NaN


    ''' <summary>
    ''' Link indicator published to the thermometer table: 100 while the rotary board counts as
    ''' connected, 0 otherwise.
    ''' </summary>
    Private m_shutter_link As Double = Double.NaN


    '*****************************************************************************************
    '***
    '***     Reset if card was switched off
    '***
    Private m_Card_Was_Reseted As Byte = 0


    '*****************************************************************************************
    '***
    '***           set All Relay ON/OFF
    '***
    Private mOnOfAllState As System.Windows.Forms.CheckState = CheckState.Unchecked

    ''' <summary>
    ''' Latest parsed status records. They are replaced only after a poll without a command error.
    ''' Between good polls and after failures the previous values stay, and they are still pushed to
    ''' the thermometer table.
    ''' </summary>
    Public Status_Main As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Slave As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Complex As New ArduinoLibrary.Arduino.Card_Status_Complex


    '*****************************************************************************************
    '***
    '***   Background worker process
    '***
    Public WithEvents BackGround_Card_State As BackgroundWorker 'These can raise events

    Private last_Get_Status_Time = Now

    '*****************************************************************************************
    '***
    '*** Background
    '***
    Public Sub Background_Worker_Start_Card_State()
        ' Assigning a new worker to the WithEvents field moves the Handles binding of the DoWork
        ' handler to the new instance. The previous instance is only dereferenced here, not
        ' cancelled.
        Me.BackGround_Card_State = Nothing
        Me.BackGround_Card_State = New BackgroundWorker
        Me.BackGround_Card_State.WorkerSupportsCancellation = True
        Me.BackGround_Card_State.WorkerReportsProgress = True
        Me.BackGround_Card_State.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Only requests cancellation. The loop sees CancellationPending at the top of its next pass,
    ''' so a pass already running finishes its poll and pause first. The empty Catch covers a call
    ''' made before any worker exists, when the field is Nothing.
    ''' </summary>
    Public Sub Background_Worker_Stop_Card_State()

        Try
            BackGround_Card_State.CancelAsync()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Polling loop run on the worker's thread. Each pass checks for program end, refreshes the
    ''' card state when due, waits the configured loop time and reports a pass count. It ends only
    ''' when cancellation is requested.
    ''' </summary>
    Private Sub BackGround_Card_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Card_State.DoWork  'Handles the DoWork event
        Dim i As Integer = 0
        If Not BackGround_Card_State.CancellationPending() Then


            While Not BackGround_Card_State Is Nothing And Not BackGround_Card_State.CancellationPending


                ' When the top-level action has reached Info_Program_End, this asks the separate
                ' dome command worker to stop; this loop itself keeps running until its own
                ' cancellation.
                If (Dome_TopLevel_Command.DomeActionOld = Dome_TopLevel_Command.Action_Command.Info_Program_End) Then
                    'stop now backgroundworker process
                    Dome_TopLevel_Command.BackGround_Dome_Command.CancelAsync()

                End If

                Try
                    ' DateDiff counts whole seconds, so the status is read at most about once
                    ' per second. In the RollOffRoofSimulator communication mode it is read on
                    ' every pass instead. last_Get_Status_Time starts at construction time, so
                    ' the first read comes at least one second after the object is created.
                    Dim delta_seconds As Long = DateDiff(DateInterval.Second, last_Get_Status_Time, Now())
                    If delta_seconds >= 1 Or Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode) = ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum.RollOffRoofSimulator Then

                        last_Get_Status_Time = Now
                        ' Order matters here. The card arrays are refreshed first; then the dome
                        ' direction and position are derived from DomeState, which reads the relay
                        ' outputs just copied; only then does _CheckCardConnection run. Any
                        ' exception skips the rest of the pass but not the pause.
                        Read_Card_Inputs_Outputs_Buttons_State()

                        Dome_TopLevel_Command.GetDomeMoveDirectionAndDomeAzPosition(DomeState)

                        Dome_TopLevel_Command._CheckCardConnection()

                    End If
                Catch ex As Exception

                End Try

                ' The pause is read from settings on every pass, so a change to
                ' Def_Card_Read_Loop_Time_in_Miliseconds takes effect on the next pass.
                Dome_TopLevel_Command.Pause_Soft(My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds)

                ' The progress value cycles 0 to 999 and is passed to ReportProgress as is; it
                ' counts passes rather than giving a percentage.
                i += 1
                If i > 999 Then i = 0
                BackGround_Card_State.ReportProgress(i)
            End While


        End If



    End Sub

    '*****************************************************************************************
    '***
    '***     Gey and set CardCounts
    '***
    Private m_cardcounts As Integer = 0

    ''' <summary>
    ''' 0 means no usable card. CardInit sets it to 1 after the device connects and answers the
    ''' firmware query without error.
    ''' </summary>
    Public Property CardCounts() As Integer
        Get
            Return m_cardcounts
        End Get
        Set(ByVal Value As Integer)
            m_cardcounts = Value
        End Set
    End Property

    ''' <summary>
    ''' Reports the connection state of the library object, which can differ from CardCounts, for
    ''' example after a failed firmware query.
    ''' </summary>
    Public ReadOnly Property CardExists As Boolean
        Get
            Return arduino.Connected

        End Get
    End Property

    '*****************************************************************************************
    '***
    '***               check if cards are offline
    '***
    Private Property Card_Rotary_Connected As Boolean
        Get
            Return m_Card_Rotary_Connected
        End Get
        Set(ByVal value As Boolean)
            m_Card_Rotary_Connected = value
        End Set
    End Property
    ''' <summary>
    ''' Busy flag and its lock object. Arduino_Command checks and sets the flag under the lock so
    ''' that one command at a time goes to the device, up to its wait limit.
    ''' </summary>
    Private lock_Arduino_Command_In_Progress As Boolean = False
    Private ReadOnly lock_Arduino_Command_Sync As New Object

    Private m_power_state As CheckState = CheckState.Checked

    Private Property Card_Main_Connected As Boolean
        Get
            Return m_Card_Main_Connected
        End Get
        Set(ByVal value As Boolean)
            m_Card_Main_Connected = value
        End Set
    End Property


    ''' <summary>
    ''' Clears the cached I/O arrays, then counts the card. In mode "none" the count is 0 and the
    ''' device is not touched. Otherwise the device is configured and connected only while no card
    ''' is counted yet, and the count becomes 1 when ErrorNum is 0 afterwards. The untyped return
    ''' value holds the same count.
    ''' </summary>
    Private Function CardInit()
        Dim i

        For i = 0 To InpOutArraySize - 1
            Inp(i) = CheckState.Unchecked
            Out(i) = CheckState.Unchecked
            Button(i) = CheckState.Unchecked
        Next


        'check if card is connected
        'and increase CardCount
        If My.Settings.Def_Arduino_Communication_Mode = "none" Then
            CardCounts = 0
            CardInit = 0
        Else

            If CardCounts = 0 Then Arduino_Set_Card_Parameters()
            ' When CardCounts is already 1, setup is skipped and the count stays 1 as long as
            ' ErrorNum is 0.
            If ErrorNum = 0 Then CardCounts = 1

            If CardCounts = 1 Then

                '***************************************************************************
                '***
                '***       do some init here
                '***
            End If
            CardInit = CardCounts

        End If

    End Function

    '*****************************************************************************************
    '***
    '***  open card
    '***  Set CardCount if no card attached to win system it will return 0
    '***
    Public Function CardOpen(ByVal Card_Type As Class_Card_Types.TCardTypes)

        'read again the number of cards connected
        'if only one card is connected the this card will be selected
        If CardCounts = 0 Then
            Call CardInit()
        End If

        If CardCounts > 0 Then

            If ErrorNum = 0 Then
                DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
            End If

        Else
            CardCounts = 0
        End If
        ' Error 100 is one of the codes CardCriticalErrors reports as critical.
        If CardCounts = 0 Then CardError.ErrorNum = 100

        ' The polling worker starts even when no card was counted; its passes then fail inside the
        ' loop's Try, so the failures do not stop the worker.
        Background_Worker_Start_Card_State()
        CardOpen = CardCounts
    End Function

    ''' <summary>
    ''' Disconnects first and then requests the worker to stop. Because cancellation is only a
    ''' request, one more poll pass can run against the closed connection.
    ''' </summary>
    Public Sub CardClose()


        '*****************************************************************************************
        '***
        '***  close shutter communication port
        '***
        arduino.DisConnect(arduino.arduinodevice, CardError.ErrorNum)
        Background_Worker_Stop_Card_State()

    End Sub

    ''' <summary>
    ''' Shared helper that converts the mode string from settings in one place. It serves both
    ''' device configuration and the loop's simulator check.
    ''' </summary>
    Public Shared Function Communication_Mode_Get(ByVal mode As String) As ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum
        Return Dome_TopLevel_Command.Get_Communication_Mode(mode)
    End Function

    ''' <summary>
    ''' Fills the device description from settings, registers it with the library, sets the log
    ''' files and connects. A getFirmwareVersion query then serves as the presence check that
    ''' CardInit relies on.
    ''' </summary>
    Private Sub Arduino_Set_Card_Parameters()
        arduino.arduinodevice.responce = "SD_ROLLOFF"
        arduino.arduinodevice.password = My.Settings.Def_Arduino_Password
        arduino.arduinodevice.name = "mivevia"
        arduino.arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
        arduino.arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
        arduino.arduinodevice.communication_mode = Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)
        arduino.arduinoDevices.Add(arduino.arduinodevice)

        ' These names are set on the shared Helper type, so they apply to every Arduino object in
        ' the process.
        ArduinoLibrary.Helper.Log_FileName_Command = log.GetLogFileName("Arduino_Commads_Log.txt")
        ArduinoLibrary.Helper.Log_FileName_Error = log.GetLogFileName("Arduino_Error_Log.txt")


        ' Whatever error Connect leaves in ErrorNum is cleared right after, so success is judged
        ' by the firmware query alone. Arduino_Command sets 7000 when that query fails, and
        ' CardCounts is then forced to 0.
        arduino.Connect(arduino.arduinodevice, CardError.ErrorNum)
        CardError.ErrorNum = 0

        Dim responce As String = ""
        responce = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion)
        If ErrorNum <> 0 Then
            CardCounts = 0
            Exit Sub
        End If


    End Sub


    '*****************************************************************************************
    '***
    '***         Card commands and and local variable
    '***
    '*****************************************************************************************
    Private Function OutRole_To_local_Out_Card_Pin(ByVal role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins
        ' This maps an output role to the pin number used by switchOnRelay and switchOffRelay.
        ' Main and rotary roles reuse the same numbers because the board is passed separately,
        ' and roles not listed give 254. OutRole_To_Card_Pin is a separate table used
        ' for thermostat relays, so a wiring change has to be made in both tables.
        Dim pin As Byte
        Select Case role

            Case CardIo.TOutRole.RotateCW
                pin = CType(1, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.RotateCCW
                pin = CType(2, ArduinoLibrary.Arduino.Pins)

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




            ' Shutter roles reuse pins 1 and 2, with open and close the other way round from
            ' OutRole_To_Card_Pin's rotary table: Shutter_1_Open is 1 here but 2 there. Several
            ' roles share a pin, such as Shutter_2_Open, Shutter_2_Selector and LightOnOff, which
            ' all give 7.
            Case CardIo.TOutRole.Shutter_1_Close


                pin = CType(2, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Open
                pin = CType(1, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Open
                pin = CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Close
                pin = CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Selector
                pin = CType(8, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Selector
                pin = CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_3_Selector
                pin = CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.LightOnOff
                pin = CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.FanOnOff
                pin = CType(9, ArduinoLibrary.Arduino.Pins)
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

            Case Else
                pin = CType(254, ArduinoLibrary.Arduino.Pins)
        End Select

        OutRole_To_local_Out_Card_Pin = pin
    End Function


    ''' <summary>
    ''' Converts the role to a name by numeric value in the library's Boards enum, so it relies on
    ''' TBoardRole and Boards sharing numbering. Enum.GetName gives Nothing when no member has that
    ''' value.
    ''' </summary>
    Private Function Arduino_Boards_To_Txt(ByVal Board As CardIo.TBoardRole) As String
        Dim board_name As String
        board_name = System.Enum.GetName(GetType(ArduinoLibrary.Arduino.Boards), Board)
        Return board_name
    End Function


    ''' <summary>
    ''' Sends one command to a board and returns either the status token or the full reply.
    ''' Command_ToString renders the command and its optional parameters. CardError.ErrorNum is
    ''' reset to 0, then set to 7000 on a transport error, a non-OK status or an exception, so
    ''' callers read ErrorNum right after the call.
    ''' </summary>
    Public Function Arduino_Command(ByVal board As CardIo.TBoardRole, command As ArduinoLibrary.Arduino.Commands, Optional ByVal param1 As String = "", Optional ByVal param2 As String = "", Optional ByVal param3 As String = "", Optional ByVal param4 As String = "", Optional ByVal param5 As String = "", Optional ByVal param6 As String = "", Optional ByVal param7 As String = "") As String

        If arduino Is Nothing Then Return ""

        ' Waits for the busy flag in steps of 100 ms. Once wait_count passes 50, after about 5.1
        ' s, the flag is taken even though it is still set, so a command left hanging cannot block
        ' later ones indefinitely.
        Dim wait_count As Integer = 0
        Do
            SyncLock lock_Arduino_Command_Sync
                If Not lock_Arduino_Command_In_Progress Or wait_count > 50 Then
                    lock_Arduino_Command_In_Progress = True
                    Exit Do
                End If
            End SyncLock
            Pause_Soft(100)
            wait_count += 1
            If wait_count > 100 Then wait_count = 0
        Loop

        Dim commands As String = ""
        Dim response As String = ""
        ' Several separators are listed so that the token positions below do not depend on which
        ' delimiter or spacing the board uses.
        Dim separators() As Char = {"|", " ", ";", vbTab, ","}

        Dim command_string As String = ArduinoLibrary.Arduino.Command_ToString(command, param1, param2, param3, param4, param5, param6, param7)
        commands = command_string
        ' A _none command sends param1 unchanged in place of the built command string. The built
        ' string is still used for the error text in the Catch.
        If command = ArduinoLibrary.Arduino.Commands._none Then commands = param1

        ' ErrorNum is cleared before each command, so an earlier failure is forgotten as soon as
        ' any later command is sent.
        CardError.ErrorNum = 0

        Try
            lock_Arduino_Command_In_Progress = True
            response = arduino.execute(arduino.arduinodevice, board, commands)
            log.Debug_On_Console(commands)
            log.Debug_On_Console(response)

            ' On a transport error reported by the library, the raw reply is returned unparsed and
            ' the command text is added to the error log.
            If arduino.last_command_Error_Status Then
                CardError.ErrorNum = 7000
                CardError.AddToErrorLog(7000, commands)
                lock_Arduino_Command_In_Progress = False
                Return response
            End If

            ' The third token is the status. For a reply shaped like "C | C|OK|1.2", where C is
            ' the command text, the tokens are C, C, OK and 1.2. With more than three tokens the
            ' whole reply is returned so callers can extract data. With exactly three, just the
            ' status token is returned. Fewer than three make tokens(2) throw and fall into the
            ' Catch.
            Dim tokens() As String = response.Split(separators, StringSplitOptions.RemoveEmptyEntries)
            If tokens(2) <> "OK" Then
                CardError.ErrorNum = 7000
            End If


            If tokens.Length > 3 Then

                lock_Arduino_Command_In_Progress = False
                Return response
            Else

                lock_Arduino_Command_In_Progress = False
                Return tokens(2)
            End If


        Catch ex As Exception
            ' The returned text contains "|Error|", which Firmware_Version_Main and
            ' Firmware_Version_Rotary detect after upper-casing. The busy flag is released on
            ' every exit path.
            CardError.ErrorNum = 7000
            lock_Arduino_Command_In_Progress = False
            Return ArduinoLibrary.Arduino.Command_ToString(command) & "|Error|" & CardError.Error2Txt(ErrorNum).Trim

        End Try

    End Function


    ''' <summary>
    ''' Default indexer, so card(role) reads the cached input. The role's numeric value is the array
    ''' index, and nothing is sent to the board.
    ''' </summary>
    Default Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Inp = mInp(i)
        End Get
        Set(ByVal Value As CheckState)
            mInp(i) = Value
        End Set
    End Property

    Public Property Out(ByVal i As CardIo.TOutRole) As CheckState
        Get
            Out = mOut(i)
        End Get
        Set(ByVal Value As CheckState)
            mOut(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Physical buttons are filled by the poll. ScopeSync, WindSync and WeatherProtect use roles
    ''' the poll never writes, so those entries act as local flags.
    ''' </summary>
    Public Property Button(ByVal i As CardIo.TButtonRole) As CheckState
        '*****************************************************************************************
        '***
        '****  reads the state of device []
        '****  example Main_Controller.LoWord.Bit0: Main
        '****             board 1st relay is delivered from 0 and device from 0 first bit

        Get
            Button = mButton(i)


        End Get
        Set(ByVal Value As CheckState)
            mButton(i) = Value
        End Set
    End Property

    '*****************************************************************************************
    '***
    '****  read all card output and input, update local variables
    '****


    Private Sub Read_Card_Inputs_Outputs_Buttons_State()

        ' A single getStatus to the main board is sent, and the raw reply is kept as
        ' CardState. The parsed records are then taken from the arduino object.
        Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getStatus)
        CardState = r

        Dim a = ArduinoLibrary.Helper.CheckStatusFormat(ArduinoLibrary.Arduino.Boards.slave, r)

        Card_Rotary_Connected = arduino.Status_Complex.IS_SLAVE_ONLINE = CheckState.Checked
        Card_Rotary_Connected = True


        ' CInt(True) is -1 in VB, so negating it gives 100 when the rotary board counts as
        ' connected and 0 when it does not.
        m_shutter_link = -CInt(Card_Rotary_Connected) * 100

        Card_Main_Connected = False

        '*****************************************************************************************
        '***
        '***   Read Encoder Value
        '***
        If Card_Main_Connected Then
            ' Main-board values are copied only when the last command had no error, so a failed
            ' poll leaves the previous inputs, outputs and readings in place.
            If arduino.last_command_Error_Status = ArduinoLibrary.Arduino.command_error_status.no_Error Then

                Status_Main = arduino.Status_Master
                Status_Complex = arduino.Status_Complex
                ' The raw encoder value is kept; CardRotateCounter_Read converts it to a count
                ' relative to m_counter_base.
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

                ' Relay roles take the board's relay flags. After each good poll, the Out cache
                ' shows what the board reports rather than what setStateOutDigitalChannel last
                ' requested.
                Out(CardIo.TOutRole.RotateCW) = Status_Main.Rel_Cw_Close
                Out(CardIo.TOutRole.RotateCCW) = Status_Main.Rel_CCw_Open
                Out(CardIo.TOutRole.TelescopeOnOff) = Status_Main.Rel_Telescope_Light
                Out(CardIo.TOutRole.CCDOnOff) = Status_Main.Rel_CCD_Fan
                Out(CardIo.TOutRole.Power_Reset_Main) = Status_Main.Rel_Power_Reset
                Out(CardIo.TOutRole.Heater_Main_InBox) = Status_Main.Rel_InBox
                Out(CardIo.TOutRole.Heater_Main_Motor) = Status_Main.Rel_Motor
                Out(CardIo.TOutRole.Heater_PWM_1_Main) = Status_Main.PWM_1
                Out(CardIo.TOutRole.Heater_PWM_2_Main) = Status_Main.PWM_2

                Button(CardIo.TButtonRole.Button_Dome_CW) = Status_Main.Button_Cw
                Button(CardIo.TButtonRole.Button_Dome_CCW) = Status_Main.Button_CCw

                ' The three panel buttons are read from the board's free button inputs, each
                ' mapped to a fixed role.
                Button(CardIo.TButtonRole.Button_Scope_On_Off) = Status_Main.Button_Free_2
                Button(CardIo.TButtonRole.Button_CCD_On_Off) = Status_Main.Button_Free_3
                Button(CardIo.TButtonRole.Button_Power_Reset_Dome) = Status_Main.Button_Free_1

                Button(CardIo.TButtonRole.Button_Pair_Main) = Status_Main.Button_Pair

            End If
        End If


        If Card_Rotary_Connected Then
            If arduino.last_command_Error_Status = ArduinoLibrary.Arduino.command_error_status.no_Error Then

                ' The slave record is replaced only when the last command reported no_Error,
                ' so after a failed poll the previous values stay in place.
                Status_Slave = arduino.Status_Slave
                Status_Complex = arduino.Status_Complex

                ' Raw slave encoder value. Shutter_Counter_Get_Local reads
                ' Status_Slave.Encoder_Value directly rather than this copy.
                m_encoder_Shutter_1_value = CLng(Status_Slave.Encoder_Value)

                m_Temperature_shutter_oneWire_InBox = Status_Slave.Thermometer_PCB
                m_Temperature_shutter_oneWire_Motor = Status_Slave.Thermometer_OneWire_1
                m_Temperature_shutter_pirometer_ambient = Status_Slave.Pirometer_Ambient
                m_Temperature_shutter_pirometer_sensor = Status_Slave.Pirometer_Sensor
                m_Temperature_shutter_oneWire_Out = Status_Slave.Thermometer_OneWire_2
                m_preasure_slave = Status_Slave.Barometer_Pressure
                m_loop_time_slave_value = Status_Slave.LoopTime
                m_vcc_slave_value = Status_Slave.Vcc


                Inp(CardIo.TInpRole.Shutter_1_Open) = Status_Slave.LS_Open
                Inp(CardIo.TInpRole.Shutter_1_Close) = Status_Slave.LS_Close

                ' Shutter 2 limits come from other sensor fields: open from the Cloud input and
                ' closed from the PT100 reading.
                Inp(CardIo.TInpRole.Shutter_2_Open) = Status_Slave.Cloud

                Dim shutter_2_close_state As CheckState = CheckState.Indeterminate
                ' Example: a T_PT100 of 0.2 marks shutter 2 closed, while 0.5 or more marks it not
                ' closed. The initial Indeterminate is always replaced.
                If (Status_Slave.T_PT100 < 0.5) Then
                    shutter_2_close_state = CheckState.Checked
                Else
                    shutter_2_close_state = CheckState.Unchecked
                End If
                Inp(CardIo.TInpRole.Shutter_2_Close) = shutter_2_close_state

                ' Shutter 3 limits reuse the DomeAtHome and EncoderSensor inputs. Those inputs
                ' also feed Shutter_At_Home and Shutter_Encoder_Sensor below, so those roles
                ' always match shutter 3's limits.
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

                ' Shutter 1 relay roles take the rotate relay flags: close from Rel_CCw_Open and
                ' open from Rel_Cw_Close. Shutter_Open_Get, Shutter_Close_Get, Shutter_Stop and
                ' Shutter_State all read these roles.
                Out(CardIo.TOutRole.Shutter_1_Close) = Status_Slave.Rel_CCw_Open
                Out(CardIo.TOutRole.Shutter_1_Open) = Status_Slave.Rel_Cw_Close
                Out(CardIo.TOutRole.LightOnOff) = Status_Slave.Rel_Telescope_Light
                Out(CardIo.TOutRole.FanOnOff) = Status_Slave.Rel_CCD_Fan
                Out(CardIo.TOutRole.Power_Reset_Shutter) = Status_Slave.Rel_Power_Reset
                Out(CardIo.TOutRole.Heater_Shutter_InBox) = Status_Slave.Rel_InBox
                Out(CardIo.TOutRole.Heater_Shutter_Motor) = Status_Slave.Rel_Motor
                Out(CardIo.TOutRole.Heater_PWM_1_Slave) = Status_Slave.PWM_1
                Out(CardIo.TOutRole.Heater_PWM_2_Slave) = Status_Slave.PWM_2
            End If
        End If

        ' Taken from Status_Main on every pass, even when the main record was not refreshed.
        m_Card_Was_Reseted = Status_Main.Fresh

        ' Runs at the end of each poll, and through Shutter_Counter it also advances the shutter
        ' counters.
        Set_Thermometers_And_Sensors_Values()

    End Sub


    ''' <summary>
    ''' Reading gives the Fresh flag from the last poll. Writing sends setFresh with 1 for any
    ''' nonzero value and 0 otherwise (5 becomes 1). The local field is unchanged until the next
    ''' poll reads the flag back.
    ''' </summary>
    Public Property Card_Was_Reseted() As Byte
        Get
            Card_Was_Reseted = m_Card_Was_Reseted

        End Get
        Set(ByVal Value As Byte)
            Dim v As Integer = 0
            If Value <> 0 Then v = 1
            Dim result As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setFresh, v)
        End Set
    End Property


    ''' <summary>
    ''' Stored directly in application settings; each access reads or writes My.Settings, and
    ''' nothing is cached here.
    ''' </summary>
    Public Property DomeAzCounterFor360() As UInt32
        Get
            Return My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(ByVal value As UInt32)
            My.Settings.Def_DomeAzCounterFor360 = value
        End Set
    End Property


    ''' <summary>
    ''' Shows the IP address from the device description only when a card was counted.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName() As String
        Get
            If CardCounts > 0 Then
                FTDIDeviceName = Class_Card_Types.Get_Name(CardType) & " at IP=" & arduino.arduinodevice.ip
                Exit Property
            End If
            FTDIDeviceName = Class_Card_Types.Get_Name(CardType) & " not found"

        End Get
    End Property

    '*****************************************************************************************
    '***
    '****   check for critical error and set ( card no connected to usb (no co counts=0), port is busy, etc)

    Public Function CardCriticalErrors() As Boolean
        ' Codes 1, 2, 3 and 100 count as critical; 100 is what CardOpen sets when no card was
        ' counted. Every other code, including 7000 from a failed command, gives False.
        Dim a As Boolean = False

        If CardError.ErrorNum = 1 Or CardError.ErrorNum = 2 Or CardError.ErrorNum = 3 Or CardError.ErrorNum = 100 Then a = True

        CardCriticalErrors = a
    End Function


    ''' <summary>
    ''' Stores the requested dome command; DomeState uses it only to report DomeRotateTo.
    ''' </summary>
    Public Property DomeCommand() As CardIo.TDomeState
        Get
            DomeCommand = Dome_Command
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command = Value
        End Set
    End Property


    Public Property DomeCommandOld() As CardIo.TDomeState
        Get
            DomeCommandOld = Dome_Command_Old
        End Get
        Set(ByVal Value As CardIo.TDomeState)
            Dome_Command_Old = Value
        End Set
    End Property


    ''' <summary>
    ''' Later checks override earlier ones, so their order sets priority. Error 112 beats
    ''' everything, a stopped dome beats a RotateTo command, and DomeUnknown remains only when
    ''' nothing matches. Example: with both rotate relays reported on, the CW, CCW and stop getters
    ''' all give Unchecked, so the result is DomeUnknown unless the command is DomeRotateTo.
    ''' </summary>
    Public ReadOnly Property DomeState() As CardIo.TDomeState

        Get

            Dome_State = CardIo.TDomeState.DomeUnknown


            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                Dome_State = CardIo.TDomeState.DomeRotateTo
            End If

            If DomeRotateCCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCCW
            End If

            If DomeRotateCW = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeRotateCW
            End If

            If DomeStop = CheckState.Checked Then
                Dome_State = CardIo.TDomeState.DomeStop
            End If

            If CardError.ErrorNum = 112 Then
                Dome_State = CardIo.TDomeState.DomeOnStanBy

            End If

            Return Dome_State
        End Get
    End Property


    ''' <summary>
    ''' Reads the field left by the last DomeState call; values not listed give an empty string.
    ''' </summary>
    Public ReadOnly Property DomeStateTxt() As String

        Get
            DomeStateTxt = ""


            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    DomeStateTxt = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    DomeStateTxt = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    DomeStateTxt = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    DomeStateTxt = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    DomeStateTxt = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    DomeStateTxt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    DomeStateTxt = "Card Error"
            End Select

        End Get
    End Property


    Public Sub FindHome()
        ' This sends findHome and returns at once without waiting for the dome; the reply is
        ' not checked.
        Dim RetVal As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.findHome)
        Return

    End Sub


    ''' <summary>
    ''' Reported from the cached relay outputs: CCW counts only when the CCW relay is on and the CW
    ''' relay is off.
    ''' </summary>
    Public Property DomeRotateCCW() As CheckState
        '*****************************************************************************************
        '***   Rotate the dome Counter Clock Wise   ***
        '*****************************************************************************************

        Get
            DomeRotateCCW = CheckState.Unchecked

            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then DomeRotateCCW = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)

            ' Checked sends moveDome CCW with no step count, unlike DomeRotate.
            If Value = CheckState.Checked Then Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW")
            ' Unchecked sends the general stopDome, which stops the dome whichever way
            ' it turns. Indeterminate sends nothing.
            If Value = CheckState.Unchecked Then Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)

        End Set
    End Property
    Public Property DomeRotateCW() As CheckState
        '*****************************************************************************************
        '***   Rotate the dome Clock Wise   ***
        '*****************************************************************************************
        Get
            DomeRotateCW = CheckState.Unchecked

            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then DomeRotateCW = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            If Value = CheckState.Checked Then Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW")
            If Value = CheckState.Unchecked Then Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)

        End Set
    End Property

    ''' <summary>
    ''' Checked when both rotate relays are off. Assigning a value has no effect; the dome is
    ''' stopped by setting DomeRotateCW or DomeRotateCCW to Unchecked.
    ''' </summary>
    Public Property DomeStop() As CheckState
        '*****************************************************************************************
        '***   Stop the dome    ***
        '*****************************************************************************************
        Get
            DomeStop = CheckState.Unchecked

            If Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then DomeStop = CheckState.Checked

        End Get
        Set(ByVal Value As CheckState)

        End Set
    End Property

    ''' <summary>
    ''' Sends a move of a given count. The count is first clamped to the UInt16 range (70000 becomes
    ''' 65535, -5 becomes 0), so Convert.ToUInt16 cannot overflow. Directions other than
    ''' DomeRotateCW and DomeRotateCCW send nothing.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        '*****************************************************************************************
        '***   rotate the dome in a specified direction i.e. clockwise    ***
        '*****************************************************************************************

        If DeltaAzCounter > 65535 Then DeltaAzCounter = 65535
        If DeltaAzCounter < 0 Then DeltaAzCounter = 0
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)


        log.Debug_On_Console("Direction: " & direction & " | DeltaAz: " & DeltaAzCounter)

        Select Case direction
            Case CardIo.TDomeState.DomeRotateCW
                Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW", DeltaAzCounter)
            Case CardIo.TDomeState.DomeRotateCCW
                Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW", DeltaAzCounter)
        End Select

    End Sub

    ''' <summary>
    ''' When this setting is off, both interlock checks return True at once, and any shutter may
    ''' move regardless of the others.
    ''' </summary>
    Private ReadOnly Property Force_Shutter() As Boolean
        Get

            Return My.Settings.def_Shutter_Force_Open_Close_Order

        End Get
    End Property

    ''' <summary>
    ''' Selectors other than 1, 2 or 3 read as False, and writes to them are ignored. Writing
    ''' changes the application setting directly.
    ''' </summary>
    Private Property Shutter_Is_Active(ByVal Shutter_Selector As Byte) As Boolean
        Get
            Select Case Shutter_Selector


                Case 1
                    Return My.Settings.Def_Shutter_1_Active
                Case 2
                    Return My.Settings.Def_Shutter_2_Active
                Case 3
                    Return My.Settings.Def_Shutter_3_Active
            End Select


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
    ''' Interlock for opening. Shutter 3 may open only when active shutters 1 and 2 are closed;
    ''' shutter 2 needs active shutter 1 closed and active shutter 3 open; shutter 1 needs active
    ''' shutters 2 and 3 open. An inactive target passes, and a selector outside 1 to 3 fails.
    ''' Example: with forcing on and all shutters active, shutter 1 closed and shutter 3 open let
    ''' shutter 2 open.
    ''' </summary>
    Private Function Shutters_Opening_Condition(ByVal Shutter_Selector As Byte) As Boolean

        Dim OK As Boolean = False
        Dim a As Boolean = False
        Dim b As Boolean = False
        Dim c As Boolean = False

        If Not Force_Shutter Then
            Return True
        End If

        If Not Shutter_Is_Active(Shutter_Selector) Then

            Shutters_Opening_Condition = True

            Exit Function

        End If


        Select Case Shutter_Selector

            Case 3
                ' An inactive neighbour counts as satisfied, so with only the target shutter
                ' active the check passes.
                If Shutter_Is_Active(1) Then a = Shutter_Inp_Close_Get(1) = CheckState.Checked Else a = True

                If Shutter_Is_Active(2) Then b = Shutter_Inp_Close_Get(2) = CheckState.Checked Else b = True

                OK = a And b

            Case 2
                If Shutter_Is_Active(1) Then a = Shutter_Inp_Close_Get(1) = CheckState.Checked Else a = True

                If Shutter_Is_Active(3) Then c = Shutter_Inp_Open_Get(3) = CheckState.Checked Else c = True
                OK = a And c


            Case 1
                If Shutter_Is_Active(2) Then b = Shutter_Inp_Open_Get(2) = CheckState.Checked Else b = True

                If Shutter_Is_Active(3) Then c = Shutter_Inp_Open_Get(3) = CheckState.Checked Else c = True
                OK = b And c

        End Select
        Return OK

    End Function

    ''' <summary>
    ''' The per-shutter rules match Shutters_Opening_Condition: 1 needs active 2 and 3 open, 2 needs
    ''' active 1 closed and 3 open, 3 needs active 1 and 2 closed. A limit input reading
    ''' Indeterminate counts as not satisfied.
    ''' </summary>
    Private Function Shutters_Closing_Condition(ByVal Shutter_Selector As Byte) As Boolean
        Dim OK As Boolean = False
        Dim a As Boolean = False
        Dim b As Boolean = False
        Dim c As Boolean = False

        If Not Force_Shutter Then
            Return True
        End If

        If Not Shutter_Is_Active(Shutter_Selector) Then

            Shutters_Closing_Condition = True

            Exit Function

        End If

        Select Case Shutter_Selector

            Case 1
                If Shutter_Is_Active(2) Then b = Shutter_Inp_Open_Get(2) = CheckState.Checked Else b = True

                If Shutter_Is_Active(3) Then c = Shutter_Inp_Open_Get(3) = CheckState.Checked Else c = True

                OK = b And c

            Case 2
                If Shutter_Is_Active(1) Then a = Shutter_Inp_Close_Get(1) = CheckState.Checked Else a = True

                If Shutter_Is_Active(3) Then c = Shutter_Inp_Open_Get(3) = CheckState.Checked Else c = True
                OK = a And c


            Case 3
                If Shutter_Is_Active(1) Then a = Shutter_Inp_Close_Get(1) = CheckState.Checked Else a = True

                If Shutter_Is_Active(2) Then b = Shutter_Inp_Close_Get(2) = CheckState.Checked Else b = True
                OK = a And b

        End Select
        Shutters_Closing_Condition = OK
    End Function


    ''' <summary>
    ''' Counters and maxima start from settings read once when the object is built. Only the maxima
    ''' are written back, by Shutter_Counter_Get_Local.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    Private m_shutter_3_counter As Long = My.Settings.Def_Shutter_3_Counter
    Private m_shutter_3_Counter_MaxValue As Long = My.Settings.Def_Shutter_3_Counter_MaxValue

    ''' <summary>
    ''' Encoder copies. Shutter_Counter_Set sets them to the given value, and they drop to 0 when a
    ''' shutter is at its close limit.
    ''' </summary>
    Private m_encoder_Shutter_1_value As Long = 0
    Private m_encoder_Shutter_2_value As Long = 0
    Private m_encoder_Shutter_3_value As Long = 0

    ''' <summary>
    ''' Full opening angle per shutter, combined with counter and maximum in
    ''' Shutter_Degrees_Position.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree
    Private m_shutter_3_MaxOpening_Degree As Double = My.Settings.Def_Shutter_3_MaxOpening_Degree

    ''' <summary>
    ''' NaN until filled from a good status poll; the main-board values change only in the poll's
    ''' main-board branch.
    ''' </summary>
    Private m_Temperature_main_pirometer_ambient As Double = Double.NaN
    Private m_Temperature_main_pirometer_sensor As Double = Double.NaN
    Private m_Temperature_main_oneWire_InBox As Double = Double.NaN
    Private m_Temperature_main_oneWire_Motor As Double = Double.NaN
    Private m_Temperature_shutter_pirometer_ambient As Double = Double.NaN
    Private m_Temperature_shutter_pirometer_sensor As Double = Double.NaN
    Private m_Temperature_shutter_oneWire_InBox As Double = Double.NaN
    Private m_Temperature_shutter_oneWire_Motor As Double = Double.NaN
    Private m_Temperature_shutter_oneWire_Out As Double = Double.NaN
    Private m_preasure_main As Double = Double.NaN
    Private m_preasure_slave As Double = Double.NaN
    Private m_loop_time_slave_value As Double = Double.NaN
    Private m_loop_time_main_value As Double = Double.NaN


    ''' <summary>
    ''' Stores the requested direction for one shutter without sending anything. An out-of-range
    ''' selector reads ShutterUnknown, and writes to it are dropped.
    ''' </summary>
    Public Property Shutter_Command(ByVal Shutter_Selector As Byte) As CardIo.TShutterState
        '*****************************************************************************************
        '***
        '***     set and get shutter target direction shutter has to go, it will driver counter.
        '***     This is an internal variable
        '***
        Get
            Select Case Shutter_Selector
                Case 1
                    Return m_Shutter_1_Command
                Case 2
                    Return m_Shutter_2_Command
                Case 3
                    Return m_Shutter_3_Command
            End Select
            Return CardIo.TShutterState.ShutterUnknown


        End Get
        Set(ByVal Value As CardIo.TShutterState)

            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_Command = Value
                Case 2
                    m_Shutter_2_Command = Value
                Case 3
                    m_Shutter_3_Command = Value
            End Select


        End Set
    End Property


    Public Property Shutter_CommandOld(ByVal Shutter_Selector As Byte) As CardIo.TShutterState
        '*****************************************************************************************
        '***
        '***     set and get shutter target direction shutter has to go, it will driver counter.
        '***     This is an internal variable
        '***
        Get
            Select Case Shutter_Selector
                Case 1
                    Return m_Shutter_1_Command_Old
                Case 2
                    Return m_Shutter_2_Command_Old
                Case 3
                    Return m_Shutter_3_Command_Old
            End Select
            Return CardIo.TShutterState.ShutterUnknown


        End Get
        Set(ByVal Value As CardIo.TShutterState)

            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_Command_Old = Value
                Case 2
                    m_Shutter_2_Command_Old = Value
                Case 3
                    m_Shutter_3_Command_Old = Value
            End Select


        End Set
    End Property

    ''' <summary>
    ''' Reads the cached open-limit input for the selected shutter. A selector outside 1 to 3 gives
    ''' Indeterminate, which the interlock checks treat as not at the limit.
    ''' </summary>
    Public ReadOnly Property Shutter_Inp_Open_Get(ByVal Shutter_Selector As Byte) As CheckState
        '*****************************************************************************************
        '***    not a command sent to card via serial port
        '***    check diretcly if open end detect by the card is OK
        '***    end of run
        '*****************************************************************************************

        Get
            Select Case Shutter_Selector
                Case 1
                    Return Inp(CardIo.TInpRole.Shutter_1_Open)
                Case 2
                    Return Inp(CardIo.TInpRole.Shutter_2_Open)
                Case 3
                    Return Inp(CardIo.TInpRole.Shutter_3_Open)
            End Select
            Return CheckState.Indeterminate
        End Get
    End Property
    ''' <summary>
    ''' Close-limit counterpart of Shutter_Inp_Open_Get, with the same Indeterminate result for
    ''' other selectors.
    ''' </summary>
    Public ReadOnly Property Shutter_Inp_Close_Get(ByVal Shutter_Selector As Byte) As CheckState
        '*****************************************************************************************
        '***    not a command sent to card via serial port
        '***    check diretcly if close end detect by the card is OK
        '***    end of run
        '*****************************************************************************************

        Get
            Select Case Shutter_Selector
                Case 1
                    Return Inp(CardIo.TInpRole.Shutter_1_Close)
                Case 2
                    Return Inp(CardIo.TInpRole.Shutter_2_Close)
                Case 3
                    Return Inp(CardIo.TInpRole.Shutter_3_Close)
            End Select
            Return CheckState.Indeterminate
        End Get
    End Property

    ''' <summary>
    ''' Combines limit inputs with relay outputs. NewState is the limit reached, with close winning
    ''' when both limits read Checked; old is the relay state, where open wins over close over stop.
    ''' While a relay runs, the motion is reported until the matching limit is hit: opening with no
    ''' limit or with the close limit still set gives ShutterIsOpening. Shutter 3 has no relay roles
    ''' here, so old stays ShutterUnknown and only its limits are reported.
    ''' </summary>
    Public Property Shutter_State(ByVal Shutter_Selector As Byte) As CardIo.TShutterState
        '*****************************************************************************************
        '***    not a command sent to card via serial port
        '***    check diretcly if close end detect by the card is OK
        '***    end of run
        '*****************************************************************************************
        Get
            Dim old As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            Dim NewState As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
            Dim Is_End_of_Run As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown

            If Me.Shutter_Inp_Open_Get(Shutter_Selector) = CheckState.Checked Then NewState = CardIo.TShutterState.ShutterIsOpen
            If Me.Shutter_Inp_Close_Get(Shutter_Selector) = CheckState.Checked Then NewState = CardIo.TShutterState.ShutterIsClose


            If Me.Shutter_Stop(Shutter_Selector) = CheckState.Checked Then old = CardIo.TShutterState.ShutterStop
            If Me.Shutter_Close(Shutter_Selector) = CheckState.Checked Then old = CardIo.TShutterState.ShutterIsClosing
            If Me.Shutter_Open(Shutter_Selector) = CheckState.Checked Then old = CardIo.TShutterState.ShutterIsOpening


            If old = CardIo.TShutterState.ShutterStop Then Is_End_of_Run = NewState
            If old = CardIo.TShutterState.ShutterUnknown Then Is_End_of_Run = NewState
            If old = CardIo.TShutterState.ShutterIsOpening And NewState = CardIo.TShutterState.ShutterIsOpen Then Is_End_of_Run = CardIo.TShutterState.ShutterIsOpen
            If old = CardIo.TShutterState.ShutterIsClosing And NewState = CardIo.TShutterState.ShutterIsClose Then Is_End_of_Run = CardIo.TShutterState.ShutterIsClose


            If old = CardIo.TShutterState.ShutterIsOpening And NewState = CardIo.TShutterState.ShutterIsClose Then Is_End_of_Run = CardIo.TShutterState.ShutterIsOpening
            If old = CardIo.TShutterState.ShutterIsClosing And NewState = CardIo.TShutterState.ShutterIsOpen Then Is_End_of_Run = CardIo.TShutterState.ShutterIsClosing

            If old = CardIo.TShutterState.ShutterIsOpening And NewState = CardIo.TShutterState.ShutterStop Then Is_End_of_Run = CardIo.TShutterState.ShutterIsOpening
            If old = CardIo.TShutterState.ShutterIsClosing And NewState = CardIo.TShutterState.ShutterStop Then Is_End_of_Run = CardIo.TShutterState.ShutterIsClosing


            Return Is_End_of_Run
        End Get

        Set(ByVal Value As CardIo.TShutterState)
            ' Only stores the value; the getter above does not read it.
            Select Case Shutter_Selector
                Case 1
                    m_Shutter_1_State = Value
                Case 2
                    m_Shutter_2_State = Value
                Case 3
                    m_Shutter_3_State = Value
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Any state not listed, including ShutterUnknown, gives "Shutter Error".
    ''' </summary>
    Public ReadOnly Property Shutter_State_To_Txt(ByVal state As CardIo.TShutterState) As String
        Get
            Dim a As String = ""
            Select Case state
                Case CardIo.TShutterState.ShutterIsOpen
                    a = "IsOpen"
                Case CardIo.TShutterState.ShutterIsClose
                    a = "IsClose"
                Case CardIo.TShutterState.ShutterStop
                    a = "Stopped"
                Case CardIo.TShutterState.ShutterIsClosing
                    a = "Closing Now"
                Case CardIo.TShutterState.ShutterIsOpening
                    a = "Opening Now"
                Case Else
                    a = "Shutter Error"
            End Select

            Return a
        End Get


    End Property

    ''' <summary>
    ''' Checked only when the open relay is on and the close relay is off. Shutter 3 has no relay
    ''' roles here, so it reads Unchecked.
    ''' </summary>
    Private ReadOnly Property Shutter_Open_Get(ByVal Shutter_Selector As Byte) As CheckState
        '*****************************************************************************************
        '****  check if output command to open the shutter is active


        Get

            Dim r As CheckState = CheckState.Unchecked

            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then r = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Checked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then r = CheckState.Checked
            End Select
            r = r

            Return r


        End Get

    End Property

    ''' <summary>
    ''' The interlock runs before the value is examined, so a failing check also blocks an Unchecked
    ''' request. On failure it sets a driver error (5701 to 5703, depending on the shutter) and
    ''' resets the top-level action and mode to Dome_Do_Nothing.
    ''' </summary>
    Private Sub Shutter_Open_Set(ByVal Shutter_Selector As Byte, ByVal value As CheckState)
        '*****************************************************************************************
        '****  open the shutter if the other shutters allow it

        Dim can_continue As Boolean = True
        Select Case Shutter_Selector
            Case 3
                If Not Shutters_Opening_Condition(3) Then
                    DriverError.ErrorNum = 5703
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 2
                If Not Shutters_Opening_Condition(2) Then
                    DriverError.ErrorNum = 5702
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 1
                If Not Shutters_Opening_Condition(1) Then
                    DriverError.ErrorNum = 5701
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
        End Select

        If value = CheckState.Checked Then

            Select Case Shutter_Selector
                Case 1
                    ' Shutter 1 uses the main board's moveShutter command, with the maximum
                    ' opening time multiplied by 1000 (60 gives 60000) and the sensor delay.
                    ' Shutter 2 switches its open relay on the rotary board, and shutter 3 sends
                    ' nothing.
                    Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveShutter, "OPEN", My.Settings.Def_Shutter_1_MaxOpeningTime * 1000, My.Settings.Def_Shutter_1_SensorDelay)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, CheckState.Checked)

            End Select
        End If

        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    ' False converts to CheckState value 0, Unchecked, so this switches the relay
                    ' off through switchOffRelay. Shutter 1 is released here by clearing a relay,
                    ' not by stopShutter.
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Open, False)

                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, False)
            End Select

        End If

    End Sub

    Public Property Shutter_Open(ByVal Shutter_Selector As Byte) As CheckState


        Get
            Shutter_Open = Shutter_Open_Get(Shutter_Selector)
        End Get


        Set(value As CheckState)
            Shutter_Open_Set(Shutter_Selector, value)
        End Set
    End Property




    Private ReadOnly Property Shutter_Close_Get(ByVal Shutter_Selector As Byte) As CheckState
        '***    check if output command to close the shutter is active
        '***
        Get
            Dim r As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked Then r = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Checked Then r = CheckState.Checked
            End Select
            r = r


            Shutter_Close_Get = r


        End Get
    End Property

    ''' <summary>
    ''' Mirrors Shutter_Open_Set with the closing rules and errors 5704 to 5706. Shutter 1 sends
    ''' moveShutter CLOSE on the main board, and shutter 2 switches its close relay on the rotary
    ''' board.
    ''' </summary>
    Private Sub Shutter_Close_Set(ByVal Shutter_Selector As Byte, ByVal value As CheckState)
        '*****************************************************************************************
        '****  close the shutter if the other shutters allow it

        Select Case Shutter_Selector
            Case 1
                If Not Shutters_Closing_Condition(1) Then
                    DriverError.ErrorNum = 5704
                    DomeAction = Action_Command.Dome_Do_Nothing
                    Mode = Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 2
                If Not Shutters_Closing_Condition(2) Then
                    DriverError.ErrorNum = 5705
                    DomeAction = Action_Command.Dome_Do_Nothing
                    Mode = Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
            Case 3
                If Not Shutters_Closing_Condition(3) Then
                    DriverError.ErrorNum = 5706
                    DomeAction = Action_Command.Dome_Do_Nothing
                    Mode = Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
        End Select


        If value = CheckState.Checked Then
            Select Case Shutter_Selector
                Case 1
                    Dim r As String
                    r = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveShutter, "CLOSE", My.Settings.Def_Shutter_1_MaxOpeningTime * 1000, My.Settings.Def_Shutter_1_SensorDelay)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, CheckState.Checked)
            End Select


        End If

        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Close, False)
                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, False)
            End Select

        End If

    End Sub

    Public Property Shutter_Close(ByVal Shutter_Selector As Byte) As CheckState


        Get
            Shutter_Close = Shutter_Close_Get(Shutter_Selector)
        End Get


        Set(value As CheckState)
            Shutter_Close_Set(Shutter_Selector, value)
        End Set
    End Property


    ''' <summary>
    ''' Checked when neither relay of the shutter is on; shutter 3 reads Unchecked.
    ''' </summary>
    Public Property Shutter_Stop(ByVal Shutter_Selector As Byte) As CheckState
        '*****************************************************************************************
        '****   stop shutter no counter update, updated  by shutter_reset_if_needed with actual encoder values
        '****
        Get


            Dim r As CheckState = CheckState.Unchecked

            Select Case Shutter_Selector
                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked Then r = CheckState.Checked
                Case 2
                    If Out(CardIo.TOutRole.Shutter_2_Open) = CheckState.Unchecked And Out(CardIo.TOutRole.Shutter_2_Close) = CheckState.Unchecked Then r = CheckState.Checked
            End Select

            Return r


        End Get

        Set(value As CheckState)
            ' Any assigned value stops the shutter, because the value itself is not examined.
            ' Shutter 1 uses the board's stopShutter command, and shutter 2 clears both of
            ' its relays.
            Select Case Shutter_Selector
                Case 1
                    Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopShutter)

                Case 2
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Open, False)
                    setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_2_Close, False)
            End Select

        End Set
    End Property


    ''' <summary>
    ''' The getter reports Checked only for an exact Checked cache value. Setting writes the cache
    ''' at once and sends switchOnRelay or switchOffRelay. Indeterminate changes the cache but sends
    ''' nothing.
    ''' </summary>
    Public Property TelescopeOnOff() As CheckState
        '*****************************************************************************************
        '***   set IO port out Telescope Connection to port or Relay     ***
        '*****************************************************************************************

        Get
            TelescopeOnOff = CheckState.Unchecked
            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then TelescopeOnOff = CheckState.Checked
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.TelescopeOnOff, Value)
        End Set
    End Property
    ''' <summary>
    ''' Returns the cached value directly, so it can also be Indeterminate after a local write.
    ''' </summary>
    Public Property CCDOnOff() As CheckState
        '*****************************************************************************************
        '***   set IO port out CCD to port or Relay     ***
        '*****************************************************************************************

        Get

            CCDOnOff = Out(CardIo.TOutRole.CCDOnOff)
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.CCDOnOff, Value)
        End Set
    End Property
    '*****************************************************************************************
    '***   set IO port out Light to port or Relay     ***
    '*****************************************************************************************

    Public Property LightOnOff() As CheckState
        Get

            LightOnOff = Out(CardIo.TOutRole.LightOnOff)
        End Get
        Set(ByVal Value As CheckState)
            ' Light and fan relays are on the rotary board. While that board is not counted as
            ' connected, setting them updates the cache but sends no command.
            setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.LightOnOff, Value)
        End Set
    End Property
    '*****************************************************************************************
    '***   set IO port out FAN to port or Relay     ***
    '*****************************************************************************************

    Public Property FanOnOff() As CheckState
        Get

            FanOnOff = Out(CardIo.TOutRole.FanOnOff)
        End Get
        Set(ByVal Value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.FanOnOff, Value)
        End Set
    End Property


    '*****************************************************************************************
    '***   set IO port out REL_PowerReset to port or Relay     ***
    '*****************************************************************************************
    Public Property REL_PowerReset_OnOff() As CheckState

        Get

            REL_PowerReset_OnOff = Out(CardIo.TOutRole.Power_Reset_Main)
        End Get
        Set(ByVal Value As CheckState)
            ' This is the main board's reset relay; the rotary board's reset relay has its own
            ' role, Power_Reset_Shutter.
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Power_Reset_Main, Value)
        End Set
    End Property




    ''' <summary>
    ''' ScopeSync, WindSync and WeatherProtect are local flags. The poll never writes these button
    ''' roles, so each value stays as set until it is changed through its property.
    ''' </summary>
    Public Property ScopeSync() As CheckState

        Get

            ScopeSync = Button(CardIo.TButtonRole.Button_Telescope_Sync)
        End Get
        Set(ByVal Value As CheckState)
            Button(CardIo.TButtonRole.Button_Telescope_Sync) = Value
        End Set
    End Property

    Public Property WindSync() As CheckState
        Get

            WindSync = Button(CardIo.TButtonRole.Button_Wind_Sync)

        End Get
        Set(ByVal Value As CheckState)
            Button(CardIo.TButtonRole.Button_Wind_Sync) = Value


        End Set
    End Property

    Public Property WeatherProtect() As CheckState
        Get

            WeatherProtect = Button(CardIo.TButtonRole.Button_Weather_Protect)

        End Get
        Set(ByVal Value As CheckState)
            Button(CardIo.TButtonRole.Button_Weather_Protect) = Value

        End Set
    End Property

    '*****************************************************************************************
    '***   Set [on or of] a particular I/O port to High or Low      ***
    '*****************************************************************************************
    Private Sub CardSetDigitalChannel(ByVal board As CardIo.TBoardRole, ByVal relay As CardIo.TOutRole)

        ' Relay commands for the rotary board are dropped while it is not counted as connected,
        ' and main-board commands are always sent. The pin comes from
        ' OutRole_To_local_Out_Card_Pin, where unmapped roles give 254.
        If Not Card_Rotary_Connected And (board = CardIo.TBoardRole.Rotary) Then Exit Sub


        Dim r As String = Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchOnRelay, OutRole_To_local_Out_Card_Pin(relay))


    End Sub

    Private Sub CardClearDigitalChannel(ByVal board As CardIo.TBoardRole, ByVal relay As CardIo.TOutRole)
        '*****************************************************************************************
        '***   CLear [on or of] a particular I/O port to High or Low      ***
        '*****************************************************************************************

        If Not Card_Rotary_Connected And board = CardIo.TBoardRole.Rotary Then Exit Sub

        Dim r As String = Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchOffRelay, OutRole_To_local_Out_Card_Pin(relay))

    End Sub

    ''' <summary>
    ''' Writes the cache before sending, so getters reflect the request at once; the next good poll
    ''' overwrites it with the relay state the board reports.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(ByVal board As CardIo.TBoardRole, ByVal relay As CardIo.TOutRole, ByVal state As CheckState)

        Out(relay) = state

        Select Case state
            Case CheckState.Checked
                CardSetDigitalChannel(board, relay)
            Case CheckState.Unchecked
                CardClearDigitalChannel(board, relay)
        End Select

    End Sub

    '*****************************************************************************************
    '***
    '***  get version of firmware
    '***
    Public ReadOnly Property Firmware_Version_Main() As String
        Get

            Dim responce As String = "0.0"

            ' An error reply returns 0, which becomes the string "0". Otherwise the echo prefix is
            ' stripped, so "C | C|OK|1.2", where C is the upper-cased command text, gives "1.2".
            ' Upper-casing happens before the check so that "Error" in Arduino_Command's error
            ' text matches.
            responce = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            If responce.IndexOf("ERROR") >= 0 Then
                Return 0
            End If
            Dim s As String = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            responce = responce.Replace(s & " | " & s & "|OK|", "")
            responce = responce.Replace(vbCrLf, "")
            Firmware_Version_Main = responce

        End Get
    End Property
    Public ReadOnly Property Firmware_Version_Rotary() As String
        Get

            Dim responce As String = "0.0"

            responce = Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            If responce.IndexOf("ERROR") >= 0 Then
                ' Unlike the main version, this clears ErrorNum on failure, so a failed rotary
                ' query does not leave error 7000 set for later checks.
                CardError.ErrorNum = 0
                Return 0

            End If

            Dim s As String = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            responce = responce.Replace(s & " | " & s & "|OK|", "")
            responce = responce.Replace(vbCrLf, "")
            Firmware_Version_Rotary = responce

        End Get
    End Property

    '*****************************************************************************************
    '***
    '***           get first [DLL] version
    '***
    '*****************************************************************************************
    Public ReadOnly Property CardVersionDll() As String
        Get
            ' Taken from the library's device description rather than queried from a board.
            CardVersionDll = arduino.arduinodevice.DLLVersion
        End Get
    End Property

    '*****************************************************************************************
    '***
    '***  check if all outputs are active or non active
    '***  False = all are off
    '***  true = all are on
    '***
    Public Property OnOffAllState() As CheckState
        Get
            ' Purely local; setting it switches no relays.
            OnOffAllState = mOnOfAllState
        End Get
        Set(ByVal Value As CheckState)
            mOnOfAllState = Value
        End Set
    End Property


    Public ReadOnly Property CardRotateCounter_Read() As Long
        '*****************************************************************************************
        '***
        '***    Read encoder 1 in the counter, as slome as in the past is over 32000, every
        '***    time is read.
        '***    The minus is used for correction, not sure why is inverted by interface.....
        '***
        Get


            If (ErrorNum = 0) Then
                ' The board encoder runs around m_counter_base, and the dome count is its
                ' offset with the sign inverted. For example, encoder 31990 gives 10 and
                ' encoder 32025 gives -25. The count is refreshed only while ErrorNum is
                ' 0; otherwise the last good count is returned.
                m_CardRotateCounter = (-1) * (m_encoder_1_Dome_value - m_counter_base)

                Return m_CardRotateCounter

            End If


            Return m_CardRotateCounter

        End Get
    End Property

    ''' <summary>
    ''' Both parameters are ignored: there is one dome counter, and direction is left unchanged.
    ''' </summary>
    Public Function CardRotateCounter_Get(ByVal CounterNr As Integer, ByRef direction As ASCOM.SolraVex.CardIo.TDomeState) As Long
        CardRotateCounter_Get = CardRotateCounter_Read

    End Function
    ''' <summary>
    ''' Resets the local raw value to m_counter_base, which CardRotateCounter_Read maps to 0. It
    ''' then writes the same base to the main board's encoder so that the next poll reads it back.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        m_encoder_1_Dome_value = m_counter_base

        Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setEncoderA, m_encoder_1_Dome_value)
    End Sub

    '*****************************************************************************************
    '***
    '***               Read error detected
    '***
    Public ReadOnly Property ErrorNum() As Integer

        Get
            ' Shared error number from CardError. Each Arduino_Command call resets it first, so it
            ' reflects the latest command only.
            Return CardError.ErrorNum
        End Get

    End Property


    ''' <summary>
    ''' Updates one shutter's counter and maximum. With an encoder, the counter is the slave encoder
    ''' minus m_counter_base (32150 gives 150). Without one, it moves by 1 per call while opening or
    ''' closing, so its scale depends on how often Shutter_Counter is read. A new high is saved as
    ''' the maximum; the close limit resets counter and encoder copy to 0, and the open limit sets
    ''' the counter to the maximum.
    ''' </summary>
    Private Sub Shutter_Counter_Get_Local(ByVal Shutter_Selector As Byte, ByVal Def_Shutter_Have_Encoder As Byte, ByRef m_shutter_Counter As Long, ByRef m_shutter_Counter_MaxValue As Long, ByRef m_encoder_Shutter_value As Long)


        ' Any nonzero setting counts as having an encoder.
        If Def_Shutter_Have_Encoder Then
            m_shutter_Counter = My_CDbl(Status_Slave.Encoder_Value - m_counter_base, "TempDecimal", "TempGroup")
        Else
            'Non see a way to read encoder so use only counters and delay
            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpening Then m_shutter_Counter += 1
            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClosing Then m_shutter_Counter -= 1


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

        If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then m_shutter_Counter = 0 : m_encoder_Shutter_value = 0
        If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then m_shutter_Counter = m_shutter_Counter_MaxValue


    End Sub

    ''' <summary>
    ''' Sets counter and encoder copy to the value. With an encoder it also writes m_counter_base
    ''' plus the value to the rotary board (0 becomes 32000), so the next encoder read gives the
    ''' same count back.
    ''' </summary>
    Private Sub Shutter_Counter_Set(ByVal Shutter_Selector As Byte, ByVal Def_Shutter_Have_Encoder As Byte, ByVal value As Long, ByRef m_shutter_counter As Long, ByRef m_encoder_Shutter_value As Long)


        m_shutter_counter = value
        m_encoder_Shutter_value = value

        'ONLY if card not used if was used we need to just ADD COUNTERS not reset shutter encoders

        If Def_Shutter_Have_Encoder Then

            Dim r As String = Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.setEncoderA, m_counter_base + value)
        End If

    End Sub

    ''' <summary>
    ''' Reading has side effects: each read runs Shutter_Counter_Get_Local, which can step an
    ''' encoderless counter and save a new maximum. A selector outside 1 to 3 returns 0.
    ''' </summary>
    Public Property Shutter_Counter(ByVal Shutter_Selector As Byte) As Long
        '*****************************************************************************************
        '***    Read shutter counter using encoder values
        Get

            Select Case Shutter_Selector

                Case 1

                    Shutter_Counter_Get_Local(Shutter_Selector, My.Settings.Def_Shutter_1_Have_Encoder, m_shutter_1_counter, m_shutter_1_Counter_MaxValue, m_encoder_Shutter_1_value)
                    Return m_shutter_1_counter
                Case 2
                    Shutter_Counter_Get_Local(Shutter_Selector, My.Settings.Def_Shutter_2_Have_Encoder, m_shutter_2_counter, m_shutter_2_Counter_MaxValue, m_encoder_Shutter_2_value)
                    Return m_shutter_2_counter
                Case 3
                    Shutter_Counter_Get_Local(Shutter_Selector, My.Settings.Def_Shutter_3_Have_Encoder, m_shutter_3_counter, m_shutter_3_Counter_MaxValue, m_encoder_Shutter_3_value)
                    Return m_shutter_3_counter

            End Select
        End Get
        '*****************************************************************************************
        Set(ByVal value As Long)
            Select Case Shutter_Selector
                Case 1
                    Shutter_Counter_Set(Shutter_Selector, My.Settings.Def_Shutter_1_Have_Encoder, value, m_shutter_1_counter, m_encoder_Shutter_1_value)
                Case 2
                    Shutter_Counter_Set(Shutter_Selector, My.Settings.Def_Shutter_2_Have_Encoder, value, m_shutter_2_counter, m_encoder_Shutter_2_value)
                Case 3
                    Shutter_Counter_Set(Shutter_Selector, My.Settings.Def_Shutter_3_Have_Encoder, value, m_shutter_3_counter, m_encoder_Shutter_3_value)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored counter without updating it, and also writes it into the thermometer
    ''' table entry for that shutter's encoder.
    ''' </summary>
    Public ReadOnly Property Shutter_Counter_Get(ByVal Shutter_Selector As Byte) As Long
        Get

            Select Case Shutter_Selector

                Case 1
                    Dome_TopLevel_Command.th(Thermometer_Id.Shutter_1_Encoder).Value = m_shutter_1_counter
                    Return m_shutter_1_counter
                Case 2
                    Dome_TopLevel_Command.th(Thermometer_Id.Shutter_2_Encoder).Value = m_shutter_2_counter
                    Return m_shutter_2_counter
                Case 3
                    Dome_TopLevel_Command.th(Thermometer_Id.Shutter_3_Encoder).Value = m_shutter_3_counter
                    Return m_shutter_3_counter

            End Select
        End Get
    End Property


    ''' <summary>
    ''' Writes change only the in-memory maximum; the settings copy changes only when
    ''' Shutter_Counter_Get_Local sees a new high.
    ''' </summary>
    Public Property Shutter_Counter_MaxValue(ByVal Shutter_Selector As Byte) As Long
        Get

            Select Case Shutter_Selector

                Case 1
                    Return m_shutter_1_Counter_MaxValue
                Case 2
                    Return m_shutter_2_Counter_MaxValue
                Case 3
                    Return m_shutter_3_Counter_MaxValue
            End Select
        End Get
        '*****************************************************************************************
        Set(ByVal value As Long)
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
    ''' Scales the counter to degrees; VB's / operator gives a Double here. Example: a 90-degree
    ''' maximum, counter 50 and maximum 200 give 22.5. A maximum of 0 returns 0 instead of dividing.
    ''' </summary>
    Public ReadOnly Property Shutter_Degrees_Position(ByVal Shutter_Selector As Byte) As Double
        Get
            Select Case Shutter_Selector
                Case 1
                    If m_shutter_1_Counter_MaxValue = 0 Then Return 0
                    Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)
                Case 2
                    If m_shutter_2_Counter_MaxValue = 0 Then Return 0
                    Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)
                Case 3
                    If m_shutter_3_Counter_MaxValue = 0 Then Return 0
                    Return m_shutter_3_MaxOpening_Degree * (m_shutter_3_counter / m_shutter_3_Counter_MaxValue)
            End Select
        End Get
    End Property


    '===================================================================================================================
    '=== System full calibration
    '===================================================================================================================
    Public Sub FullSystemCal(ByVal ScriptName As String)
        ' Starts calibration on the main board, waits a fixed 6 s, then calls Wait_For_Dome_Stop
        ' before asking for the calibrated rotation count. Only a positive result replaces
        ' DomeAzCounterFor360, so a zero or negative result keeps the stored value.
        Dim r As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.calibrate)
        Pause_Soft(6000)

        Wait_For_Dome_Stop(ScriptName)
        Dim result2 As Double = My_CDbl(Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getCalibratedRotation), "TempDecimal", "TempGroup")
        If result2 > 0 Then DomeAzCounterFor360 = result2


    End Sub


    '===================================================================================================================
    '=== Thermostates
    '===================================================================================================================
    Public Sub Thermostats_Disable_All()
        ' Clears thermostats and relay-input links on both boards, then marks each local
        ' thermometer as having no thermostat and no card control. Replies are not checked, so the
        ' local marks change even if a board did not answer.
        Dim result As String = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearThermostats)
        result = Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.clearThermostats)

        result = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearRelayInputSwitches)
        result = Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.clearRelayInputSwitches)

        For Each thermometer As Class_Thermometers.Class_Thrmometer In th.thermometers
            thermometer.Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none
            thermometer.Thermostate_Controlled_By_Card_Hardware = False
        Next

    End Sub

    Public Sub Thermostats_Get_Settings_From_Card()
    End Sub

    Public Sub Thermostat_Set_Settings_In_Card(ByVal board As CardIo.TBoardRole, thermometer_id As Class_Thermometers.Thermometer_Id, enabled As Boolean, ByVal mode As Class_Thermometers.Thermostate_Mode, ByVal Temperature As Double, ByVal Histeresis As Double, ByVal Relay_Number_1 As CardIo.TOutRole, ByVal Relay_Number_2 As CardIo.TOutRole, ByVal CompareThermometer_id As Class_Thermometers.Thermometer_Id)
        ' This sends one thermostat rule to a board. Heater, Cooler and DevControl use
        ' setThermostat with the relay pin from OutRole_To_Card_Pin and the sensor
        ' pins from ThermometerRole_To_Local_Card_Pin. DigitalInput uses
        ' switchRelayWithInput, and any other mode sends nothing.
        Dim s As String = "NONE"
        ' DevControl is sent to the board as HEATER. Modes without a case in the Select below send
        ' nothing, whatever text is chosen here.
        If mode = Class_Thermometers.Thermostate_Mode.Cooler Then s = "COOLER"
        If mode = Class_Thermometers.Thermostate_Mode.Heater Then s = "HEATER"
        If mode = Class_Thermometers.Thermostate_Mode.DevControl Then s = "HEATER"

        Dim RelayPin1 As ArduinoLibrary.Arduino.Pins = OutRole_To_Card_Pin(board, Relay_Number_1)
        Dim ThermPin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)

        Dim ComparePin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, CompareThermometer_id)
        ' Values go through My_CDbl, and then any comma becomes a dot, so the board receives a dot
        ' decimal regardless of culture; for example, 12,5 becomes "12.5".
        Dim v1 As String = My_CDbl(Temperature, "TempDecimal", "TempGroup").ToString.Replace(",", ".")
        Dim v2 As String = My_CDbl(Histeresis, "TempDecimal", "TempGroup").ToString.Replace(",", ".")


        Select Case mode
            Case Class_Thermometers.Thermostate_Mode.Heater, Class_Thermometers.Thermostate_Mode.Cooler, Class_Thermometers.Thermostate_Mode.DevControl
                ' The compare pin is appended as an extra parameter only when a compare
                ' thermometer is given.
                If CompareThermometer_id = Class_Thermometers.Thermometer_Id.none Then
                    Dim result As String = Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, ThermPin, enabled, s, v1, v2, RelayPin1)
                Else
                    Dim result As String = Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, ThermPin, enabled, s, v1, v2, RelayPin1, ComparePin)

                End If
            Case Class_Thermometers.Thermostate_Mode.DigitalInput

                Dim input_pin As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)
                ' Disabling sends input pin 0 rather than a separate off command.
                If Not enabled Then input_pin = 0


                Dim result As String = Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchRelayWithInput, True, RelayPin1, input_pin, True)

        End Select

    End Sub

    Private Function OutRole_To_Card_Pin(ByVal board As CardIo.TBoardRole, role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins
        ' Unlisted roles on a known board leave pin at the enum's zero value, while an unknown
        ' board gives 254.
        Dim pin As ArduinoLibrary.Arduino.Pins
        Select Case board
            Case CardIo.TBoardRole.Main
                Select Case role

                    ' Main-board rotate pins are the other way round from
                    ' OutRole_To_local_Out_Card_Pin: RotateCW is 2 here and 1 there.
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

                    Case Else
                End Select
                Exit Select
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
                    Case Else
                End Select
                Exit Select

            Case Else
                pin = CType(254, ArduinoLibrary.Arduino.Pins)
        End Select

        OutRole_To_Card_Pin = pin
    End Function


    ''' <summary>
    ''' Main and rotary boards use the same pin for matching roles; both close limits are 5 and both
    ''' open limits are 4. Unlisted roles keep the enum's zero value, and an unknown board gives
    ''' 254.
    ''' </summary>
    Private Function InpRole_To_local_Inp_Card_Pin(ByVal board As CardIo.TBoardRole, role As CardIo.TInpRole) As ArduinoLibrary.Arduino.Pins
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


                    Case Else
                End Select
                Exit Select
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

                    Case Else
                End Select
                Exit Select
            Case Else
                pin = CType(254, ArduinoLibrary.Arduino.Pins)
        End Select

        InpRole_To_local_Inp_Card_Pin = pin
    End Function


    ''' <summary>
    ''' Unlike the output tables, an unknown board or id returns 0, because id starts at 0. Some ids
    ''' share a pin: Main_Cloudy_Sensor and Main_Power_Failure_Sensor both give 1, and
    ''' Main_Dome_At_Home_Sensor and Main_Temperature_Motor_Heater both give 3.
    ''' </summary>
    Private Function ThermometerRole_To_Local_Card_Pin(ByVal board As CardIo.TBoardRole, ByVal thermometer_id As Class_Thermometers.Thermometer_Id) As ArduinoLibrary.Arduino.Pins
        Dim id As ArduinoLibrary.Arduino.Pins = 0
        Select Case board
            Case CardIo.TBoardRole.Main
                Select Case thermometer_id
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater
                        id = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater
                        id = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1
                        id = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2
                        id = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Out
                        id = CType(4, ArduinoLibrary.Arduino.Pins)


                    Case Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature
                        id = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Temperature
                        id = CType(2, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Ambient
                        id = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Sensor
                        id = CType(9, ArduinoLibrary.Arduino.Pins)


                    Case Class_Thermometers.Thermometer_Id.Main_Dome_At_Home_Sensor
                        id = CType(3, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_Scope_At_Home_Sensor
                        id = CType(8, ArduinoLibrary.Arduino.Pins)


                    Case Class_Thermometers.Thermometer_Id.Main_Dome_Encoder_Sensor
                        id = CType(2, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_LS_Open
                        id = CType(4, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Main_LS_Close
                        id = CType(5, ArduinoLibrary.Arduino.Pins)



                    Case Class_Thermometers.Thermometer_Id.Main_Rain_Sensor
                        id = CType(6, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_Cloud_Sensor
                        id = CType(7, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_Cloudy_Sensor
                        id = CType(1, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Main_Power_Failure_Sensor
                        id = CType(1, ArduinoLibrary.Arduino.Pins)

                End Select

                Exit Select
            Case CardIo.TBoardRole.Rotary
                Select Case thermometer_id

                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater
                        id = CType(1, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater
                        id = CType(3, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1
                        id = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2
                        id = CType(6, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out
                        id = CType(4, ArduinoLibrary.Arduino.Pins)


                    Case Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature
                        id = CType(7, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Temperature
                        id = CType(2, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient
                        id = CType(8, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor
                        id = CType(9, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Dome_At_Home_Sensor
                        id = CType(3, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Scope_At_Home_Sensor
                        id = CType(8, ArduinoLibrary.Arduino.Pins)


                    Case Class_Thermometers.Thermometer_Id.Shutter_Dome_Encoder_Sensor
                        id = CType(2, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_LS_Open
                        id = CType(4, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_LS_Close
                        id = CType(5, ArduinoLibrary.Arduino.Pins)
                    Case Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor
                        id = CType(6, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor
                        id = CType(7, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor
                        id = CType(1, ArduinoLibrary.Arduino.Pins)

                    Case Class_Thermometers.Thermometer_Id.Shutter_Power_Failure_Sensor
                        id = CType(1, ArduinoLibrary.Arduino.Pins)


                End Select
        End Select
        Return id
    End Function


    Public Sub Read_InternalSensors()
    End Sub

    ''' <summary>
    ''' Copies the status records into the th table, returning at once when th is Nothing. The two
    ''' local flags choose which groups are written.
    ''' </summary>
    Public Sub Set_Thermometers_And_Sensors_Values()
        Dim update_main As Boolean = False
        Dim update_rotary As Boolean = True

        If th Is Nothing Then Exit Sub

        If update_main Then
            th.Thermometer_Value(Thermometer_Id.Shutter_Link_Value) = m_shutter_link
            th.Thermometer_Value(Thermometer_Id.Dome_Encoder_Value) = m_CardRotateCounter
            th.Thermometer_Value(Thermometer_Id.Dome_Azimuth_Value) = DomeAz

            th.Thermometer_Value(Thermometer_Id.Main_Internal_Voltage) = Status_Main.Vcc
            th.Thermometer_Value(Thermometer_Id.Main_Battery_Voltage) = Status_Main.Voltage064V

            th.Thermometer_Value(Thermometer_Id.Main_Temperature_InBox_Heater) = Status_Main.Thermometer_PCB
            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Motor_Heater) = Status_Main.Thermometer_OneWire_1
            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Out) = Status_Main.Thermometer_OneWire_2
            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Mirror_1) = Status_Main.Thermometer_OneWire_3
            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Mirror_2) = Status_Main.Thermometer_OneWire_4

            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Pirometer_Ambient) = Status_Main.Pirometer_Ambient
            th.Thermometer_Value(Thermometer_Id.Main_Temperature_Pirometer_Sensor) = Status_Main.Pirometer_Sensor
            th.Thermometer_Value(Thermometer_Id.Main_Program_Temperature_Pirometer_Cloud_Sensor) = Pirometer_Temp_Correction(Status_Main.Pirometer_Sensor, Status_Main.Pirometer_Ambient, Status_Main.Thermometer_OneWire_2, Status_Main.Rain, Status_Main.PWM_1)


            th.Thermometer_Value(Thermometer_Id.Main_Humidity_Sensor_Temperature) = Status_Main.Higrometer_Temperature
            th.Thermometer_Value(Thermometer_Id.Main_Humidity_Sensor_Humidity) = Status_Main.Higrometer_Humidity
            th.Thermometer_Value(Thermometer_Id.Main_Program_DewPoint) = m_Weather.Dew_Point(Status_Main.Higrometer_Temperature, Status_Main.Higrometer_Humidity)

            th.Thermometer_Value(Thermometer_Id.Main_Preasure_Sensor_Temperature) = Status_Main.Barometer_Temperature
            th.Thermometer_Value(Thermometer_Id.Main_Preasure_Sensor_Preasure) = Status_Main.Barometer_Pressure

            th.Thermometer_Value(Thermometer_Id.Main_Pt100) = Status_Main.T_PT100
            th.Thermometer_Value(Thermometer_Id.Main_Loop_Time) = Status_Main.LoopTime

            th.Thermometer_Value(Thermometer_Id.Main_Cloud_Sensor) = Status_Main.Cloud
            th.Thermometer_Value(Thermometer_Id.Main_Rain_Sensor) = Status_Main.Rain
            th.Thermometer_Value(Thermometer_Id.Main_Dome_At_Home_Sensor) = Status_Main.DomeAtHome
            th.Thermometer_Value(Thermometer_Id.Main_Dome_Encoder_Sensor) = Status_Main.EncoderSensor
            th.Thermometer_Value(Thermometer_Id.Main_Scope_At_Home_Sensor) = Status_Main.TelescopeAtHome
            th.Thermometer_Value(Thermometer_Id.Main_LS_Open) = Status_Main.LS_Open
            th.Thermometer_Value(Thermometer_Id.Main_LS_Close) = Status_Main.LS_Close


            th.Thermometer_Value(Thermometer_Id.Main_Power_Failure_Sensor) = Status_Main.Detect230V
            th.Thermometer_Value(Thermometer_Id.Main_Cloudy_Sensor) = Status_Main.Cloudy

            th.Thermometer_Value(Thermometer_Id.Shutter_1_Encoder) = m_encoder_Shutter_1_value
            th.Thermometer_Value(Thermometer_Id.Shutter_1_State) = CInt(Shutter_State(1))
            th.Thermometer_Value(Thermometer_Id.Shutter_2_Encoder) = m_encoder_Shutter_1_value
            th.Thermometer_Value(Thermometer_Id.Shutter_2_State) = CInt(Shutter_State(2))
            th.Thermometer_Value(Thermometer_Id.Shutter_3_Encoder) = m_encoder_Shutter_3_value

            th.Thermometer_Value(Thermometer_Id.Shutter_3_State) = CInt(Shutter_State(3))
            th.Thermometer_Value(Thermometer_Id.Shutter_Internal_Voltage) = Status_Slave.Vcc
            th.Thermometer_Value(Thermometer_Id.Shutter_Battery_Voltage) = Status_Slave.Voltage064V


        End If

        ' Rotary values are written from Status_Slave whether or not the last poll refreshed it.
        If update_rotary Then
            'Voltage when rail shutter kit are not connected
            'Internal Vcc is 3.13V

            '****************************************************************************
            '***
            '***   Shutter
            '***
            th.Thermometer_Value(Thermometer_Id.Shutter_Link_Value) = m_shutter_link

            th.Thermometer_Value(Thermometer_Id.Shutter_Internal_Voltage) = Status_Slave.Vcc
            th.Thermometer_Value(Thermometer_Id.Shutter_Battery_Voltage) = Status_Slave.Voltage064V

            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_InBox_Heater) = Status_Slave.Thermometer_PCB
            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Motor_Heater) = Status_Slave.Thermometer_OneWire_1
            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Out) = Status_Slave.Thermometer_OneWire_2
            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Mirror_1) = Status_Slave.Thermometer_OneWire_3
            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Mirror_2) = Status_Slave.Thermometer_OneWire_4

            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Pirometer_Ambient) = Status_Slave.Pirometer_Ambient
            th.Thermometer_Value(Thermometer_Id.Shutter_Temperature_Pirometer_Sensor) = Status_Slave.Pirometer_Sensor
            th.Thermometer_Value(Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor) = Pirometer_Temp_Correction(Status_Slave.Pirometer_Sensor, Status_Slave.Pirometer_Ambient, Status_Slave.Thermometer_OneWire_2, Status_Slave.Rain, Status_Slave.PWM_1)

            th.Thermometer_Value(Thermometer_Id.Shutter_Humidity_Sensor_Temperature) = Status_Slave.Higrometer_Temperature
            th.Thermometer_Value(Thermometer_Id.Shutter_Humidity_Sensor_Humidity) = Status_Slave.Higrometer_Humidity
            ' Dew point is computed here from the slave's hygrometer temperature and humidity, not
            ' read from the board.
            th.Thermometer_Value(Thermometer_Id.Shutter_Program_DewPoint) = m_Weather.Dew_Point(Status_Slave.Higrometer_Temperature, Status_Slave.Higrometer_Humidity)

            th.Thermometer_Value(Thermometer_Id.Shutter_Preasure_Sensor_Temperature) = Status_Slave.Barometer_Temperature
            th.Thermometer_Value(Thermometer_Id.Shutter_Preasure_Sensor_Preasure) = Status_Slave.Barometer_Pressure

            th.Thermometer_Value(Thermometer_Id.Shutter_Pt100) = Status_Slave.T_PT100
            th.Thermometer_Value(Thermometer_Id.Shutter_Loop_Time) = Status_Slave.LoopTime

            th.Thermometer_Value(Thermometer_Id.Shutter_Cloud_Sensor) = Status_Slave.Cloud
            th.Thermometer_Value(Thermometer_Id.Shutter_Rain_Sensor) = Status_Slave.Rain
            th.Thermometer_Value(Thermometer_Id.Shutter_Dome_At_Home_Sensor) = Status_Slave.DomeAtHome
            th.Thermometer_Value(Thermometer_Id.Shutter_Dome_Encoder_Sensor) = Status_Slave.EncoderSensor
            th.Thermometer_Value(Thermometer_Id.Shutter_Scope_At_Home_Sensor) = Status_Slave.TelescopeAtHome
            th.Thermometer_Value(Thermometer_Id.Shutter_LS_Open) = Status_Slave.LS_Open
            th.Thermometer_Value(Thermometer_Id.Shutter_LS_Close) = Status_Slave.LS_Close

            th.Thermometer_Value(Thermometer_Id.Shutter_Power_Failure_Sensor) = Status_Slave.Detect230V
            th.Thermometer_Value(Thermometer_Id.Shutter_Cloudy_Sensor) = Status_Slave.Cloudy

            ' These reads go through Shutter_Counter, so each call of this method steps
            ' encoderless counters and refreshes encoder-based ones.
            th.Thermometer_Value(Thermometer_Id.Shutter_1_Encoder) = Shutter_Counter(1)
            th.Thermometer_Value(Thermometer_Id.Shutter_1_State) = CInt(Shutter_State(1))
            th.Thermometer_Value(Thermometer_Id.Shutter_2_Encoder) = Shutter_Counter(2)
            th.Thermometer_Value(Thermometer_Id.Shutter_2_State) = CInt(Shutter_State(2))
            th.Thermometer_Value(Thermometer_Id.Shutter_3_Encoder) = Shutter_Counter(3)

            th.Thermometer_Value(Thermometer_Id.Shutter_3_State) = CInt(Shutter_State(3))



        End If
        ' CLng of a VB Boolean gives -1 for True, so each combined entry is -1 when either board
        ' reports Checked and 0 otherwise.
        th.Thermometer_Value(Thermometer_Id.Cloud_Sensor_Main_Or_Slave) = CLng(Status_Main.Cloud = CheckState.Checked Or Status_Slave.Cloud = CheckState.Checked)
        th.Thermometer_Value(Thermometer_Id.Rain_Sensor_Main_Or_Slave) = CLng(Status_Main.Rain = CheckState.Checked Or Status_Slave.Rain = CheckState.Checked)
        th.Thermometer_Value(Thermometer_Id.Cloudy_Sensor_Main_Or_Slave) = CLng(Status_Main.Cloudy = CheckState.Checked Or Status_Slave.Cloudy = CheckState.Checked)

        ' Power failure is taken from the slave board alone. The entry is -1 whenever its 230 V
        ' input is not Checked, including Indeterminate, and 0 when it is Checked.
        th.Thermometer_Value(Thermometer_Id.Power_Failure_Sensor_Main_Or_Slave) = CLng(Status_Slave.Detect230V <> CheckState.Checked)

    End Sub

End Class
