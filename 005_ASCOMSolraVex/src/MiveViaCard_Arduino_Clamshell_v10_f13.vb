' Drives a dome-and-clamshell controller board through an Arduino library object. CardOpen
' connects, checks that a card is present with a firmware query, and then starts a background
' worker that asks the main board for getStatus at most about once a second (on every pass in
' simulator mode). The worker copies the parsed status records into input, output and button
' caches and into the thermometer table. Each command to the board passes through Arduino_Command,
' which makes callers take turns on a busy flag, formats the text, classifies the reply and sets
' the shared CardError.ErrorNum. Dome and shutter setters send move or stop commands, with shutter
' moves first checked against an open and close order taken from settings, while the matching
' getters work out states from the cached relay and limit-switch values; CardClose disconnects and
' then cancels the worker.
Imports ASCOM.Utilities
Imports MySettings = ASCOM.SolraVex.My.MySettings
Imports ASCOM.LocalServer
Imports ASCOM.DeviceInterface
Imports ASCOM
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ASCOM.SolraVex.Class_Weather_Conditions
Imports ASCOM.SolraVex.Class_Power_Management
Imports ASCOM.SolraVex.Class_Thermometers
Imports ASCOM.OpenWeatherMap


''' <summary>
''' Card driver for the MiveVia Arduino clamshell board. Commands go through Arduino_Command.
''' Input, output and button states are cached in arrays that a background worker refreshes from the
''' board's getStatus reply. Most getters read those caches rather than the board.
''' </summary>
Public Class MiveViaCard_Arduino_Clamshell_v10_f13
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           VARIABLES
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    Public CardType As Class_Card_Types.TCardTypes = Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
    ''' <summary>
    ''' Every connect, disconnect and command in this class runs through this one library object.
    ''' Arduino_Set_Card_Parameters fills its arduinodevice record before connecting, and CardExists
    ''' reports its Connected flag.
    ''' </summary>
    Public arduino As New ArduinoLibrary.Arduino

    ''' <summary>
    ''' Midpoint that the dome encoder is reset to and measured from. CardRotateCounter_Read returns
    ''' -(encoder - 32000), so an encoder reading of 31880 gives 120 and one of 32100 gives -100.
    ''' CardRotateCounter_Reset writes this value to the board, so the counter reads 0 right after.
    ''' </summary>
    Dim m_counter_base = 32000

    ''' <summary>
    ''' Last counter computed by CardRotateCounter_Read. It is returned unchanged while
    ''' CardError.ErrorNum is nonzero, so a failed exchange does not move the reported position.
    ''' </summary>
    Dim m_CardRotateCounter As Long = 0
    ''' <summary>
    ''' Upper bound for the role-indexed arrays below, which therefore hold 51 entries, indexes 0 to
    ''' 50. Inp, Out and Button index them directly with the numeric value of a role enum, so a role
    ''' whose value is above 50 raises IndexOutOfRangeException.
    ''' </summary>
    Dim InpOutArraySize = 50
    Public DefInputName(InpOutArraySize) As String
    Public DefOutputName(InpOutArraySize) As String
    Public DefButtonName(InpOutArraySize) As String

    ''' <summary>
    ''' Caches behind the Inp, Out and Button properties. The background status read writes them,
    ''' and setStateOutDigitalChannel writes Out before it sends a relay command. The dome and
    ''' shutter getters derive their states from these caches without contacting the board.
    ''' </summary>
    Private mInp(InpOutArraySize) As CheckState
    Private mOut(InpOutArraySize) As CheckState
    Private mButton(InpOutArraySize) As CheckState

    Private mInputName(InpOutArraySize) As String
    Private mOutputName(InpOutArraySize) As String
    Private mButtonName(InpOutArraySize) As String

    ''' <summary>
    ''' The rotary flag decides whether the slave part of the status read is copied. When it is
    ''' False, CardSetDigitalChannel and CardClearDigitalChannel send nothing for the Rotary board
    ''' role.
    ''' </summary>
    Private m_Card_Rotary_Connected = False
    Private m_Card_Main_Connected = False

    Public CardState As String = ""
    Public CardStateOld As String = ""


    Private CardActionCurrent As Dome_TopLevel_Command.Action_Command
    Private CardActionOld As Dome_TopLevel_Command.Action_Command

    ''' <summary>
    ''' Recomputed and stored on every read of DomeState. DomeStateTxt reads this field rather than
    ''' the property, so its text matches the most recent DomeState evaluation, such as the one made
    ''' on each background poll.
    ''' </summary>
    Private Dome_State As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Private Dome_Command_Old As CardIo.TDomeState = CardIo.TDomeState.DomeStop

    ''' <summary>
    ''' Per-shutter slots for state, command and previous command. Shutter_State's setter stores
    ''' into the state fields, while its getter works the state out from relay and limit-switch
    ''' caches and does not read these fields.
    ''' </summary>
    Private m_Shutter_1_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_1_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private m_Shutter_2_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_2_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop

    Private m_Shutter_3_State As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_3_Command As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    Private m_Shutter_3_Command_Old As CardIo.TShutterState = CardIo.TShutterState.ShutterStop
    ''' <summary>
    ''' Starts at the counter base, so CardRotateCounter_Read gives 0 before any status has been
    ''' copied.
    ''' </summary>
    Private m_encoder_1_Dome_value As Long = m_counter_base
    ''' <summary>
    ''' Measured values start as NaN, which marks them as not read yet. The status read replaces
    ''' them from the parsed records.
    ''' </summary>
    Private m_vcc_main_value As Double = Double.NaN
    Private m_vcc_slave_value As Double = Double.NaN
    Private m_shutter_link As Double = Double.NaN
    ''' <summary>
    ''' Copied from the main status record on every status read and returned by Card_Was_Reseted.
    ''' Writing that property sends setFresh but does not change this field.
    ''' </summary>
    Private m_Card_Was_Reseted As Byte = 0
    Private mOnOfAllState As CheckState = CheckState.Unchecked
    ''' <summary>
    ''' Replaced by the library's parsed records after a getStatus that ends without a library
    ''' error. Set_Thermometers_And_Sensors_Values reads its values from these records.
    ''' </summary>
    Public Status_Main As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Slave As New ArduinoLibrary.Arduino.Card_Status
    Public Status_Complex As New ArduinoLibrary.Arduino.Card_Status_Complex

    ''' <summary>
    ''' Declared WithEvents, so the Handles clause on BackGround_Card_DoWork follows whichever
    ''' worker instance is assigned here. Assigning a new instance moves the handler from the old
    ''' instance to the new one.
    ''' </summary>
    Public WithEvents BackGround_Card_State As BackgroundWorker
    ''' <summary>
    ''' Time of the last status read. Outside simulator mode it keeps reads at least a second apart.
    ''' </summary>
    Private last_Get_Status_Time = Now

    ''' <summary>
    ''' Holds 0 when no card was found and 1 once CardInit's firmware check has succeeded. CardInit
    ''' and CardOpen compare it with False, which Visual Basic converts to 0 for that comparison.
    ''' </summary>
    Private m_cardcounts As Integer = 0
    ''' <summary>
    ''' True while an Arduino_Command exchange is running, and other callers, the background poll
    ''' included, wait on it. The SyncLock object below guards only the test-and-set of this flag,
    ''' not the exchange itself.
    ''' </summary>
    Private lock_Arduino_Command_In_Progress As Boolean = False
    Private ReadOnly lock_Arduino_Command_Sync As New Object
    Private m_power_state As CheckState = CheckState.Checked

    ''' <summary>
    ''' Shutter counters and their maxima start from saved settings. Whenever a counter passes its
    ''' maximum, Shutter_Counter_Get_Local raises the maximum and writes it back to settings.
    ''' </summary>
    Private m_shutter_1_counter As Long = My.Settings.Def_Shutter_1_Counter
    Private m_shutter_1_Counter_MaxValue As Long = My.Settings.Def_Shutter_1_Counter_MaxValue
    Private m_shutter_2_counter As Long = My.Settings.Def_Shutter_2_Counter
    Private m_shutter_2_Counter_MaxValue As Long = My.Settings.Def_Shutter_2_Counter_MaxValue
    Private m_shutter_3_counter As Long = My.Settings.Def_Shutter_3_Counter
    Private m_shutter_3_Counter_MaxValue As Long = My.Settings.Def_Shutter_3_Counter_MaxValue

    ''' <summary>
    ''' Per-shutter encoder copies. Each is zeroed when its shutter reads as closed and is set
    ''' together with the counter by Shutter_Counter_Set.
    ''' </summary>
    Private m_encoder_Shutter_1_value As Long = 0
    Private m_encoder_Shutter_2_value As Long = 0
    Private m_encoder_Shutter_3_value As Long = 0

    ''' <summary>
    ''' Opening angle that a full count maps to in Shutter_Degrees_Position.
    ''' </summary>
    Private m_shutter_1_MaxOpening_Degree As Double = My.Settings.Def_Shutter_1_MaxOpening_Degree
    Private m_shutter_2_MaxOpening_Degree As Double = My.Settings.Def_Shutter_2_MaxOpening_Degree
    Private m_shutter_3_MaxOpening_Degree As Double = My.Settings.Def_Shutter_3_MaxOpening_Degree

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
    ''' Builds a new worker and starts it. Cancellation support lets
    ''' Background_Worker_Stop_Card_State end the loop. Progress reporting has to be on because the
    ''' loop calls ReportProgress, which otherwise throws InvalidOperationException.
    ''' </summary>
    Sub Background_Worker_Start_Card_State()
        BackGround_Card_State = Nothing
        BackGround_Card_State = New BackgroundWorker
        BackGround_Card_State.WorkerSupportsCancellation = True
        BackGround_Card_State.WorkerReportsProgress = True
        BackGround_Card_State.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Only requests cancellation; the loop sees the request at its next condition check, after the
    ''' current poll and pause. The empty Catch absorbs the NullReferenceException raised when no
    ''' worker was ever started.
    ''' </summary>
    Sub Background_Worker_Stop_Card_State()

        Try
            BackGround_Card_State.CancelAsync()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Polling loop that runs on the worker thread until cancellation. Each pass may read status,
    ''' then pauses for the configured loop time and reports a progress value. Because it calls
    ''' Arduino_Command, it competes with user commands for the busy flag.
    ''' </summary>
    Private Sub BackGround_Card_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Card_State.DoWork

        Dim i = 0
        If BackGround_Card_State.CancellationPending = False Then
            While (Not BackGround_Card_State Is Nothing) And (Not BackGround_Card_State.CancellationPending)
                ' While the top-level command's last action is program end, the dome command
                ' worker is asked to cancel on every pass, so both workers wind down together.
                If Dome_TopLevel_Command.DomeActionOld = Dome_TopLevel_Command.Action_Command.Info_Program_End Then
                    Dome_TopLevel_Command.BackGround_Dome_Command.CancelAsync()
                End If
                ' Any exception raised inside this block is dropped, and the loop goes on to its
                ' pause, so a single bad reply does not end the worker.
                Try
                    '-----------------------------------
                    Dim timeDiff2 As Long
                    ' Whole seconds between the last status read and now, as counted by DateDiff.
                    timeDiff2 = DateDiff(DateInterval.Second, last_Get_Status_Time, Now)

                    ' In ClamshellSimulator mode, status is read on every pass. Otherwise
                    ' it is read at most once per elapsed second.
                    If timeDiff2 >= 1 Or Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode) = ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum.ClamshellSimulator Then
                        ' Stamped before the read, so the time a slow exchange takes counts toward
                        ' the next interval.
                        last_Get_Status_Time = Now
                        ' dome driver has a part that query main bored
                        ' here we update the p[ointer to status structure
                        Read_Card_Inputs_Outputs_Buttons_State()

                        ' Reading DomeState here also refreshes the stored Dome_State, which
                        ' DomeStateTxt reports. The caches have to be updated by the read above
                        ' first for that state to be current.
                        GetDomeMoveDirectionAndDomeAzPosition(DomeState)
                        _CheckCardConnection()
                    End If
                    '-----------------------------------
                Catch ex As Exception

                End Try

                ' Pause between passes. Outside simulator mode a status read happens at most once
                ' per second, so a loop time below 1000 ms only adds idle passes between reads.
                Pause_Soft(My.Settings.Def_Card_Read_Loop_Time_in_Miliseconds)
                i += 1
                ' Keeps the reported progress within 0 to 999; after 999 it wraps to 0.
                If i > 999 Then i = 0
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
    ''' Clears the caches, then connects unless the communication mode is "none". For mode "none" it
    ''' returns 0 without touching the board. Otherwise it returns CardCounts, which becomes 1 when
    ''' the last exchange left ErrorNum at 0. The return type is an implicit Object.
    ''' </summary>
    Private Function CardInit()
        Dim i

        ' The loop stops at index 49, so entry 50 of each cache keeps its value. Assigning False
        ' to a CheckState stores 0, which is CheckState.Unchecked.
        For i = 0 To InpOutArraySize - 1
            'input
            Inp(i) = False

            'output
            Out(i) = False
            'buttons
            Button(i) = False

        Next i

        'open com port enable card function 

        If My.Settings.Def_Arduino_Communication_Mode = "none" Then
            ' The mode text is compared exactly, so only the lowercase "none" takes this early
            ' exit.
            CardCounts = 0
            CardInit = 0
            Exit Function
        End If

        ' CardCounts is an Integer, and comparing it with False tests for 0. Parameters are set
        ' and a connection is made only while no card has been counted.
        If CardCounts = False Then

            Arduino_Set_Card_Parameters()

        End If

        ' ErrorNum at this point comes from the last command, normally the getFirmwareVersion in
        ' Arduino_Set_Card_Parameters.
        If CardError.ErrorNum = 0 Then
            ' When CardCounts was already nonzero and the connection step was skipped, whatever
            ' exchange ran last decides this test.
            CardCounts = 1
        End If

        CardInit = CardCounts

    End Function

    ''' <summary>
    ''' Opens the card if none has been counted yet and sets error 100 when no card is found. The
    ''' status worker is started in both cases. The returned CardCounts is 1 on success and 0
    ''' otherwise.
    ''' </summary>
    Public Function CardOpen(ByVal Card_Type As Class_Card_Types.TCardTypes) As Object

        Dim WorkingDelta As UInt32


        ' The same integer-against-False test as in CardInit, true only while CardCounts is 0.
        If CardCounts = False Then
            CardInit()
        End If


        If CardCounts > 0 Then
            If CardError.ErrorNum = 0 Then
                DomeAzCounterFor360 = My.Settings.Def_DomeAzCounterFor360
                WorkingDelta = My.Settings.Def_DomeAzCounterFor360 - My.Settings.Def_DomeHomePosition / (360 / My.Settings.Def_DomeAzCounterFor360)
            End If
        Else

            CardCounts = 0
        End If

        If CardCounts = 0 Then
            ' CardCriticalErrors treats error 100 as critical. The worker started next clears
            ' ErrorNum at the start of its first Arduino_Command, so this code lasts only until
            ' that first poll.
            CardError.ErrorNum = 100 ' Card error : Card not Found

        End If
        ' Started whether or not a card was found, so polls run through Arduino_Command even when
        ' no card is present.
        Background_Worker_Start_Card_State()
        CardOpen = CardCounts

    End Function

    ''' <summary>
    ''' Disconnects first and then asks the worker to stop. The worker ends only after it next
    ''' checks for cancellation.
    ''' </summary>
    Public Sub CardClose()
        arduino.DisConnect(arduino.arduinodevice, CardError.ErrorNum)

        Background_Worker_Stop_Card_State()


    End Sub
    ''' <summary>
    ''' Shared, so a settings string can be turned into the library's mode enum without an instance.
    ''' Get_Communication_Mode does the lookup.
    ''' </summary>
    Public Shared Function Communication_Mode_Get(mode As String) As ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum

        Return Get_Communication_Mode(mode)

    End Function

    ''' <summary>
    ''' Fills the device record from settings, registers it, points the library logs at the driver's
    ''' log files, and connects. A getFirmwareVersion then acts as the real presence test.
    ''' </summary>
    Private Sub Arduino_Set_Card_Parameters()


        arduino.arduinodevice.responce = "SD_ROLLOFF" 'this  shouuld be the same for all boards
        arduino.arduinodevice.password = My.Settings.Def_Arduino_Password
        arduino.arduinodevice.name = "mivevia"
        arduino.arduinodevice.ip = My.Settings.Def_Arduino_IP_Address
        arduino.arduinodevice.com_port_name = My.Settings.Def_Arduino_COM_Port_Number
        ' Both the IP address and the COM port fields are filled here, whatever the mode is.
        arduino.arduinodevice.communication_mode = Communication_Mode_Get(My.Settings.Def_Arduino_Communication_Mode)


        ' The device record is added to the library's list before Connect. Each run of this
        ' routine adds the same record again.
        arduino.arduinoDevices.Add(arduino.arduinodevice)


        ' The log file names are set before Connect and before the firmware query below.
        ArduinoLibrary.Helper.Log_FileName_Command = log.GetLogFileName("Arduino_Commads_Log.txt")
        ArduinoLibrary.Helper.Log_FileName_Error = log.GetLogFileName("Arduino_Error_Log.txt")


        arduino.Connect(arduino.arduinodevice, CardError.ErrorNum)
        CardError.ErrorNum = 0
        ' here I test card versions
        Dim txt As String = ""

        txt = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion)
        ' Dropping CardCounts to 0 makes CardInit and CardOpen treat the card as absent. CardInit
        ' also checks ErrorNum itself afterwards.
        If CardError.ErrorNum <> 0 Then
            CardCounts = 0
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Maps a relay role to a pin name for switchOnRelay and switchOffRelay. Main and slave roles use the same
    ''' pin names; the board argument of the command chooses which board acts. Roles not listed
    ''' return 254.
    ''' </summary>
    Private Function OutRole_To_local_Out_Card_Pin(role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins
        'rotary board
        Select Case role

            ' Pins for switchOnRelay and switchOffRelay. Thermostat setup uses OutRole_To_Card_Pin
            ' instead, whose numbers differ for the rotation and shutter-motor roles, so changing
            ' a number here does not change what thermostats drive.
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
            ' The three shutter selector roles take 8, 7 and 9, the same numbers as
            ' Power_Reset_Shutter, LightOnOff and FanOnOff below. Shutter_Open_Get,
            ' Shutter_Close_Get and Shutter_Stop read those three relay caches as the selectors.
            Case CardIo.TOutRole.Shutter_1_Selector
                Return CType(8, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_2_Selector
                Return CType(7, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_3_Selector
                Return CType(9, ArduinoLibrary.Arduino.Pins)


                'slave board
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

            ' Roles that are not listed give 254. Callers pass the result through CStr, so the
            ' command then carries "254" as its pin text.
            Case Else
                Return 254


        End Select

    End Function
    ''' <summary>
    ''' Looks the name up by numeric value in the library's Boards enum, so a TBoardRole becomes the
    ''' Boards member with the same number. Enum.GetName returns Nothing when Boards has no member
    ''' with that number.
    ''' </summary>
    Private Function Arduino_Boards_To_Txt(Board As CardIo.TBoardRole) As String
        Dim new_txt As String = System.Enum.GetName(GetType(ArduinoLibrary.Arduino.Boards), Board)

        Return new_txt

    End Function
    ''' <summary>
    ''' Sends one command and sorts the reply into three outcomes. A short reply returns its third
    ''' token alone. The whole reply comes back when the library flags an error or the reply has
    ''' more than three tokens. An exception yields a built error string. Any failure leaves
    ''' CardError.ErrorNum at 7000, and because the background poll also uses this method, ErrorNum
    ''' reflects whichever exchange ran last.
    ''' </summary>
    Public Function Arduino_Command(board As CardIo.TBoardRole, command As ArduinoLibrary.Arduino.Commands, Optional param1 As String = "", Optional param2 As String = "", Optional param3 As String = "", Optional param4 As String = "", Optional param5 As String = "", Optional param6 As String = "", Optional param7 As String = "") As String
        ' With no library object the method returns an empty string at once, before the busy flag
        ' or ErrorNum are touched.
        If arduino Is Nothing Then Return ""
        'after ardino busy , commnd is lost
        Dim lock_loop_counter As Integer = 0
        ' Waits in 100 ms steps while another exchange holds the flag, and takes it anyway after
        ' about five seconds. Every exit below must clear it.
        Do
            SyncLock lock_Arduino_Command_Sync
                If Not lock_Arduino_Command_In_Progress Or lock_loop_counter > 50 Then
                    lock_Arduino_Command_In_Progress = True
                    Exit Do
                End If
            End SyncLock

            Pause_Soft(100)
            lock_loop_counter += 1
            If lock_loop_counter > 100 Then lock_loop_counter = 0
        Loop
        Dim new_command As String = ""
        Dim responce As String = ""


        ' Reply tokens are split on bar, space, semicolon, tab and comma, with empty entries
        ' dropped. For example, "A|B|OK|" gives the three tokens A, B and OK, so "OK" is returned.
        ' "A|B|OK|x:1 y:2" gives five tokens, so the whole reply comes back. A space inside a
        ' value adds a token.
        Dim separators() As Char = {"|"c, " "c, ";"c, CChar(vbTab), ","c}
        ' Builds the command text from the command and up to seven string parameters. Numeric
        ' arguments from callers arrive already converted to text, so a count of 1200 is passed as
        ' "1200".
        new_command = ArduinoLibrary.Arduino.Command_ToString(command, param1, param2, param3, param4, param5, param6, param7)


        ' _none sends param1 exactly as given and ignores the formatted text.
        If command = ArduinoLibrary.Arduino.Commands._none Then
            new_command = param1
        End If

        ' Cleared before each exchange so that a success leaves 0. Any earlier code, such as 100
        ' from CardOpen, is lost here.
        CardError.ErrorNum = 0
        Try

            lock_Arduino_Command_In_Progress = True

            ' Raw reply text from the library for this device and board. The command and the reply
            ' are both written to the console log.
            responce = arduino.execute(arduino.arduinodevice, board, new_command)
            log.Debug_On_Console(new_command)
            log.Debug_On_Console(responce)

            ' A library-level error sets 7000, logs it with the command text, releases the busy
            ' flag and returns the raw reply without parsing it.
            If arduino.last_command_Error_Status <> ArduinoLibrary.Arduino.command_error_status.no_Error Then
                'parsing error
                'there should be no error
                CardError.ErrorNum = 7000
                CardError.AddToErrorLog(7000, new_command)
                lock_Arduino_Command_In_Progress = False
                Return responce

            End If

            ' A reply with fewer than three tokens makes words(2) throw IndexOutOfRangeException.
            ' The Catch below handles it and returns its error string.
            Dim words As String() = responce.Split(separators, StringSplitOptions.RemoveEmptyEntries)

            ' A third token other than "OK" sets 7000, but the method goes on. With exactly three
            ' tokens that token is returned, so "A|B|BUSY" returns "BUSY" with ErrorNum at 7000.
            If words(2) <> "OK" Then
                CardError.ErrorNum = 7000
            End If


            ' The status read and the firmware getters get their data through this branch, which
            ' returns the whole reply text.
            If words.Length > 3 Then
                'there was an error
                lock_Arduino_Command_In_Progress = False
                Return responce
            End If

            lock_Arduino_Command_In_Progress = False

            Return words(2)

        Catch ex As Exception
            ' The returned text is the command text, then "|Error|", then the error description.
            ' The firmware getters detect it because it contains "ERROR" after upper-casing.
            CardError.ErrorNum = 7000
            lock_Arduino_Command_In_Progress = False
            Return ArduinoLibrary.Arduino.Command_ToString(command) & "|Error|" & CardError.Error2Txt(CardError.ErrorNum).Trim

        End Try


    End Function


    ''' <summary>
    ''' Default property, so an instance can be indexed directly with an input role. The role's
    ''' numeric value is the array index, and the cache is returned without contacting the board.
    ''' </summary>
    Default Public Property Inp(ByVal i As CardIo.TInpRole) As CheckState
        Get
            Return mInp(i)
        End Get
        Set(ByVal value As CheckState)
            mInp(i) = value
        End Set
    End Property


    ''' <summary>
    ''' Relay cache indexed by output role. Writing it only changes the cache, while
    ''' setStateOutDigitalChannel both writes it and sends the relay command.
    ''' </summary>
    Public Property Out(i As CardIo.TOutRole) As CheckState
        Get
            Return mOut(i)
        End Get
        Set(value As CheckState)
            mOut(i) = value
        End Set
    End Property
    ''' <summary>
    ''' Button cache indexed by role. The status read fills the physical button roles, while the
    ''' sync and protect roles are written only through ScopeSync, WindSync and WeatherProtect.
    ''' </summary>
    Public Property Button(i As CardIo.TButtonRole) As CheckState
        Get
            Return mButton(i)
        End Get
        Set(value As CheckState)
            mButton(i) = value
        End Set
    End Property

    ''' <summary>
    ''' Requests getStatus from the main board. The library parses it into Status_Master, Status_Slave
    ''' and Status_Complex, and this routine copies those values into the caches and fields. The raw
    ''' reply is kept in CardState.
    ''' </summary>
    Private Sub Read_Card_Inputs_Outputs_Buttons_State()

        Dim status_str As String
        'jaks odgovor
        'OK|THERM|I_Power:0,Vcc:4266MV,Bat_LED:LED_BLUE,switch0:ON,switch1:OFF,led0:HIGH,led1:LOW,button1:OFF,button2:OFF,APM0:LOW,PWM0:LOW|
        'ima napako
        'ERROR|THERM| | |
        'zalogo
        '|OK|THERM|I_Power:0,Vcc:4314MV,Bat_LED:LED_OFF,switch0:OFF,switch1:OFF,led0:LOW,led1:LOW,button1:OFF,button2:OFF,bat_low_voltage_LED:LOW,heater_LED:LOW|

        'VERSION
        'OK|V:0x3359A3D6 D:24_05_2017_01_00 v:1|
        'OK|V:0x33593DD7 D:20_05_2017_01_00 v:24|
        'V:0x
        '|OK|DOMERB|A1024W;A1024R;START_COUNTER;RESET_COUNTER;|

        'BUSSY
        'busy|busy|busy|busy|busy|
        status_str = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getStatus)

        CardState = status_str

        Dim a = ArduinoLibrary.Helper.CheckStatusFormat(ArduinoLibrary.Arduino.Boards.master, status_str)


        Card_Rotary_Connected = arduino.Status_Complex.IS_SLAVE_ONLINE = CheckState.Checked
        Card_Rotary_Connected = True

        'returns -1 if compared exptessions are true

        m_shutter_link = (-1) * CInt(Card_Rotary_Connected) * 100


        Card_Main_Connected = False

        If Card_Main_Connected = True Then

            If arduino.last_command_Error_Status = ArduinoLibrary.Arduino.command_error_status.no_Error Then

                ' After a getStatus with no library error, these take the library's parsed
                ' records. Later code reads Status_Main and Status_Complex rather than the library
                ' fields.
                Status_Main = arduino.Status_Master
                Status_Complex = arduino.Status_Complex

                'ima podatke ni prekratka
                'encoder value
                m_encoder_1_Dome_value = CLng(Status_Main.Encoder_Value)


                ' The PCB thermometer gives the in-box value and the first one-wire thermometer
                ' gives the motor value.
                m_Temperature_main_oneWire_InBox = Status_Main.Thermometer_PCB
                m_Temperature_main_oneWire_Motor = Status_Main.Thermometer_OneWire_1

                m_loop_time_main_value = Status_Main.LoopTime

                m_vcc_main_value = Status_Main.Vcc

                m_preasure_main = Status_Main.Barometer_Pressure

                'INP rotary
                Inp(CardIo.TInpRole.Dome_Encoder_Sensor) = Status_Main.EncoderSensor
                Inp(CardIo.TInpRole.Dome_At_Home) = Status_Main.DomeAtHome
                Inp(CardIo.TInpRole.Dome_Telescope_AtHome) = Status_Main.TelescopeAtHome

                Inp(CardIo.TInpRole.Dome_Rain) = Status_Main.Rain

                Inp(CardIo.TInpRole.Dome_LS_Open) = Status_Main.LS_Open
                Inp(CardIo.TInpRole.Dome_Ls_Close) = Status_Main.LS_Close

                Inp(CardIo.TInpRole.Dome_Cloud) = Status_Main.Cloud
                Inp(CardIo.TInpRole.Dome_Cloudy) = Status_Main.Cloudy

                'OUT Rotary

                Out(CardIo.TOutRole.RotateCW) = Status_Main.Rel_Cw_Close
                Out(CardIo.TOutRole.RotateCCW) = Status_Main.Rel_CCw_Open
                Out(CardIo.TOutRole.TelescopeOnOff) = Status_Main.Rel_Telescope_Light
                Out(CardIo.TOutRole.CCDOnOff) = Status_Main.Rel_CCD_Fan
                Out(CardIo.TOutRole.Power_Reset_Main) = Status_Main.Rel_Power_Reset
                Out(CardIo.TOutRole.Heater_Main_InBox) = Status_Main.Rel_InBox
                Out(CardIo.TOutRole.Heater_Main_Motor) = Status_Main.Rel_Motor
                ' The PWM value is cast to CheckState by its number, so 0 becomes Unchecked, 1
                ' Checked and 2 Indeterminate.
                Out(CardIo.TOutRole.Heater_PWM_1_Main) = CType(Status_Main.PWM_1, CheckState)
                Out(CardIo.TOutRole.Heater_PWM_2_Main) = CType(Status_Main.PWM_2, CheckState)

                Button(CardIo.TButtonRole.Button_Dome_CW) = Status_Main.Button_Cw
                Button(CardIo.TButtonRole.Button_Dome_CCW) = Status_Main.Button_CCw
                ' The board's free buttons 2, 3 and 1 carry the scope, CCD and dome power-reset
                ' roles. The slave block below uses the same free-button numbering for light, fan
                ' and shutter power reset.
                Button(CardIo.TButtonRole.Button_Scope_On_Off) = Status_Main.Button_Free_2
                Button(CardIo.TButtonRole.Button_CCD_On_Off) = Status_Main.Button_Free_3
                Button(CardIo.TButtonRole.Button_Power_Reset_Dome) = Status_Main.Button_Free_1
                Button(CardIo.TButtonRole.Button_Pair_Main) = Status_Main.Button_Pair
            End If
        End If

        ' On a library error for the getStatus command, every slave cache keeps its previous value.
        If Card_Rotary_Connected = True Then

            If arduino.last_command_Error_Status = ArduinoLibrary.Arduino.command_error_status.no_Error Then

                ' Status_Complex is replaced here as well, from the same getStatus reply.
                Status_Slave = arduino.Status_Slave
                Status_Complex = arduino.Status_Complex


                'encoder value
                m_encoder_Shutter_1_value = CLng(Status_Slave.Encoder_Value)


                ' Shutter in-box and motor temperatures come from the slave's PCB and first
                ' one-wire thermometers, and the outside value comes from its second one-wire
                ' thermometer.
                m_Temperature_shutter_oneWire_InBox = Status_Slave.Thermometer_PCB
                m_Temperature_shutter_oneWire_Motor = Status_Slave.Thermometer_OneWire_1
                m_Temperature_shutter_pirometer_ambient = Status_Slave.Pirometer_Ambient
                m_Temperature_shutter_pirometer_sensor = Status_Slave.Pirometer_Sensor
                m_Temperature_shutter_oneWire_Out = Status_Slave.Thermometer_OneWire_2
                m_preasure_slave = Status_Slave.Barometer_Pressure

                m_loop_time_slave_value = Status_Slave.LoopTime
                m_vcc_slave_value = Status_Slave.Vcc

                'INP shutter
                Inp(CardIo.TInpRole.Shutter_1_Open) = Status_Slave.LS_Open
                ' Shutter 1's limit switches are the slave's standard open and close inputs.
                ' Shutter 2 has dedicated fields in the record.
                Inp(CardIo.TInpRole.Shutter_1_Close) = Status_Slave.LS_Close

                Inp(CardIo.TInpRole.Shutter_2_Open) = Status_Slave.Open_Sensor_Shuttter_2
                Inp(CardIo.TInpRole.Shutter_2_Close) = Status_Slave.Close_Sensor_Shuttter_2

                ' Shutter 3's open and close inputs come from the slave's at-home and
                ' encoder-sensor fields, so those same fields also feed Shutter_At_Home and
                ' Shutter_Encoder_Sensor below.
                Inp(CardIo.TInpRole.Shutter_3_Open) = Status_Slave.DomeAtHome
                Inp(CardIo.TInpRole.Shutter_3_Close) = Status_Slave.EncoderSensor

                ' Shutter_At_Home passes through ToggleCheckstate, while Shutter_3_Open above
                ' takes the same field unchanged.
                Inp(CardIo.TInpRole.Shutter_At_Home) = ToggleCheckstate(Status_Slave.DomeAtHome)

                Inp(CardIo.TInpRole.Shutter_Telescope_AtHome) = Status_Slave.TelescopeAtHome
                Inp(CardIo.TInpRole.Shutter_230V_Detect) = Status_Slave.Detect230V

                ' Same field as Shutter_3_Close above.
                Inp(CardIo.TInpRole.Shutter_Encoder_Sensor) = Status_Slave.EncoderSensor
                Inp(CardIo.TInpRole.Shutter_Rain) = Status_Slave.Rain
                Inp(CardIo.TInpRole.Shutter_Cloud) = Status_Slave.Cloud
                Inp(CardIo.TInpRole.Shutter_Cloudy) = Status_Slave.Cloudy

                'BUTTONS slave

                Button(CardIo.TButtonRole.Button_Shutter_1_Open) = Status_Slave.Button_Cw
                ' Shutter 1's open and close buttons are the slave's CW and CCW buttons.
                Button(CardIo.TButtonRole.Button_Shutter_1_Close) = Status_Slave.Button_CCw
                Button(CardIo.TButtonRole.Button_Light_On_Off) = Status_Slave.Button_Free_2
                Button(CardIo.TButtonRole.Button_Fan_On_Off) = Status_Slave.Button_Free_3
                Button(CardIo.TButtonRole.Button_Power_Reset_Shutter) = Status_Slave.Button_Free_1
                Button(CardIo.TButtonRole.Button_Pair_Shutter) = Status_Slave.Button_Pair

                'OUT Slave
                Out(CardIo.TOutRole.Shutter_1_Close) = Status_Slave.Rel_CCw_Open
                ' Shutter_1_Close takes the relay field named for CCW/open, and Shutter_1_Open
                ' takes the one named for CW/close. Shutter_Open_Get and Shutter_Close_Get read
                ' these two entries, so exchanging them here exchanges the reported direction.
                Out(CardIo.TOutRole.Shutter_1_Open) = Status_Slave.Rel_Cw_Close
                ' In the shutter getters, the slave's light, fan and power-reset relays also act
                ' as the selector relays for shutters 2, 3 and 1.
                Out(CardIo.TOutRole.LightOnOff) = Status_Slave.Rel_Telescope_Light
                Out(CardIo.TOutRole.FanOnOff) = Status_Slave.Rel_CCD_Fan
                Out(CardIo.TOutRole.Power_Reset_Shutter) = Status_Slave.Rel_Power_Reset
                Out(CardIo.TOutRole.Heater_Shutter_InBox) = Status_Slave.Rel_InBox
                Out(CardIo.TOutRole.Heater_Shutter_Motor) = Status_Slave.Rel_Motor
                Out(CardIo.TOutRole.Heater_PWM_1_Slave) = CType(Status_Slave.PWM_1, CheckState)
                Out(CardIo.TOutRole.Heater_PWM_2_Slave) = CType(Status_Slave.PWM_2, CheckState)
            End If

        End If


        ' Copied on every read, whether or not either block above ran.
        m_Card_Was_Reseted = CByte(Status_Main.Fresh)

        ' Pushes the freshly copied values into the thermometer table on every status read.
        Set_Thermometers_And_Sensors_Values()


    End Sub

    ''' <summary>
    ''' The getter returns the Fresh value from the last status read. The setter sends setFresh with
    ''' 1 for any nonzero value and 0 for zero, so 5 sends "1". The cached value changes only at the
    ''' next status read.
    ''' </summary>
    Public Property Card_Was_Reseted As Byte
        Get
            Return m_Card_Was_Reseted

        End Get
        Set(value As Byte)
            Dim resset_him As Integer = 0
            If 0 <> value Then resset_him = 1
            Dim a = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setFresh, resset_him)

        End Set
    End Property

    ''' <summary>
    ''' Backed directly by My.Settings, so reads return whatever the settings hold. FullSystemCal
    ''' writes a calibrated count here.
    ''' </summary>
    Public Property DomeAzCounterFor360 As UInt32
        Get
            Return My.Settings.Def_DomeAzCounterFor360
        End Get
        Set(value As UInt32)
            My.Settings.Def_DomeAzCounterFor360 = value
        End Set
    End Property
    ''' <summary>
    ''' Whenever a card is counted, this reports the IP address from the device record, whatever
    ''' communication mode is in use.
    ''' </summary>
    Public ReadOnly Property FTDIDeviceName As String

        Get
            If CardCounts > 0 Then
                Return Class_Card_Types.Get_Name(CardType) & " at IP=" & arduino.arduinodevice.ip

            Else
                Return Class_Card_Types.Get_Name(CardType) & " not found"
            End If

        End Get

    End Property

    ''' <summary>
    ''' True for error codes 1, 2, 3 and 100. Arduino_Command clears ErrorNum at the start of every
    ''' exchange, so a code is seen here only until the next command or poll.
    ''' </summary>
    Public Function CardCriticalErrors() As Boolean
        Dim OneOfThemHappened As Boolean = False

        If CardError.ErrorNum = 1 Or
            CardError.ErrorNum = 2 Or
            CardError.ErrorNum = 3 Then
            OneOfThemHappened = True
        End If

        If CardError.ErrorNum = 100 Then
            OneOfThemHappened = True
        End If

        CardCriticalErrors = OneOfThemHappened

    End Function


    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           Dome properties and metods
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------


    Public Property DomeCommand As CardIo.TDomeState
        Get
            ' Only DomeState reads this, and it reports DomeRotateTo only when no relay test
            ' overrides it.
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
    ''' The order of the checks decides the result. It starts at Unknown and takes RotateTo if that
    ''' was commanded. The CCW, CW and Stop relay tests then override in that order, and ErrorNum
    ''' 112 finally overrides everything with StandBy. With both rotation relays off the result is
    ''' DomeStop even while RotateTo is commanded. With both relays on, no test matches, so RotateTo
    ''' or Unknown remains.
    ''' </summary>
    Public ReadOnly Property DomeState As CardIo.TDomeState
        Get
            Dome_State = CardIo.TDomeState.DomeUnknown


            If DomeCommand = CardIo.TDomeState.DomeRotateTo Then
                Dome_State = CardIo.TDomeState.DomeRotateTo
            End If

            If DomeRotateCCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCCW
            If DomeRotateCW = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeRotateCW
            If DomeStop = CheckState.Checked Then Dome_State = CardIo.TDomeState.DomeStop
            ' Checked last, so code 112 wins over any relay state until the next exchange clears
            ' ErrorNum.
            If CardError.ErrorNum = 112 Then Dome_State = CardIo.TDomeState.DomeOnStanBy
            Return Dome_State
        End Get
    End Property

    ''' <summary>
    ''' Reads the stored field, so the text reflects the last DomeState evaluation. DomeUnknown
    ''' reads "Card Error", and a value that is not listed gives an empty string.
    ''' </summary>
    ReadOnly Property DomeStateTxt As String
        Get
            Dim txt As String = ""
            Select Case Dome_State
                Case CardIo.TDomeState.DomeStop
                    txt = "Stop"
                Case CardIo.TDomeState.DomeRotateCW
                    txt = "Rotate CW"
                Case CardIo.TDomeState.DomeRotateCCW
                    txt = "Rotate CCW"
                Case CardIo.TDomeState.DomeRotateTo
                    txt = "Rotate To"
                Case CardIo.TDomeState.DomeOnStanBy
                    txt = "StandBy"
                Case CardIo.TDomeState.DomeFindHome
                    txt = "FindHome"
                Case CardIo.TDomeState.DomeUnknown
                    txt = "Card Error"
            End Select



            Return txt

        End Get
    End Property


    ''' <summary>
    ''' Sends findHome to the main board and returns at once. The reply is discarded, so only
    ''' ErrorNum shows whether the exchange succeeded.
    ''' </summary>
    Public Sub FindHome()

        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.findHome)
    End Sub
    ''' <summary>
    ''' Checked only when the CCW relay is on and the CW relay is off. The setter starts an
    ''' open-ended CCW rotation on Checked and sends stopDome on Unchecked. stopDome has no
    ''' direction, so it stops any rotation. Indeterminate sends nothing.
    ''' </summary>
    Public Property DomeRotateCCW As CheckState
        Get
            ' Indeterminate in either relay cache counts as no match, so the result stays
            ' Unchecked.
            Dim result As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As CheckState)
            If value = CheckState.Checked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW")
            If value = CheckState.Unchecked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)
        End Set
    End Property
    Public Property DomeRotateCW As CheckState
        Get
            Dim result As CheckState = CheckState.Unchecked
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Checked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(ByVal value As CheckState)
            ' Mirrors DomeRotateCCW. Checked sends moveDome "CW" with no count, Unchecked sends
            ' the direction-less stopDome, and Indeterminate sends nothing.
            If value = CheckState.Checked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW")
            If value = CheckState.Unchecked Then Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopDome)

        End Set
    End Property

    Public Property DomeStop As CheckState
        Get
            Dim result As CheckState = CheckState.Unchecked
            ' Checked only when both rotation relays read Unchecked. The setter below sends
            ' nothing, so stopping goes through the Unchecked setters of DomeRotateCW or
            ' DomeRotateCCW.
            If Out(CardIo.TOutRole.RotateCW) = CheckState.Unchecked And Out(CardIo.TOutRole.RotateCCW) = CheckState.Unchecked Then
                result = CheckState.Checked
            End If
            Return result
        End Get
        Set(value As CheckState)
        End Set
    End Property
    ''' <summary>
    ''' Sends a counted move. The count is clamped to 0..65535 before sending, so 70000 goes out as
    ''' 65535 and -5 as 0. Directions other than DomeRotateCW and DomeRotateCCW return without a
    ''' command.
    ''' </summary>
    Public Sub DomeRotate(ByVal direction As CardIo.TDomeState, ByVal DeltaAzCounter As Long)

        If DeltaAzCounter > 65535 Then
            DeltaAzCounter = 65535
        End If
        If DeltaAzCounter < 0 Then
            DeltaAzCounter = 0
        End If

        'counter from 0 to 65535
        DeltaAzCounter = Convert.ToUInt16(DeltaAzCounter)

        ' CStr of the direction enum logs its number, not its name.
        log.Debug_On_Console("Direction: " & CStr(direction) & " | DeltaAz: " & DeltaAzCounter)

        Select Case direction

            Case CardIo.TDomeState.DomeRotateCW  ' start to go CW
                ' The count reaches the command as text, so 1200 becomes "1200".
                Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CW", DeltaAzCounter)

            Case CardIo.TDomeState.DomeRotateCCW  ' start to go CCW
                Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveDome, "CCW", DeltaAzCounter)

            Case Else
                Exit Sub
        End Select

    End Sub


    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           SHUTTER properties and metods
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------


    Private ReadOnly Property Force_Shutter As Boolean
        Get
            Return My.Settings.def_Shutter_Force_Open_Close_Order
        End Get
    End Property

    ''' <summary>
    ''' Selectors outside 1..3 read as False, the Boolean default, and writes to them are ignored.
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
    ''' With the force setting on, opening follows an order. Shutter 3 needs shutters 1 and 2
    ''' closed, shutter 2 needs 1 closed and 3 open, and shutter 1 needs 2 and 3 open. An inactive
    ''' shutter counts as satisfied. With all three active and closed, only shutter 3 may open
    ''' first, so the sequence is 3, 2, 1. An inactive or unknown target shutter passes at once.
    ''' </summary>
    Private Function Shutters_Opening_Condition(Shutter_Selector As Byte) As Boolean
        Shutters_Opening_Condition = False
        Dim CloseSensor1, CloseSensor2, OpenSensor3 As Boolean
        CloseSensor1 = False
        CloseSensor2 = False
        OpenSensor3 = False

        If Force_Shutter Then

            If Shutter_Is_Active(Shutter_Selector) = True Then

                Select Case Shutter_Selector

                    Case 3

                        If Shutter_Is_Active(1) Then
                            CloseSensor1 = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            CloseSensor1 = True

                        End If

                        If Shutter_Is_Active(2) Then
                            CloseSensor2 = Shutter_Inp_Close_Get(2) = CheckState.Checked
                        Else
                            CloseSensor2 = True

                        End If
                        Shutters_Opening_Condition = CloseSensor1 And CloseSensor2

                    Case 2

                        If Shutter_Is_Active(1) Then
                            CloseSensor1 = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            CloseSensor1 = True
                        End If
                        If Shutter_Is_Active(3) Then
                            OpenSensor3 = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            OpenSensor3 = True
                        End If

                        Shutters_Opening_Condition = CloseSensor1 And OpenSensor3

                    Case 1

                        If Shutter_Is_Active(2) Then
                            ' CloseSensor2 holds shutter 2's open input here, because the shutter
                            ' 1 rule needs shutter 2 open.
                            CloseSensor2 = Shutter_Inp_Open_Get(2) = CheckState.Checked
                        Else
                            CloseSensor2 = True
                        End If
                        If Shutter_Is_Active(3) Then
                            OpenSensor3 = Shutter_Inp_Open_Get(3) = CheckState.Checked

                        Else
                            OpenSensor3 = True
                        End If

                        Shutters_Opening_Condition = CloseSensor2 And OpenSensor3

                End Select
            Else
                Shutters_Opening_Condition = True

            End If
        Else
            Shutters_Opening_Condition = True

        End If


    End Function

    ''' <summary>
    ''' Mirror rule for closing. Shutter 1 needs shutters 2 and 3 open, shutter 2 needs 1 closed and
    ''' 3 open, and shutter 3 needs 1 and 2 closed, with inactive shutters counting as satisfied.
    ''' Starting with all three open, the closing sequence is therefore 1, 2, 3.
    ''' </summary>
    Private Function Shutters_Closing_Condition(Shutter_Selector As Byte) As Boolean
        Shutters_Closing_Condition = False
        Dim CloseSensor1, CloseSensor2, OpenSensor3 As Boolean
        CloseSensor1 = False
        CloseSensor2 = False
        OpenSensor3 = False


        If Force_Shutter = True Then

            If Shutter_Is_Active(Shutter_Selector) = True Then


                Select Case Shutter_Selector

                    Case 1


                        If Shutter_Is_Active(2) Then
                            CloseSensor2 = Shutter_Inp_Open_Get(2) = CheckState.Checked
                        Else
                            CloseSensor2 = True
                        End If
                        If Shutter_Is_Active(3) Then
                            OpenSensor3 = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            OpenSensor3 = True
                        End If

                        Shutters_Closing_Condition = CloseSensor2 And OpenSensor3

                    Case 2

                        If Shutter_Is_Active(1) Then
                            CloseSensor1 = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            CloseSensor1 = True
                        End If
                        If Shutter_Is_Active(3) Then
                            OpenSensor3 = Shutter_Inp_Open_Get(3) = CheckState.Checked
                        Else
                            OpenSensor3 = True
                        End If

                        Shutters_Closing_Condition = CloseSensor1 And OpenSensor3

                    Case 3

                        If Shutter_Is_Active(1) Then
                            CloseSensor1 = Shutter_Inp_Close_Get(1) = CheckState.Checked
                        Else
                            CloseSensor1 = True
                        End If
                        If Shutter_Is_Active(2) Then
                            CloseSensor2 = Shutter_Inp_Close_Get(2) = CheckState.Checked
                        Else
                            CloseSensor2 = True
                        End If

                        Shutters_Closing_Condition = CloseSensor1 And CloseSensor2

                End Select
            Else
                Shutters_Closing_Condition = True

            End If
        Else
            Shutters_Closing_Condition = True

        End If

    End Function


    ''' <summary>
    ''' Plain storage per shutter. Unknown selectors read as ShutterUnknown, and writes to them are
    ''' dropped.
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
    ''' Unknown selectors give Indeterminate, which the order checks treat as not Checked.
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
    ''' Combines the limit inputs with the relay caches. The close input outranks the open input.
    ''' Among the relays, open outranks close, and close outranks stop.
    ''' </summary>
    Public Property Shutter_State(Shutter_Selector As Byte) As CardIo.TShutterState
        Get
            Dim output As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            Dim switch As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown
            Dim result As CardIo.TShutterState = CardIo.TShutterState.ShutterUnknown

            If Shutter_Inp_Open_Get(Shutter_Selector) = CheckState.Checked Then switch = CardIo.TShutterState.ShutterIsOpen
            If Shutter_Inp_Close_Get(Shutter_Selector) = CheckState.Checked Then switch = CardIo.TShutterState.ShutterIsClose

            If Shutter_Stop(Shutter_Selector) = CheckState.Checked Then output = CardIo.TShutterState.ShutterStop
            If Shutter_Close(Shutter_Selector) = CheckState.Checked Then output = CardIo.TShutterState.ShutterIsClosing
            If Shutter_Open(Shutter_Selector) = CheckState.Checked Then output = CardIo.TShutterState.ShutterIsOpening


            ' With no relay driving, the limit state decides: a Checked close input gives
            ' ShutterIsClose, and neither input gives ShutterUnknown.
            If output = CardIo.TShutterState.ShutterStop Then result = switch
            If output = CardIo.TShutterState.ShutterUnknown Then result = switch

            If output = CardIo.TShutterState.ShutterIsOpening And
           switch = CardIo.TShutterState.ShutterIsOpen Then

                result = CardIo.TShutterState.ShutterIsOpen
            End If
            If output = CardIo.TShutterState.ShutterIsClosing And
                switch = CardIo.TShutterState.ShutterIsClose Then

                result = CardIo.TShutterState.ShutterIsClose
            End If

            If output = CardIo.TShutterState.ShutterIsOpening And
            switch = CardIo.TShutterState.ShutterIsClose Then

                result = CardIo.TShutterState.ShutterIsOpening
            End If
            If output = CardIo.TShutterState.ShutterIsClosing And
                switch = CardIo.TShutterState.ShutterIsOpen Then

                result = CardIo.TShutterState.ShutterIsClosing
            End If

            If output = CardIo.TShutterState.ShutterIsOpening And
                switch = CardIo.TShutterState.ShutterUnknown Then

                result = CardIo.TShutterState.ShutterIsOpening
            End If
            If output = CardIo.TShutterState.ShutterIsClosing And
               switch = CardIo.TShutterState.ShutterUnknown Then

                result = CardIo.TShutterState.ShutterIsClosing
            End If


            ' When a relay is driving, these two lines settle the result as opening or closing,
            ' whatever the limit inputs show.
            If output = CardIo.TShutterState.ShutterIsOpening Then result = CardIo.TShutterState.ShutterIsOpening
            If output = CardIo.TShutterState.ShutterIsClosing Then result = CardIo.TShutterState.ShutterIsClosing

            Return result

        End Get
        Set(value As CardIo.TShutterState)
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
    ''' <summary>
    ''' Anything other than the five listed states, ShutterUnknown included, reads "Shutter Error".
    ''' </summary>
    Public ReadOnly Property Shutter_State_To_Txt(state As CardIo.TShutterState) As String
        Get

            Dim result As String = ""

            Select Case state

                Case CardIo.TShutterState.ShutterIsOpen
                    result = "IsOpen"

                Case CardIo.TShutterState.ShutterIsClose
                    result = "IsClose"

                Case CardIo.TShutterState.ShutterStop
                    result = "Stopped"

                Case CardIo.TShutterState.ShutterIsClosing
                    result = "Closing Now"

                Case CardIo.TShutterState.ShutterIsOpening
                    result = "Opening Now"

                Case Else
                    result = "Shutter Error"

            End Select

            Return result

        End Get
    End Property

    ''' <summary>
    ''' Checked when the shared open relay is on, the shared close relay is off and this shutter's
    ''' selector relay is on. Shutter 1 uses the power-reset relay as its selector, shutter 2 the
    ''' light relay and shutter 3 the fan relay. Other selectors give Unchecked.
    ''' </summary>
    Private ReadOnly Property Shutter_Open_Get(Shutter_Selector As Byte) As CheckState
        Get

            Dim result As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector

                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And
                    Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked And
                    Out(CardIo.TOutRole.Power_Reset_Shutter) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If


                Case 2

                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And
                    Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked And
                    Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If

                Case 3
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Checked And
                    Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Unchecked And
                    Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If

            End Select


            Return result

        End Get
    End Property
    ''' <summary>
    ''' Checks the opening order first, whatever value is being written, so when the check fails not
    ''' even Unchecked sends anything. A failure sets driver error 5701, 5702 or 5703 and resets the
    ''' pending dome action and mode to Dome_Do_Nothing.
    ''' </summary>
    Private Sub Shutter_Open_Set(Shutter_Selector As Byte, value As CheckState)

        Select Case Shutter_Selector

            Case 3

                If Shutters_Opening_Condition(3) = False Then
                    DriverError.ErrorNum = 5703  'Shutter 3 open  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing


                    Exit Sub
                End If

            Case 2
                If Shutters_Opening_Condition(2) = False Then
                    DriverError.ErrorNum = 5702  'Shutter 2 open  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If

            Case 1

                If Shutters_Opening_Condition(1) = False Then
                    DriverError.ErrorNum = 5701  'Shutter 1 open  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If

        End Select


        ' Checked starts an opening, Unchecked sends the shared stop and Indeterminate sends
        ' nothing.
        If value = CheckState.Checked Then
            Select Case Shutter_Selector
                Case 1
                    ' Sends moveClamshell OPEN with the shutter number, the maximum opening time
                    ' multiplied by 1000 (a setting of 45 goes out as 45000) and the sensor delay.
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "OPEN", 1,
                                My.Settings.Def_Shutter_1_MaxOpeningTime * 1000, My.Settings.Def_Shutter_1_SensorDelay)
                Case 2
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "OPEN", 2,
                                My.Settings.Def_Shutter_2_MaxOpeningTime * 1000, My.Settings.Def_Shutter_2_SensorDelay)
                Case 3
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "OPEN", 3,
                                My.Settings.Def_Shutter_3_MaxOpeningTime * 1000, My.Settings.Def_Shutter_3_SensorDelay)
            End Select
        End If

        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    ' stopClamshell carries no shutter number, so all three selectors send the same
                    ' command.
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
                Case 2
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
                Case 3
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
            End Select
        End If


        ' A two-second pause follows every write that passed the order check, including
        ' Indeterminate, which sends nothing.
        Pause_Soft(2000)

    End Sub
    ''' <summary>
    ''' Reading returns the relay-derived state. Writing goes to Shutter_Open_Set, where Checked
    ''' starts an opening and Unchecked stops clamshell motion.
    ''' </summary>
    Public Property Shutter_Open(Shutter_Selector As Byte) As CheckState
        Get

            Dim result As CheckState = Shutter_Open_Get(Shutter_Selector)

            Return result

        End Get
        Set(value As CheckState)

            Shutter_Open_Set(Shutter_Selector, value)

        End Set
    End Property

    ''' <summary>
    ''' Mirror of Shutter_Open_Get: the close relay is on, the open relay is off and the shutter's
    ''' selector relay is on.
    ''' </summary>
    Private ReadOnly Property Shutter_Close_Get(Shutter_Selector As Byte) As CheckState
        Get

            Dim result As CheckState = CheckState.Unchecked

            Select Case Shutter_Selector

                Case 1
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked And
                Out(CardIo.TOutRole.Power_Reset_Shutter) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If

                Case 2

                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                    Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked And
                    Out(CardIo.TOutRole.LightOnOff) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If

                Case 3
                    If Out(CardIo.TOutRole.Shutter_1_Open) = CheckState.Unchecked And
                    Out(CardIo.TOutRole.Shutter_1_Close) = CheckState.Checked And
                    Out(CardIo.TOutRole.FanOnOff) = CheckState.Checked Then

                        result = CheckState.Checked
                    End If
            End Select

            Return result

        End Get
    End Property
    ''' <summary>
    ''' Same pattern as Shutter_Open_Set, but gated by the closing order, with driver errors 5704,
    ''' 5705 and 5706.
    ''' </summary>
    Private Sub Shutter_Close_Set(Shutter_Selector As Byte, value As CheckState)
        Select Case Shutter_Selector

            Case 1
                If Shutters_Closing_Condition(1) = False Then
                    DriverError.ErrorNum = 5704  'Shutter 1 close  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If

            Case 2
                If Shutters_Closing_Condition(2) = False Then
                    DriverError.ErrorNum = 5705  'Shutter 2 close  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If

            Case 3
                If Shutters_Closing_Condition(3) = False Then
                    DriverError.ErrorNum = 5706  'Shutter 3 close  condithion not met
                    DomeAction = Dome_TopLevel_Command.Action_Command.Dome_Do_Nothing
                    Mode = Dome_TopLevel_Command.Action_Mode.Dome_Do_Nothing
                    Exit Sub
                End If
        End Select

        If value = CheckState.Checked Then
            Select Case Shutter_Selector
                Case 1
                    ' CLOSE reuses each shutter's maximum opening time and sensor delay settings.
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "CLOSE", 1,
                                My.Settings.Def_Shutter_1_MaxOpeningTime * 1000, My.Settings.Def_Shutter_1_SensorDelay)
                Case 2
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "CLOSE", 2,
                                My.Settings.Def_Shutter_2_MaxOpeningTime * 1000, My.Settings.Def_Shutter_2_SensorDelay)
                Case 3
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.moveClamshell, "CLOSE", 3,
                                My.Settings.Def_Shutter_3_MaxOpeningTime * 1000, My.Settings.Def_Shutter_3_SensorDelay)
            End Select
        End If

        If value = CheckState.Unchecked Then
            Select Case Shutter_Selector
                Case 1
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
                Case 2
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
                Case 3
                    Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
            End Select
        End If

        ' Same two-second pause as for opening, after any write that passed the check.
        Pause_Soft(2000)
    End Sub
    ''' <summary>
    ''' Reading gives the relay-derived closing state. Writing goes to Shutter_Close_Set.
    ''' </summary>
    Public Property Shutter_Close(Shutter_Selector As Byte) As CheckState
        Get

            Dim result As CheckState = Shutter_Close_Get(Shutter_Selector)

            Return result
        End Get
        Set(value As CheckState)
            Shutter_Close_Set(Shutter_Selector, value)
        End Set
    End Property

    ''' <summary>
    ''' Checked means the relay that selects this shutter is off. The setter sends stopClamshell for
    ''' any value and any selector.
    ''' </summary>
    Public Property Shutter_Stop(Shutter_Selector As Byte) As CheckState
        Get
            Dim result As CheckState = CheckState.Unchecked
            Select Case Shutter_Selector
                Case 1

                    ' Shutter 1's selector is the Power_Reset_Shutter relay. Selectors outside
                    ' 1..3 read Unchecked.
                    If Out(CardIo.TOutRole.Power_Reset_Shutter) = CheckState.Unchecked Then
                        result = CheckState.Checked
                    End If

                Case 2
                    If Out(CardIo.TOutRole.LightOnOff) = CheckState.Unchecked Then
                        result = CheckState.Checked
                    End If

                Case 3
                    If Out(CardIo.TOutRole.FanOnOff) = CheckState.Unchecked Then
                        result = CheckState.Checked
                    End If

            End Select


            Return result
        End Get
        Set(value As CheckState)
            Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.stopClamshell)
        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           MAIN CARD DIGITAL OUTPUTS properties and metods
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------

    '----------------------------------------.../ Property TelescopeOnOff() As CheckState /..------------------------------------|
    '|                                                                                                                           |
    '|                        Algorithm :                                                                                        |
    '|                           1. ReaD current state                                                                           |
    '|                           2. If state of the relay is checked telescope power is grounded                                 |
    '|                              othervise HI voltage is forced to negative logic relay trough coil                           |
    '|                           3. Binary output buffer  7474 is connected between telescope interface and negative logic relay |
    '|                              so we test if relay is check or not.                                                         |
    '|---------------------------------------------------------------------------------------------------------------------------|
    Public Property TelescopeOnOff As CheckState
        Get

            ' 1
            'reads current status
            Dim result As CheckState = CheckState.Unchecked
            '2
            'sets state

            If Out(CardIo.TOutRole.TelescopeOnOff) = CheckState.Checked Then
                result = CheckState.Checked
            End If

            Return result
        End Get
        Set(value As CheckState)

            ' Goes through setStateOutDigitalChannel, which writes the Out cache before sending,
            ' so the getter shows the new state straight away. Indeterminate changes only the
            ' cache.
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.TelescopeOnOff, value)

        End Set
    End Property

    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           SLAVE DIGITAL OUTPUTS properties and metods
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    Public Property CCDOnOff As CheckState
        Get
            ' Returns the raw cache, so Indeterminate passes through, unlike TelescopeOnOff, which
            ' reports anything but Checked as Unchecked.
            Return Out(CardIo.TOutRole.CCDOnOff)
        End Get
        Set(value As CheckState)
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.CCDOnOff, value)
        End Set
    End Property
    '----------------------------------------.../ LightOnOff  /..---------------------

    Public Property LightOnOff As CheckState
        Get
            Return Out(CardIo.TOutRole.LightOnOff)
        End Get

        Set(value As CheckState)

            setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.LightOnOff, value)

        End Set
    End Property


    '-----------------------------------------------------------------------------------------------------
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
            ' The main-board power-reset relay, which is pin 8 in the relay table.
            Return Out(CardIo.TOutRole.Power_Reset_Main)
        End Get

        Set(value As CheckState) ' this is master board relay
            setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Power_Reset_Main, value)
        End Set
    End Property

    ''' <summary>
    ''' Held only in the Button cache. No board command is sent, and the status read does not write
    ''' this role, so it keeps whatever was last set here.
    ''' </summary>
    Public Property ScopeSync As CheckState
        Get
            'tole sem dodatno dodal tuki
            Return Button(CardIO.TButtonRole.Button_Telescope_Sync)
        End Get

        Set(value As CheckState)

            Button(CardIO.TButtonRole.Button_Telescope_Sync) = value
        End Set
    End Property
    ''' <summary>
    ''' Same local-only storage as ScopeSync, with no board command and no update from the status
    ''' read.
    ''' </summary>
    Public Property WindSync As CheckState
        Get
            Return Button(CardIO.TButtonRole.Button_Wind_Sync)
        End Get

        Set(value As CheckState)
            'tole sem dodatno dodal tuki

            Button(CardIO.TButtonRole.Button_Wind_Sync) = value
        End Set
    End Property
    ''' <summary>
    ''' Same local-only storage as ScopeSync.
    ''' </summary>
    Public Property WeatherProtect As CheckState
        Get
            Return Button(CardIO.TButtonRole.Button_Weather_Protect)
        End Get

        Set(value As CheckState)
            'tole sem dodatno dodal tuki

            Button(CardIO.TButtonRole.Button_Weather_Protect) = value
        End Set
    End Property

    ''' <summary>
    ''' Returns without a command for the Rotary role while the rotary flag is False. Otherwise it
    ''' switches the relay on by its pin number text, so Heater_Main_Motor sends "4" and an unlisted
    ''' role sends "254".
    ''' </summary>
    Private Sub CardSetDigitalChannel(Board As CardIO.TBoardRole, relay As CardIo.TOutRole)

        If Card_Rotary_Connected = False And Board = CardIO.TBoardRole.Rotary Then Exit Sub
        Arduino_Command(Board, ArduinoLibrary.Arduino.Commands.switchOnRelay, CStr(OutRole_To_local_Out_Card_Pin(relay)))

    End Sub

    ''' <summary>
    ''' Same as CardSetDigitalChannel, but with switchOffRelay.
    ''' </summary>
    Private Sub CardClearDigitalChannel(Board As CardIO.TBoardRole, relay As CardIo.TOutRole)

        If Card_Rotary_Connected = False And Board = CardIO.TBoardRole.Rotary Then Exit Sub
        Arduino_Command(Board, ArduinoLibrary.Arduino.Commands.switchOffRelay, CStr(OutRole_To_local_Out_Card_Pin(relay)))

    End Sub
    ''' <summary>
    ''' The cache is written first, so getters show the requested state even if the command then
    ''' fails. Checked switches the relay on, Unchecked switches it off, and Indeterminate sends
    ''' nothing.
    ''' </summary>
    Public Sub setStateOutDigitalChannel(board As CardIO.TBoardRole, relay As CardIo.TOutRole, state As CheckState)
        Out(relay) = state
        board = CardIO.TBoardRole.Main
        Select Case state

            Case CheckState.Checked
                CardSetDigitalChannel(board, relay)
            Case CheckState.Unchecked
                CardClearDigitalChannel(board, relay)

        End Select
    End Sub

    ''' <summary>
    ''' Returns the string "0" when the reply contains ERROR in any case, which includes the text
    ''' Arduino_Command builds on exceptions. A reply of three or fewer tokens arrives as its third
    ''' token only and comes back upper-cased. In a longer reply, the pattern built from the
    ''' upper-cased command text and every CR-LF pair are removed.
    ''' </summary>
    Public ReadOnly Property Firmware_Version_Main As String

        Get
            '.-----../  Firmware_Version /..----------------|
            '''----------------------------------------------'
            Dim a As String = "0.0"
            a = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            Dim b = a.IndexOf("ERROR")
            If b >= 0 Then
                Return 0
            End If

            Dim c = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            a = a.Replace(c & " | " & c & "|OK|", "")
            a = a.Replace(vbCrLf, "")


            Return a

        End Get

    End Property
    Public ReadOnly Property Firmware_Version_Rotary As String
        Get
            '.-----../  Firmware_Version /..----------------|
            '''----------------------------------------------'
            Dim a As String = "0.0"
            a = Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            Dim b = a.IndexOf("ERROR")
            If b >= 0 Then
                ' Unlike the main-board getter, this path clears ErrorNum before returning "0", so
                ' later readers of ErrorNum see 0.
                CardError.ErrorNum = 0
                Return 0
            End If

            Dim c = ArduinoLibrary.Arduino.Command_ToString(ArduinoLibrary.Arduino.Commands.getFirmwareVersion).ToUpper
            a = a.Replace(c & " | " & c & "|OK|", "")
            a = a.Replace(vbCrLf, "")


            Return a

        End Get
    End Property


    ''' <summary>
    ''' Version string taken from the library's device record.
    ''' </summary>
    Public ReadOnly Property CardVersionDll As String
        Get
            Return arduino.arduinodevice.DLLVersion
        End Get
    End Property

    ''' <summary>
    ''' A plain stored value; no board command is sent.
    ''' </summary>
    Public Property OnOffAllState As CheckState
        Get

            Return mOnOfAllState
        End Get
        Set(ByVal value As CheckState)
            mOnOfAllState = value

        End Set
    End Property

    Public ReadOnly Property CardRotateCounter_Read As Long
        Get


            ' While ErrorNum is nonzero the last computed value is kept, so a failed exchange
            ' freezes the reading instead of producing a new one.
            If CardError.ErrorNum = 0 Then
                m_CardRotateCounter = -1 * (m_encoder_1_Dome_value - m_counter_base)
                Return m_CardRotateCounter
            Else
                Return m_CardRotateCounter
            End If

        End Get

    End Property

    ''' <summary>
    ''' CounterNr is not consulted and direction is left as passed; the result is the same as
    ''' CardRotateCounter_Read.
    ''' </summary>
    Public Function CardRotateCounter_Get(CounterNr As Integer, ByRef direction As CardIo.TDomeState) As Long
        CardRotateCounter_Get = CardRotateCounter_Read
    End Function

    ''' <summary>
    ''' Resets the local encoder value and sends setEncoderA with the base value "32000", so the
    ''' rotate counter reads 0 right away.
    ''' </summary>
    Public Sub CardRotateCounter_Reset()
        m_encoder_1_Dome_value = m_counter_base
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.setEncoderA, CStr(m_encoder_1_Dome_value))
    End Sub


    '----------------------------------------.../ Property CardErrorNum() As Int16 /..------------------------------------------|
    Public ReadOnly Property ErrorNum As Integer
        Get
            Return CardError.ErrorNum
        End Get
    End Property


    ''' <summary>
    ''' Updates one shutter's counter through ByRef fields. With an encoder, the counter is taken
    ''' from the slave's encoder value. Without one, it steps by +1 per call while opening and -1
    ''' while closing, so its rate follows how often Shutter_Counter is read. A counter above the
    ''' maximum raises the maximum. A closed shutter then snaps to 0 and an open one to the maximum.
    ''' </summary>
    Private Sub Shutter_Counter_Get_Local(Shutter_Selector As Byte, Def_Shutter_Have_Encoder As Byte,
                                      ByRef m_shutter_Counter As Long,
                                      ByRef m_shutter_Counter_MaxValue As Long,
                                      ByRef m_encoder_Shutter_value As Long)


        ' determins if shutter can measure total shutter open/close/open counts
        'Def_Shutter_Have_Encoder = 0 => shutter does not have encoder so shutter counter depends on shrtter open or close time at speciffic motor speed/current
        'Def_Shutter_Have_Encoder = 1 => shutter has encoder so shutter counter depends on encoder value
        'if Shutter do not have encoder sensor and/or do not measure encoded form shutter axis
        'then shutter counter is calculated from shutter opening time which depend on preasure supplied by pnumatic system
        'and motor speed. That value can lag.
        '
        If Def_Shutter_Have_Encoder <> 0 Then
            m_shutter_Counter = My_CDbl(Status_Slave.Encoder_Value, "TempDecimal", "TempGroup")

        Else


            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpening Then
                ' Each call while opening adds 1. Read once per poll at one poll a second, 30
                ' seconds of opening add 30.
                m_shutter_Counter = m_shutter_Counter + 1
            End If

            If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClosing Then
                m_shutter_Counter = m_shutter_Counter - 1
            End If

        End If

        ' For example, with a maximum of 40 and a counter that reaches 41, the maximum becomes 41
        ' and is written to that selector's settings entry. Selectors outside 1..3 raise only the
        ' ByRef copy.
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

        ' Snaps to the learned maximum, so an open shutter reads the full angle in
        ' Shutter_Degrees_Position.
        If Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then
            m_shutter_Counter = m_shutter_Counter_MaxValue

        End If

    End Sub
    ''' <summary>
    ''' Sets the counter and the encoder copy to the same value locally; nothing is sent to the
    ''' board.
    ''' </summary>
    Private Sub Shutter_Counter_Set(Shutter_Selector As Byte, value As Long,
                                 ByRef m_shutter_counter As Long, ByRef m_encoder_Shutter_value As Long)

        m_shutter_counter = value
        m_encoder_Shutter_value = value

    End Sub

    ''' <summary>
    ''' Reading steps the counter as a side effect through Shutter_Counter_Get_Local, so every read
    ''' counts. Selectors outside 1..3 return 0.
    ''' </summary>
    Public Property Shutter_Counter(Shutter_Selector As Byte) As Long
        Get


            Select Case Shutter_Selector
                Case 1
                    Shutter_Counter_Get_Local(Shutter_Selector,
                                              CByte(My.Settings.Def_Shutter_1_Have_Encoder),
                                              m_shutter_1_counter,
                                              m_shutter_1_Counter_MaxValue,
                                              m_encoder_Shutter_1_value)

                    Return m_shutter_1_counter


                Case 2
                    Shutter_Counter_Get_Local(Shutter_Selector,
                                              CByte(My.Settings.Def_Shutter_2_Have_Encoder),
                                              m_shutter_2_counter,
                                              m_shutter_2_Counter_MaxValue,
                                              m_encoder_Shutter_2_value)
                    Return m_shutter_2_counter

                Case 3
                    Shutter_Counter_Get_Local(Shutter_Selector,
                                              CByte(My.Settings.Def_Shutter_3_Have_Encoder),
                                              m_shutter_3_counter,
                                              m_shutter_3_Counter_MaxValue,
                                              m_encoder_Shutter_3_value)
                    Return m_shutter_3_counter

            End Select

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
    ''' Returns the stored count without stepping it and also writes it to the Value of the matching
    ''' Shutter_n_Encoder entry. Selectors outside 1..3 return 0.
    ''' </summary>
    Public ReadOnly Property Shutter_Counter_Get(Shutter_Selector As Byte) As Long
        Get

            Select Case Shutter_Selector
                Case 1
                    th(Thermometer_Id.Shutter_1_Encoder).Value = m_shutter_1_counter
                    Return m_shutter_1_counter

                Case 2
                    th(Thermometer_Id.Shutter_2_Encoder).Value = m_shutter_2_counter
                    Return m_shutter_2_counter
                Case 3
                    th(Thermometer_Id.Shutter_3_Encoder).Value = m_shutter_3_counter
                    Return m_shutter_3_counter
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A plain stored maximum. Unlike the raise in Shutter_Counter_Get_Local, this setter does not
    ''' write settings.
    ''' </summary>
    Public Property Shutter_Counter_MaxValue(Shutter_Selector As Byte) As Long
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
    ''' Scales the counter against the learned maximum to give an angle. With an angle of 90, a
    ''' counter of 30 and a maximum of 120, the result is 90 × 30 / 120 = 22.5. The "/" operator is
    ''' floating division, so the fraction is not truncated. A maximum of 0 returns 0 instead of
    ''' dividing.
    ''' </summary>
    Public ReadOnly Property Shutter_Degrees_Position(Shutter_Selector As Byte) As Double
        Get
            Select Case Shutter_Selector
                Case 1
                    If m_shutter_1_Counter_MaxValue = Nothing Then
                        Return 0

                    End If

                    Return m_shutter_1_MaxOpening_Degree * (m_shutter_1_counter / m_shutter_1_Counter_MaxValue)

                Case 2
                    If m_shutter_2_Counter_MaxValue = Nothing Then
                        Return 0

                    End If

                    Return m_shutter_2_MaxOpening_Degree * (m_shutter_2_counter / m_shutter_2_Counter_MaxValue)

                Case 3
                    If m_shutter_3_Counter_MaxValue = Nothing Then
                        Return 0

                    End If
                    Return m_shutter_3_MaxOpening_Degree * (m_shutter_3_counter / m_shutter_3_Counter_MaxValue)

            End Select

        End Get
    End Property


    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           OTHER SLAVE metods
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    Public Sub FullSystemCal(ScriptName As String)

        ' Starts calibration on the main board, waits 6 s and then waits for the dome to stop
        ' before asking for the result.
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.calibrate)

        Pause_Soft(6000)

        Wait_For_Dome_Stop(ScriptName)

        Dim calibrated As Double

        ' The reply text is converted to a number, and only a positive result replaces
        ' DomeAzCounterFor360. CUInt rounds, so 1234.6 becomes 1235, while 0 or below keeps the
        ' old count.
        calibrated = My_CDbl(Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.getCalibratedRotation), "TempDecimal", "TempGroup")

        If calibrated > 0 Then
            DomeAzCounterFor360 = CUInt(calibrated)

        End If

    End Sub

    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------
    '                           TERMOSTATS 
    '-----------------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------------

    Sub Thermostats_Disable_All()
        ' Clears the thermostats and relay-input switches on the board, then marks each local
        ' thermometer entry as mode none and not hardware-controlled.
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearThermostats)
        Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.clearRelayInputSwitches)
        For Each item In th.thermometers
            With item

                .Thermostate_Mode = Thermostate_Mode.none
                .Thermostate_Controlled_By_Card_Hardware = False

            End With
        Next

    End Sub
    Sub Thermostats_Get_Settings_From_Card()

    End Sub

    ''' <summary>
    ''' Translates one thermostat setup into board commands. Heater, Cooler and DevControl send
    ''' setThermostat, DigitalInput sends switchRelayWithInput, and any other mode sends nothing.
    ''' </summary>
    Sub Thermostat_Set_Settings_In_Card(board As CardIO.TBoardRole, thermometer_id As Thermometer_Id, enabled As Boolean, mode As Thermostate_Mode,
                                        Temperature As Double, Histeresis As Double, Relay_Number_1 As CardIo.TOutRole, Relay_Number_2 As CardIo.TOutRole, CompareThermometer_id As Thermometer_Id)

        'DigitalInput

        Dim mode_txt As String = "NONE"

        ' DevControl is sent as HEATER too. Modes without a case stay "NONE", which never reaches
        ' the board because the Select below has no case for them.
        If mode = Thermostate_Mode.Cooler Then mode_txt = "COOLER"
        If mode = Thermostate_Mode.Heater Then mode_txt = "HEATER"
        If mode = Thermostate_Mode.DevControl Then mode_txt = "HEATER"


        ' The relay pin comes from OutRole_To_Card_Pin, not from the table used by the relay
        ' switch commands, so the rotation and shutter-motor roles get different numbers here.
        Dim pin1 As ArduinoLibrary.Arduino.Pins = OutRole_To_Card_Pin(board, Relay_Number_1)
        Dim pin_thermometer As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)
        Dim comparer_thermometer As ArduinoLibrary.Arduino.Pins = ThermometerRole_To_Local_Card_Pin(board, CompareThermometer_id)

        ' The comma is replaced by a dot so the board gets a decimal point whatever the culture;
        ' "21,5" becomes "21.5".
        Dim temp_temp_txt As String = My_CDbl(Temperature, "TempDecimal", "TempGroup").ToString.Replace(",", ".")
        Dim temp_Histeresis_txt As String = My_CDbl(Histeresis, "TempDecimal", "TempGroup").ToString.Replace(",", ".")


        Select Case mode

            Case SolraVex.Class_Thermometers.Thermostate_Mode.Heater, SolraVex.Class_Thermometers.Thermostate_Mode.Cooler, SolraVex.Class_Thermometers.Thermostate_Mode.DevControl

                ' The comparison thermometer pin is added as a seventh parameter only when one is
                ' given.
                If CompareThermometer_id = Thermometer_Id.none Then
                    ' CStr(enabled) sends "True" or "False".
                    Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, CStr(pin_thermometer), CStr(enabled), mode_txt, temp_temp_txt, temp_Histeresis_txt, CStr(pin1))
                Else
                    Arduino_Command(board, ArduinoLibrary.Arduino.Commands.setThermostat, CStr(pin_thermometer), CStr(enabled), mode_txt, temp_temp_txt, temp_Histeresis_txt, CStr(pin1), CStr(comparer_thermometer))
                End If

            Case SolraVex.Class_Thermometers.Thermostate_Mode.DigitalInput

                Dim digital_input_thermometer As ArduinoLibrary.Arduino.Pins
                digital_input_thermometer = ThermometerRole_To_Local_Card_Pin(board, thermometer_id)
                ' A disabled input passes Nothing, which is pin 0.
                If enabled = False Then digital_input_thermometer = Nothing

                Arduino_Command(board, ArduinoLibrary.Arduino.Commands.switchRelayWithInput, True, CStr(pin1), CStr(digital_input_thermometer), True)

        End Select


    End Sub


    ''' <summary>
    ''' Relay pins for thermostat commands. Roles that are not listed fall to Case Else and return
    ''' the default Pins value 0, unlike the 254 from the switch table.
    ''' </summary>
    Private Function OutRole_To_Card_Pin(board As CardIo.TBoardRole, role As CardIo.TOutRole) As ArduinoLibrary.Arduino.Pins


        Select Case role

            Case CardIo.TOutRole.RotateCW
                Return CType(2, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.RotateCCW
                Return CType(1, ArduinoLibrary.Arduino.Pins)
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


            Case CardIo.TOutRole.Shutter_1_Open
                Return CType(2, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.Shutter_1_Close
                Return CType(1, ArduinoLibrary.Arduino.Pins)


            Case CardIo.TOutRole.FanOnOff
                Return CType(9, ArduinoLibrary.Arduino.Pins)
            Case CardIo.TOutRole.LightOnOff
                Return CType(7, ArduinoLibrary.Arduino.Pins)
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


                'case relay not used
        End Select


    End Function

    ''' <summary>
    ''' Input pin lookup per board. Unlisted roles on the Main or Rotary board return the default 0,
    ''' and any other board role returns 254.
    ''' </summary>
    Private Function InpRole_To_local_Inp_Card_Pin(board As CardIo.TBoardRole, role As CardIo.TInpRole) As ArduinoLibrary.Arduino.Pins

        Select Case board

            Case CardIo.TBoardRole.Main
                'ON Master we have only clas/open sensors, rain, cloud and 220V detector and Dome_At_Home SENSOR
                Select Case role

                    Case CardIo.TInpRole.Dome_Ls_Close
                        Return CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_LS_Open
                        Return CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Encoder_Sensor
                        Return CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Rain
                        Return CType(6, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_Cloud
                        Return CType(7, ArduinoLibrary.Arduino.Pins)

                    Case CardIo.TInpRole.Dome_Telescope_AtHome
                        Return CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_At_Home
                        Return CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Dome_230V_Detect
                        Return CType(1, ArduinoLibrary.Arduino.Pins)

                    Case Else
                        'return nothing
                End Select


            Case CardIo.TBoardRole.Rotary

                Select Case role

                    Case CardIo.TInpRole.Shutter_1_Close
                        Return CType(5, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_1_Open
                        Return CType(4, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Encoder_Sensor
                        Return CType(2, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Rain
                        Return CType(6, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_Cloud
                        Return CType(7, ArduinoLibrary.Arduino.Pins)

                    Case CardIo.TInpRole.Shutter_Telescope_AtHome
                        Return CType(8, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_At_Home
                        Return CType(3, ArduinoLibrary.Arduino.Pins)
                    Case CardIo.TInpRole.Shutter_230V_Detect
                        Return CType(1, ArduinoLibrary.Arduino.Pins)

                    Case Else
                        'return nothing
                End Select

            Case Else
                Return 254
        End Select

    End Function

    ''' <summary>
    ''' The board argument is not consulted; main and shutter IDs map to the same pins. Several IDs
    ''' share a pin, such as the 230V detector pin. Unlisted IDs return 0.
    ''' </summary>
    Private Function ThermometerRole_To_Local_Card_Pin(board As CardIo.TBoardRole, thermometer_id As Thermometer_Id) As ArduinoLibrary.Arduino.Pins
        Dim result = CType(0, ArduinoLibrary.Arduino.Pins)
        'BOARD Rotary / shutter

        Select Case thermometer_id

                ' And Main thermometers
#Region "MAIN BOARD"
            Case Thermometer_Id.Main_Temperature_InBox_Heater
                result = CType(1, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Motor_Heater
                result = CType(3, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Mirror_1
                result = CType(5, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Mirror_2
                result = CType(6, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Out
                result = CType(4, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Main_Humidity_Sensor_Temperature
                result = CType(7, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Preasure_Sensor_Temperature
                result = CType(2, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Pirometer_Ambient
                result = CType(8, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Temperature_Pirometer_Sensor
                result = CType(9, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Main_Dome_At_Home_Sensor
                result = CType(3, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Scope_At_Home_Sensor
                result = CType(8, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Dome_Encoder_Sensor
                result = CType(2, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_LS_Open
                result = CType(4, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_LS_Close
                result = CType(5, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Rain_Sensor
                result = CType(6, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Main_Cloud_Sensor
                result = CType(7, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Cloudy_Sensor
                result = CType(1, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Main_Power_Failure_Sensor
                result = CType(1, ArduinoLibrary.Arduino.Pins)
#End Region

                ' Main and Shutter thermometers
#Region "SLAVE BOARD"
            Case Thermometer_Id.Shutter_Temperature_InBox_Heater
                result = CType(1, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Temperature_Motor_Heater
                result = CType(3, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Temperature_Mirror_1
                result = CType(5, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Temperature_Mirror_2
                result = CType(6, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Temperature_Out
                result = CType(4, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Humidity_Sensor_Temperature
                result = CType(7, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Preasure_Sensor_Temperature
                result = CType(2, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Temperature_Pirometer_Ambient
                result = CType(8, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Temperature_Pirometer_Sensor
                result = CType(9, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Dome_At_Home_Sensor
                result = CType(3, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Scope_At_Home_Sensor
                result = CType(8, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Dome_Encoder_Sensor
                result = CType(2, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_LS_Open
                result = CType(4, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_LS_Close

                result = CType(5, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Rain_Sensor
                result = CType(6, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Cloud_Sensor
                result = CType(7, ArduinoLibrary.Arduino.Pins)
            Case Thermometer_Id.Shutter_Cloudy_Sensor
                result = CType(1, ArduinoLibrary.Arduino.Pins)

            Case Thermometer_Id.Shutter_Power_Failure_Sensor
                result = CType(1, ArduinoLibrary.Arduino.Pins)

#End Region

        End Select

        Return result
    End Function

    Public Sub Read_InternalSensors()

    End Sub

    ''' <summary>
    ''' Copies cached slave values and derived shutter data into the thermometer table. The
    ''' Shutter_Counter reads near the end step the time-based counters once per poll.
    ''' </summary>
    Public Sub Set_Thermometers_And_Sensors_Values()

        Dim setMain As Boolean = False
        Dim setRotary As Boolean = True

        ' Returns at once when th is Nothing, so polls made before it exists update nothing.
        If th Is Nothing Then Exit Sub

        '=======================================================================
        If setMain = True Then
            '-----------------------------------------------------------------------
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) = m_shutter_link


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Dome_Encoder_Value) = m_CardRotateCounter
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Dome_Azimuth_Value) = DomeAz


            'internal voltage  when using 5V suply we measure power suply otherwice we measure vcc

            'INTERNAL SENSORS
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Internal_Voltage) = Status_Main.Vcc
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Battery_Voltage) = Status_Main.Voltage064V
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater) = Status_Main.Thermometer_PCB
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater) = Status_Main.Thermometer_OneWire_1
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Out) = Status_Main.Thermometer_OneWire_2
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1) = Status_Main.Thermometer_OneWire_3
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2) = Status_Main.Thermometer_OneWire_4
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Ambient) = Status_Main.Pirometer_Ambient
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Temperature_Pirometer_Sensor) = Status_Main.Pirometer_Sensor


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Program_Temperature_Pirometer_Cloud_Sensor) = Pirometer_Temp_Correction(Status_Main.Pirometer_Sensor, Status_Main.Pirometer_Ambient, Status_Main.Thermometer_OneWire_2, Status_Main.Rain, Status_Main.PWM_1)


            'EXTERNAL SENSORS

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature) = Status_Main.Higrometer_Temperature
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Humidity) = Status_Main.Higrometer_Humidity
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Program_DewPoint) = m_Weather.Dew_Point(Status_Main.Higrometer_Temperature, Status_Main.Higrometer_Humidity)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Temperature) = Status_Main.Barometer_Temperature
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Preasure_Sensor_Preasure) = Status_Main.Barometer_Pressure
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Pt100) = Status_Main.T_PT100

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Loop_Time) = Status_Main.LoopTime

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Cloud_Sensor) = Status_Main.Cloud
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Rain_Sensor) = Status_Main.Rain


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Dome_At_Home_Sensor) = Status_Main.DomeAtHome
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Dome_Encoder_Sensor) = Status_Main.EncoderSensor


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Scope_At_Home_Sensor) = Status_Main.TelescopeAtHome
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_LS_Open) = Status_Main.LS_Open
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_LS_Close) = Status_Main.LS_Close
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Power_Failure_Sensor) = Status_Main.Detect230V
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Main_Cloudy_Sensor) = Status_Main.Cloudy

            'internal voltage  when using 5V suply we measure power suply otherwice we measure vcc
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage) = Status_Slave.Vcc


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Battery_Voltage) = Status_Slave.Voltage064V

        End If




        If setRotary = True Then

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) = m_shutter_link

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Internal_Voltage) = Status_Slave.Vcc
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater) = Status_Slave.Thermometer_PCB
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater) = Status_Slave.Thermometer_OneWire_1
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out) = Status_Slave.Thermometer_OneWire_2
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_1) = Status_Slave.Thermometer_OneWire_3
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Mirror_2) = Status_Slave.Thermometer_OneWire_4
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Temperature) = Status_Slave.Barometer_Temperature
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Preasure_Sensor_Preasure) = Status_Slave.Barometer_Pressure
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Pt100) = Status_Slave.T_PT100
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient) = Status_Slave.Pirometer_Ambient
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor) = Status_Slave.Pirometer_Sensor


            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor) = Pirometer_Temp_Correction(Status_Slave.Pirometer_Sensor, Status_Slave.Pirometer_Ambient, Status_Slave.Thermometer_OneWire_2, Status_Slave.Rain, Status_Slave.PWM_1)

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Temperature) = Status_Slave.Higrometer_Temperature
            'get shutter humidity
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Humidity_Sensor_Humidity) = Status_Slave.Higrometer_Humidity
            ' The dew point is computed from the slave's hygrometer temperature and humidity.
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Program_DewPoint) = m_Weather.Dew_Point(Status_Slave.Higrometer_Temperature, Status_Slave.Higrometer_Humidity)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Loop_Time) = Status_Slave.LoopTime

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Cloud_Sensor) = Status_Slave.Cloud
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor) = Status_Slave.Rain
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Dome_At_Home_Sensor) = Status_Slave.DomeAtHome
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Dome_Encoder_Sensor) = Status_Slave.EncoderSensor

            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Scope_At_Home_Sensor) = Status_Slave.TelescopeAtHome
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_LS_Open) = Status_Slave.LS_Open
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_LS_Close) = Status_Slave.LS_Close
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Power_Failure_Sensor) = Status_Slave.Detect230V
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Cloudy_Sensor) = Status_Slave.Cloudy
            ' Reading Shutter_Counter here advances the time-based counters, so they step once per
            ' status read.
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_1_Encoder) = Shutter_Counter(1)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_1_State) = Shutter_State(1)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_2_Encoder) = Shutter_Counter(2)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_2_State) = Shutter_State(2)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_3_Encoder) = Shutter_Counter(3)
            th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_3_State) = Shutter_State(3)
        End If

        ' True when either board reports Checked. Unchecked or Indeterminate on both gives False.
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Main_Or_Slave) = (Status_Main.Cloud = CheckState.Checked Or Status_Slave.Cloud = CheckState.Checked)

        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Rain_Sensor_Main_Or_Slave) = (Status_Main.Rain = CheckState.Checked Or Status_Slave.Rain = CheckState.Checked)
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloudy_Sensor_Main_Or_Slave) = (Status_Main.Cloudy = CheckState.Checked Or Status_Slave.Cloudy = CheckState.Checked)
        ' Power failure is taken from the slave alone. Anything other than Checked on its 230V
        ' detector, whether Unchecked or Indeterminate, reports a failure.
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Power_Failure_Sensor_Main_Or_Slave) = (Status_Slave.Detect230V <> CheckState.Checked)

    End Sub

End Class
