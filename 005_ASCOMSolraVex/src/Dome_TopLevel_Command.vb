' Holds the dome driver's shared process-wide state as public module fields: the card link, dome
' and telescope action queues, sensor timers and counters, file paths and the four ASCOM profiles.
' The functions here do several jobs. They copy every application setting to or from the ASCOM
' profile, registering all four driver IDs first if the dome ID is not yet registered. They
' convert between encoder counts and azimuth degrees, normalize and compare angles on a circle,
' queue a dome goto, and check online for a newer driver version. Other code reads and writes
' these fields directly.
Imports System.IO
Imports ASCOM.Utilities
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Threading
Imports System.Configuration
Imports System.Threading.Thread

Partial Module Dome_TopLevel_Command

    Public MiveViaMainForm As MiveViaMain
    Public Global_Telescope As Class_Telescope

    Public Telescope_Action_Command As Telescope_Cmd
    Public Telescope_Action_List As New List(Of TTelescopeAction)
    ''' <summary>
    ''' Starts as DoNothing so that the first real telescope command differs from the remembered
    ''' one.
    ''' </summary>
    Public Global_Telescope_Command_OldControll As Telescope_Cmd = Telescope_Cmd.DoNothing

    Public HomeSensorAccuracy As Double = 1

    ''' <summary>
    ''' The initial count of 0 means the first WaitOne blocks until some thread calls Release. The
    ''' maximum of 1 means a second Release without an intervening wait throws
    ''' SemaphoreFullException.
    ''' </summary>
    Public _semaphore As New System.Threading.Semaphore(0, 1)

    ''' <summary>
    ''' Copied from the setting once, when the module initializes, so later changes to Def_Precision
    ''' are not seen here unless this field is reassigned.
    ''' </summary>
    Public DomePositionComparePrecision = My.Settings.Def_Precision

    Public Points As New Class_DomeMapPoints
    Public MapPointsIndicator As String = "St."

    Public CardError As New MyError
    Private AzCounterOld As Integer = 0
    Public DriverError As New MyError

    Public waitForHomeSensor As Integer = 0

    Private pi As Double = 3.141592653589793

    Public log As New MyLog
    Public th As New Class_Thermometers

    Public m_Weather As New Weather
    Public m_cloud_sensor_statistic As New Cloud_Sensor_Statistic

    Public card As New CardIo
    Public CardPowerStatus As CardIo.PowerStatus

    Public Form_Is_Loaded As Boolean = False
    Public m_Read_Sensor_In_Progres As Boolean = False

    Public ShutterOpeningTime As Integer = 0
    Public DomeAction As Action_Command = Action_Command.Dome_Do_Nothing
    Public DomeActionOld As Action_Command = Action_Command.Dome_Do_Nothing
    Public Mode As Action_Mode = Action_Mode.Dome_Do_Nothing

    Public DomeAz As Double = 0
    Public DomeAzCounter As Long = 0
    Public DomeAzCounterOld As Long = 0
    Public DomeAzOld As Double = 0
    Public DomeAzCounter_DomeWay As Long = 0
    Public DomeGoToAz As Double = 0
    Public DomeGoToAz_Encoder As Double = 0
    Public Dome_GoToAz_Is_In_Range As Boolean = True
    Public Dome_GoToAz_Is_In_DerotateAngle As Boolean = True
    Public Dome_GoToAz_Is_Cross_Limits As Boolean = False
    Public DomeGoToAzOld As Double = 0
    Public DomeAtPark As Boolean = False
    Public DomeRotateCounter As Long = 0
    Public DomeInOpisitPosition As Boolean = False
    Public Direction As CardIo.TDomeState = CardIo.TDomeState.DomeStop
    Public DeltaAzCounter As Integer = 0

    Public Global_Telescope_GoTo_Alt As Double = 0
    Public Global_Telescope_GoTo_Az As Double = 0
    Public Global_Telescope_GoTo_Ra As Double = 0
    Public Global_Telescope_GoTo_Dec As Double = 0

    Public Shutter_1_GoTo_Angle As Double = 0
    Public Shutter_2_GoTo_Angle As Double = 0
    Public Shutter_3_GoTo_Angle As Double = 0

    ''' <summary>
    ''' Each of the four driver IDs gets its own Profile object. Config_Read_Write_to_Registry
    ''' registers all four together whenever the dome ID is found unregistered.
    ''' </summary>
    Public csDriverID As String = "ASCOM.SolraVex.DomeLS"
    Public csDriverDescription As String = "SolraVex Local Server"
    Public DomeProfile As New ASCOM.Utilities.Profile()

    Public csSwitchDriverID As String = "ASCOM.SolraVex.DomeLS.Switch"
    Public csSwitchDriverDescription As String = "SolraVex Switch"
    Public SwitchProfile As New ASCOM.Utilities.Profile()

    Public csOCDriverID As String = "ASCOM.SolraVex.DomeLS.ObservingConditions"
    Public csOCDriverDescription As String = "SolraVex ObservingConditions"
    Public OCProfile As New ASCOM.Utilities.Profile()

    Public csSafetyMonitorDriverID As String = "ASCOM.SolraVex.DomeLS.SafetyMonitor"
    Public csSafetyMonitorDriverDescription As String = "SolraVex SafetyMonitor"
    Public SafetyMonitorProfile As New ASCOM.Utilities.Profile()


    ''' <summary>
    ''' Returns True only when the profile object exists, the ID is registered and at least two
    ''' values are stored under it. Any other case returns False.
    ''' </summary>
    Public Function AscomProfileIsRegistered(DomeProfile As ASCOM.Utilities.Profile, csDriverID As String, csDriverDescription As String) As Boolean
        If DomeProfile Is Nothing = False Then
            Dim RegValuesCount As Integer = 0
            If (DomeProfile.IsRegistered(csDriverID)) Then
                Try

                    ' A failure while enumerating the stored values counts as not registered
                    ' rather than propagating.
                    RegValuesCount = DomeProfile.Values(csDriverID).Count
                Catch ex As Exception
                    Return False
                End Try
                ' A key holding fewer than two values is treated as absent, which makes
                ' Config_Read_Write_to_Registry run the full registration again.
                If RegValuesCount < 2 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Moves one named value between the ASCOM profile and the ByRef value. On load, the string
    ''' read from the profile is then converted to the runtime type of the My.Settings property with
    ''' the same Name.
    ''' </summary>
    Public Sub RWConfigLine(DomeProfile As ASCOM.Utilities.Profile, csDriverID As String, csDriverDescription As String, ReadWriteSelector As TReadWriteSelector, Name As String, ByRef value As Object)
        Dim ReadWritestr As String = ""
        ' The Read/Write word is only used to build the error text below.
        Select Case ReadWriteSelector
            Case TReadWriteSelector.selLoad
                ReadWritestr = "Read"
            Case TReadWriteSelector.selSave
                ReadWritestr = "Write"
        End Select

        Try

            Select Case ReadWriteSelector
                Case TReadWriteSelector.selLoad
                    value = DomeProfile.GetValue(csDriverID, Name)
                Case TReadWriteSelector.selSave
                    Try

                        ' If the first write fails, the subkey is created and the write is tried
                        ' once more. A second failure lands in the outer Catch and is shown as a
                        ' message.
                        DomeProfile.WriteValue(csDriverID, Name, value)
                    Catch ex1 As Exception
                        DomeProfile.CreateSubKey(csDriverID, Name)
                        DomeProfile.WriteValue(csDriverID, Name, value)

                    End Try

            End Select


        Catch ex As Exception
            Dim ErrorText As String = "Error " & ReadWritestr & " Config Values from ASCOM Profile: " & Name & " type: " & My.Settings.Item(Name).GetType().FullName & " value: " & value
            My_Message_Window(ErrorText, 1, "Script Message")

        End Try

        Try
            ' Only the type names listed below are converted. A setting of any other type keeps
            ' the string returned by GetValue.
            If ReadWriteSelector = TReadWriteSelector.selLoad Then
                Select Case My.Settings.Item(Name).GetType().FullName
                    Case "System.String"
                        value = CStr(value)
                    Case "System.Integer"
                        value = CInt(value)
                    Case "System.Int32"
                        value = CInt(value)

                    Case "System.Int64"
                        value = CLng(value)
                    Case "System.Long"
                        value = CLng(value)

                    Case "System.Double"
                        value = CDbl(value)

                    Case "System.Date"
                        value = CDate(value)

                    Case "System.Boolean"
                        value = CBool(value)
                    Case "System.Byte"
                        value = CByte(value)

                End Select
            End If
        Catch ex As Exception
            Dim ErrorText As String = "Error - Read Value: " & Name & " type: " & My.Settings.Item(Name).GetType().FullName & " value: " & value
            My_Message_Window(ErrorText, 1, "Script Message")

        End Try


    End Sub

    ''' <summary>
    ''' Registers the four drivers when needed, then loads or saves every application setting
    ''' through RWConfigLine.
    ''' </summary>
    Public Sub Config_Read_Write_to_Registry(DomeProfile As ASCOM.Utilities.Profile, csDriverID As String, csDriverDescription As String, ReadWriteSelector As TReadWriteSelector)

        ' Any exception during registration is swallowed, so the per-setting loop still runs
        ' afterwards.
        If Not AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) Then
            Try
                Set_Dome_Profile()
                DomeProfile.Register(csDriverID, csDriverDescription)

                Set_Switch_Profile()
                SwitchProfile.Register(csSwitchDriverID, csSwitchDriverDescription)

                Set_OC_Profile()
                OCProfile.Register(csOCDriverID, csOCDriverDescription)

                Set_SafetyMonitor_Profile()
                SafetyMonitorProfile.Register(csSafetyMonitorDriverID, csSafetyMonitorDriverDescription)

            Catch ex As Exception

            End Try

        End If
        ' The settings item is passed to a ByRef parameter, so Visual Basic copies the loaded and
        ' converted value back into My.Settings after each call. Errors are reported per setting
        ' and the loop continues.
        For Each vsetting As System.Configuration.SettingsProperty In My.Settings.Properties
            Try
                RWConfigLine(DomeProfile, csDriverID, csDriverDescription, ReadWriteSelector, vsetting.Name, My.Settings.Item(vsetting.Name))
            Catch ex As Exception
                My_Message_Window("error while Config_Read_Write_to_Registry", 1, "Script Message")
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Counts run opposite to azimuth from the home position. With home 90 and 1000 counts per
    ''' turn, counter 750 gives 90 + 0.36 × 250 = 180, and counter 0 is special-cased to the home
    ''' position.
    ''' </summary>
    Public Function GetDomeAzPosition(DomeAzCounter As Integer) As Double
        Dim position As Double
        If DomeAzCounter = 0 Then
            position = My.Settings.Def_DomeHomePosition
        Else
            position = My.Settings.Def_DomeHomePosition + 360 / My.Settings.Def_DomeAzCounterFor360 * (My.Settings.Def_DomeAzCounterFor360 - DomeAzCounter)
            ' Wraps the raw value into a single turn. Counter 250 gives exactly 360, which becomes
            ' 0. Counter 1500 gives -90, and since turns truncates to 0, the result is 360 - 90 =
            ' 270.
            Dim turns As Double = Truncate(position / 360)
            If position >= 360 Then position -= turns * 360
            If position < 0 Then position = 360 - turns * 360 - -1 * position
        End If
        Return position
    End Function

    Public Function GetDomeRotateAngle(RotateCounter As Integer) As Double
        Dim HomePosition As Integer = CInt(My.Settings.Def_DomeHomePosition)
        ' The integer part of the home position cancels, leaving only its fraction. With home 90,
        ' 1000 counts and RotateCounter 750, the result is -360 + 90 = -270.
        Return -HomePosition - 360 + My.Settings.Def_DomeHomePosition + 360 / My.Settings.Def_DomeAzCounterFor360 * (My.Settings.Def_DomeAzCounterFor360 - RotateCounter)
    End Function

    ''' <summary>
    ''' Subtracts the nearest multiple of 360 and lifts negatives by one turn, so results fall in 0
    ''' to under 360. For example, 370 gives 10 and -30 gives 330.
    ''' </summary>
    Public Function Mod360(az) As Double
        Dim result As Double = az - Math.Round(az / 360, 0) * 360
        If result < 0 Then result += 360
        Return result
    End Function

    ''' <summary>
    ''' Both ends are inclusive. The arguments are untyped, so the comparison is late-bound.
    ''' </summary>
    Public Function InRange(s_From, s_To, azimuth) As Object
        Return azimuth >= s_From And azimuth <= s_To
    End Function

    ''' <summary>
    ''' Normalizes all three angles first. A range whose start exceeds its end is treated as
    ''' crossing north. For example, from 350 to 10 with azimuth 5 fails the first half but passes 0
    ''' to 10.
    ''' </summary>
    Public Function InRange360(s_From, s_To, azimuth) As Object
        Dim result As Object = False
        s_From = Mod360(s_From)
        s_To = Mod360(s_To)
        azimuth = Mod360(azimuth)
        If s_From = 360 Then s_From = 0
        If s_To = 360 Then s_To = 0
        If azimuth = 360 Then azimuth = 0
        If s_From <= s_To Then result = InRange(s_From, s_To, azimuth)
        ' When From equals To, both branches run and this one wins. It accepts any azimuth, so
        ' equal bounds mean the whole circle.
        If s_From >= s_To Then result = InRange(s_From, 360, azimuth) Or InRange(0, s_To, azimuth)
        Return result
    End Function

    ''' <summary>
    ''' Stores the target and queues a GoToAzPosition command tagged with the script name. It
    ''' returns True at once without waiting for the dome to move.
    ''' </summary>
    Public Function slevTo(az As Double, ScriptName As String) As Boolean
        DomeGoToAz = az
        DomeAction_List_Add_Command(Action_Command.Dome_GoToAzPosition, az, "", ScriptName)
        Return True
    End Function

    ''' <summary>
    ''' CounterMoveStart and timeCounterMoveStart are filled together by SaveStartMovePosition.
    ''' </summary>
    Public F_DomeMap As DomeMap
    Public timeCounterMoveStart As DateTime
    Public CounterMoveStart As Integer

    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the partial module can attach with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents BackGround_Dome_State As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackGround_Telescope_State As System.ComponentModel.BackgroundWorker

    Public DomeAction_List As New List(Of TDomeAction)
    Public DomeAction_List_Log As New List(Of String)
    Public setupForm As Config

    Private Local_Dome_Status_Image As Image
    Private Local_Sky_Condition_Image As Image
    Private Local_Dome_Radar_Image As Image
    Private Local_Shutter_Signal_Image As Image
    Private Local_SkyCondition_Image As Image
    Private Local_SkyCondition_Small_Image As Image

    Public CCD_Document_Date As String

    Public Const temp_DecimalSeparator As String = "TempDecimal"
    Public Const temp_GroupSeparator As String = "TempGroup"
    Public Const temp_ListSeparator As String = "TempList"

    Private Planet As Planet_Struct

    ''' <summary>
    ''' Every timestamp starts at the moment the module initializes. Elapsed-time checks against
    ''' them therefore count from program start until they are reset.
    ''' </summary>
    Public Timer_Telescope_Info As Date = Now
    Public Timer_Telescope_Status As Date = Now
    Public Timer_Shutter_Link As Date = Now
    Public Timer_InternalSensors As Date = Now

    Public Timer_Cloud_Sensor As Date = Now
    Public Timer_Cloudy_Sensor As Date = Now
    Public Timer_Rain_Sensor As Date = Now
    Public Timer_No_Power As Date = Now
    Public Timer_Low_Battery_Dome As Date = Now
    Public Timer_Low_Battery_Shutter As Date = Now
    Public Timer_Bad_Weather As System.DateTime = Now
    Public Timer_Session_Start As Date = Now
    Public Timer_Lost_Internet_Connection As Date = Now

    Public Counter_Cloud_Sensor As Integer = 0
    Public Counter_Cloudy_Sensor As Integer = 0
    Public Counter_Rain_Sensor As Integer = 0
    Public Counter_No_Power As Integer = 0
    Public Counter_Low_Battery_Dome As Integer = 0
    Public Counter_Low_Battery_Shutter As Integer = 0
    Public Counter_Bad_Weather As Integer = 0
    Public Counter_Lost_Internet_Connection As Integer = 0
    Public Counter_Session_To_Long As Integer = 0
    Public Counter_On_Time As Integer = 0

    ''' <summary>
    ''' The parent of the executable's folder, so the help file, logs and tables below sit one level
    ''' above the binaries.
    ''' </summary>
    Public App_Root_Directory As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath)
    Public HelpFileName As String = App_Root_Directory & "\Help\MiveViaDomeDriverHelp.chm"

    Public DefaultProgramLogFileName As String = App_Root_Directory & "\MiveViaCard_Log.txt"
    Public DefaultProgramLogASCOMFileName As String = App_Root_Directory & "\MiveViaCard_Log_ASCOM.txt"

    Public DefaultProgramMapPointsFileName As String = App_Root_Directory & "\MapPoints.txt"
    Public DefaultProgramDomeInertiaTableFileName As String = App_Root_Directory & "\MiveVia_DomeInertia_Table.txt"
    Public quick_Help_Form As Quick_Help

    Public DefaultProgramLogCardInternalSensorFileName As String = App_Root_Directory & "\MiveViaCard_InternalSensors_Log.txt"
    Public DefaultProgramLogCloudySensorFileName As String = App_Root_Directory & "\Cloudy_Sensor_Status.txt"

    Public NewVersionFromWeb As String = ""
    Public http_version_Info As String = "http://updates.example/Install/AutoUpdate/Version.txt"
    Public What_New As String = ""

    Function getVersionNumber() As String
        Return My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.MinorRevision
    End Function

    ''' <summary>
    ''' Reads the first line of the downloaded text as the published version and keeps the rest in
    ''' What_New. Any network or parse exception returns False, and an empty first line also ends
    ''' with False.
    ''' </summary>
    Public Function CheckForNewDriverVersion() As Boolean

        Try
            Dim vText As String
            Using w As New System.Net.WebClient()
                Using sr As New System.IO.StreamReader(w.OpenRead(http_version_Info))
                    vText = sr.ReadLine

                    What_New = sr.ReadToEnd
                    sr.Close()
                End Using
            End Using
            If Not vText = "" Then
                NewVersionFromWeb = vText
                Dim vOnline As Version = Nothing
                ' Version objects are compared when the text parses, because plain string order
                ' would misjudge versions. For example, "1.10.0" sorts below "1.9.0" as a string
                ' but is newer as a Version. Plain string comparison is used only as a fallback.
                If If(Version.TryParse(vText, vOnline), vOnline > Version.Parse(getVersionNumber()), vText > getVersionNumber()) Then
                    Return True
                End If
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Snaps to the nearest multiple of Precision and returns it as text. For example, 123.4 with
    ''' precision 5 gives 5 × Round(24.68) = 125. A precision of zero or less returns the position
    ''' unchanged.
    ''' </summary>
    Public Function RoundPosition(position As Double, Precision As Integer) As String
        If Precision > 0 Then
            Return Precision * Round(position / Precision, 0)
        Else
            Return position
        End If

    End Function

    ''' <summary>
    ''' Two angles count as equal when their click distance is at most precision. With 1000 counts
    ''' per turn, 10° and 10.8° give 28 and 30 clicks, a distance of 2, so precision 2 accepts them.
    ''' </summary>
    Public Function AngleIsEqual(a1 As Double, a2 As Double, precision As Integer) As Boolean
        Dim result As Boolean = False
        a1 = Mod360(a1)
        a2 = Mod360(a2)
        ' Precision is counted in encoder clicks, not degrees. The difference is taken around
        ' the circle, so 359.9 and 0.1 differ by only a few clicks.
        Dim Clicks1 As Long = Angle_To_Encoder_Clicks(a1)
        Dim Clicks2 As Long = Angle_To_Encoder_Clicks(a2)
        Dim Delta As Long = Abs(Clicks1 - Clicks2)
        Delta = Min(Delta, Abs(Angle_To_Encoder_Clicks(360) - Delta))
        If Not Delta > precision Then
            result = True
        Else
            result = False
        End If
        Return result
    End Function

    Private FTP_CommandsProcessor_Time As Date = Now
    Private FTP_DomeStatus_Time As Date = Now
    Private FTP_Html_Time As Date = Now
    Private FTP_LastPhoto_Time As Date = Now
    Public S_Label_FTP_Text = ""

    ''' <summary>
    ''' Reports False when no card is present. Otherwise it returns the card's own dome-slewing
    ''' flag.
    ''' </summary>
    Public Function Slewing() As Boolean
        Slewing = False
        If MiveViaUSB_cardExists_Top(card) = False Then Exit Function

        Slewing = card.Slewing_ASCOM_Dome
    End Function

    ''' <summary>
    ''' Does nothing without a card. Otherwise it records the card's rotate counter for the current
    ''' Direction together with the time, as the reference point for the move that follows.
    ''' </summary>
    Public Sub SaveStartMovePosition()
        If MiveViaUSB_cardExists_Top(card) = False Then Exit Sub

        CounterMoveStart = card.CardRotateCounter_Get(0, Direction)
        timeCounterMoveStart = Now
    End Sub

    Public Sub KillProcess(ProgramName As String)


        Dim processName As String = ""

        ' získat seznam všech procesů
        For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
            processName = proc.ProcessName

            ' Matches the exact process name, which is given without the .exe extension.
            If processName = ProgramName Then
                ' CloseMainWindow only posts a close request. Kill follows immediately, so the
                ' process is ended whether or not it responds.
                proc.CloseMainWindow()
                proc.Kill()

                proc.Dispose()
            End If
        Next

    End Sub

    Private Background_Waiting_Loop = 10


    Public _lock As Boolean = False

    ''' <summary>
    ''' Returns the current dome azimuth. The value passes through its string form and is implicitly
    ''' converted back to Double using the same culture.
    ''' </summary>
    Public Function setposition(PositionName As String) As Double
        Return DomeAz.ToString
    End Function

    Public Dome_Action_List_Log_Counter = 0
    Public Dome_Action_List_Log_Counter_New_Command = False
    Public Dome_Action_List_Log_Counter_Max = 999

    Public st_ReadExtCounter As Boolean = False
    Public st_ScopeSyncInProgress = False
    Private DGoToAz_Old As Double = 0


    Private D_Alt_Old = 0
    Private D_Az_Old = 0
    Private D_HourAngle_Old = 0
    Private D_Dec_Old = 0
    Private D_SideOfPier_Old = ASCOM.DeviceInterface.PierSide.pierUnknown
    Private D_PartOfTheSky_Old = Class_Telescope.PartsOfTheSky.PartUnknown


    Public st_SkySyncInProgress As Boolean = False

    Private SkySyncOldTime As Date = Now()
    Public TrackSkyStartAz As Double = 0

    Public st_WindSyncInProgress As Boolean = False


    Private Local_Img_Export_InProgress As Boolean = False

    ''' <summary>
    ''' Divides the angle by the degrees per count and rounds to a whole count. With 1000 counts per
    ''' turn, 90° gives 250 and 360° gives 1000.
    ''' </summary>
    Public Function Angle_To_Encoder_Clicks(angle) As Long
        Angle_To_Encoder_Clicks = Math.Round(angle / (360 / My.Settings.Def_DomeAzCounterFor360), 0)
    End Function

    Public CCDCamera = Nothing


    Private Reconnect_Time As DateTime = Now

    Private local_is_connected_old As CheckState = CheckState.Indeterminate

    Public st_Ascom_Dome_Stop_InProgress As Boolean = False
    Public st_Ascom_Shutter_Open_InProgress As Boolean = False
    Public st_Ascom_Shutter_Close_InProgress As Boolean = False
    Public st_Ascom_Shutters_Open_InProgress As Boolean = False
    Public st_Ascom_Shutters_Close_InProgress As Boolean = False


    Public st_Ascom_Shutter_Stop_InProgress As Boolean = False
    Public st_Ascom_Shutter_SlewToAlt_InProgress As Boolean = False

    ''' <summary>
    ''' Loaded from the settings once at module initialization, so the remembered day survives a
    ''' restart only if it was saved back to Def_Daily_Start_Script_OldDayNumber.
    ''' </summary>
    Private Old_Day_Number As Integer = My.Settings.Def_Daily_Start_Script_OldDayNumber
    Private Current_Time_FileName_Script_Old = ""

End Module
