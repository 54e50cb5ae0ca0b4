' Keeps one record per Thermometer_Id value for the dome controller, holding its latest reading,
' offset, timestamped sample history, thermostat settings and profile-backed settings. A
' BackgroundWorker loop runs roughly every five seconds. Each pass first carries out at most one
' queued st_Command (restore, load, save, clear) from Command_List. It then samples each enabled
' thermometer whose interval has elapsed into its point list, drops a bad newest point, trims the
' oldest, and runs Thermostat_Action, which switches the two assigned relays or runs a script
' against a trigger and hysteresis band. Settings go to the ASCOM profile under per-thermometer
' value names, and sample history goes to one text file per thermometer.
Imports System.Timers
Imports ZedGraph
Imports System.IO
Imports ASCOM.SolraVex.Dome_TopLevel_Command

Public Class Class_Thermometers

    ''' <summary>
    ''' Holds one entry per Thermometer_Id value in enum order, so thermometers(i) belongs to the id
    ''' whose integer value is i. New_Thermometers_List builds it that way and the default
    ''' Thermometer property relies on it.
    ''' </summary>
    Public thermometers As New List(Of Class_Thrmometer)
    ''' <summary>
    ''' One measured channel. The raw Value is written from outside and sampled into
    ''' Value_With_Offset_List by the worker, which then compares the newest sample against this
    ''' same object's thermostat settings.
    ''' </summary>
    Public Class Class_Thrmometer
        Public Enabled As Boolean = False
        Public Graph As Boolean = False
        Public Thermometer_Id As Thermometer_Id
        Public Name As String = "none" ' nazwa własna 
        ''' <summary>
        ''' Raw reading before the offset is added. It is NaN until first written, and a NaN sample
        ''' is discarded by RemoveBadValues.
        ''' </summary>
        Public Value As Double = Double.NaN ' Currrent_Measured_Value nazwa logiczna 
        ''' <summary>
        ''' Sample history. X is the sample time as an OLE Automation date, and Y is
        ''' Value_With_Offset at that moment. Thermostat_Action always acts on the last point.
        ''' </summary>
        Public Value_With_Offset_List As New ZedGraph.PointPairList
        Public Offset As Double = 0.0 'offset w stopniach celsjusza wpisywany przez uzytkownika
        ''' <summary>
        ''' Full width of the dead band, centred on Triger_Themperature: switching happens at
        ''' trigger plus or minus Histeresis/2.
        ''' </summary>
        Public Histeresis As Double = 1.0 ' Delata temperatury 
        Public Triger_Themperature As Double = 0.0  'temperatura ktora nie powinna sie przekraczac 
        Public Relay_1 As CardIo.TOutRole = CardIo.TOutRole.Unknown_Output
        Public Relay_2 As CardIo.TOutRole = CardIo.TOutRole.Unknown_Output
        Public Thermostate_Mode As Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none
        Public Thermostate_Controlled_By_Card_Hardware As Boolean = False
        Public Thermostate_Id As Thermostate_Id = Class_Thermometers.Thermostate_Id.none
        ''' <summary>
        ''' Minimum seconds between samples. Last_Read_Date_Time starts at construction time, so the
        ''' first sample is taken only after one interval has passed.
        ''' </summary>
        Public Interval_in_Seconds As Integer = 10
        Public Last_Read_Date_Time As Date = Now
        Public Script_Name As String = "none" ' script uruchamiany w momencie włączenia się termostatu 
        ''' <summary>
        ''' Thermometer whose last sample is subtracted from this one's in DevControl mode.
        ''' </summary>
        Public Dev_Control_Compare_Thermometer As Thermometer_Id
        Public Unit As String = "" ' jednostka miary 
        Public ReadOnly Property Value_With_Offset As Double
            Get
                ' The raw value is rounded to two decimals before the offset is added. For
                ' example, Value 21.456 with Offset -0.5 gives 21.46 - 0.5 = 20.96.
                Return Math.Round(Value, 2) + Offset
            End Get
        End Property

        ''' <summary>
        ''' Gives the enum member name of this entry's id. New_Thermometers_List uses it as the
        ''' default Name, and it can differ from Name once settings are loaded.
        ''' </summary>
        Public Function get_thermometer_name_str()
            Return [Enum].GetName(GetType(Thermometer_Id), Thermometer_Id)
        End Function

        Public Function get_thermostate_name_str()
            Return [Enum].GetName(GetType(Thermostate_Id), Thermostate_Id)
        End Function

        Private Sub Exequte_Script()
            ' Runs only for a non-empty name other than the literal "none". The callers in
            ' Thermostat_Action also skip "none" in any letter case.
            If Script_Name <> "" And Script_Name <> "none" Then ExecuteScript(Script_Name)
        End Sub

        ''' <summary>
        ''' Applies the thermostat rule to the newest sample and does nothing without samples, while
        ''' disabled, or with mode none. In every mode both relays get the same state. The script
        ''' runs each time a threshold condition holds, not only when the state changes, so a
        ''' reading that stays past a threshold reruns it on every sample.
        ''' </summary>
        Public Sub Thermostat_Action()
            '******************************************
            '* sprawdzanie ook                        *
            '******************************************
            If Value_With_Offset_List.Count < 1 Then Return
            If Not Enabled Then Return
            ' Mode none is value 0 of Thermostate_Mode, so this test depends on that enum's order.
            If Thermostate_Mode = 0 Then Return
            Dim DescriptionStart As String
            ' Prefix passed to every Relay_Set_State call, for example "Thermostate:
            ' Main_Pt100|Main_Box".
            DescriptionStart = "Thermostate: " + Name + "|" + Me.get_thermostate_name_str

            Dim Value2 As Double

            ' Value2 is the last stored sample, not the current Value. If RemoveBadValues just
            ' dropped a rejected reading, this is the point before it.
            Value2 = Value_With_Offset_List(Value_With_Offset_List.Count - 1).Y
            Select Case Thermostate_Mode
                ' A sample of 1 switches both relays on and 0 switches them off; any other value
                ' changes nothing.
                Case Thermostate_Mode.DigitalInput

                    If Value2 = 1 Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        ' When the card runs the thermostat itself, only the script runs here and
                        ' the relays are left to the card.
                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Checked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Checked, DescriptionStart)
                    End If

                    If Value2 = 0 Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Unchecked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Unchecked, DescriptionStart)

                    End If

                Case Thermostate_Mode.Cooler
                    ' Cooler: with trigger 20 and Histeresis 1, the relays go on at 20.5 or above
                    ' and off at 19.5 or below. Readings in between leave the relays as they were.
                    If Value2 >= (Triger_Themperature + 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Checked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Checked, DescriptionStart)

                    End If

                    If Value2 <= (Triger_Themperature - 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Unchecked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Unchecked, DescriptionStart)

                    End If

                Case Thermostate_Mode.Heater
                    ' Heater is the mirror image: with trigger 20 and Histeresis 1, the relays go
                    ' on at 19.5 or below and off at 20.5 or above.
                    If Value2 <= (Triger_Themperature - 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Checked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Checked, DescriptionStart)

                    End If

                    If Value2 >= (Triger_Themperature + 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        If Thermostate_Controlled_By_Card_Hardware Then Return
                        Relay_Set_State(Relay_1, CheckState.Unchecked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Unchecked, DescriptionStart)

                    End If


                Case Thermostate_Mode.DevControl
                    ' dev temperature control - trojkat 
                    ' max jest w celu zabezpieczenia zeby padalo takze w nocy 
                    If card IsNot Nothing Then
                        ' While the rain input reads Checked, nothing changes in this mode. The
                        ' check is skipped when no card object exists.
                        If card(CardIo.TInpRole.Rain_Sensor) = CheckState.Checked Then Return
                    End If

                    ' Unlike the other modes, a hardware-controlled DevControl thermostat returns
                    ' before the script, so its script never runs from here.
                    If Thermostate_Controlled_By_Card_Hardware Then Return

                    Dim compare_thermometer As Class_Thrmometer
                    ' th is the shared Class_Thermometers instance. The compare entry must hold at
                    ' least one sample, or nothing happens.
                    compare_thermometer = th(Dev_Control_Compare_Thermometer)
                    If compare_thermometer.Value_With_Offset_List.Count < 1 Then Return
                    Dim Value3 As Double
                    Value3 = compare_thermometer.Value_With_Offset_List(compare_thermometer.Value_With_Offset_List.Count - 1).Y
                    Dim Value_DevControl As Double
                    ' Difference between this thermometer's last sample and the compare one's.
                    ' Example: 3.0 and 1.5 give 1.5; with trigger 2 and Histeresis 1, 1.5 equals 2
                    ' - 0.5, so the relays switch on, and they switch off again once the
                    ' difference reaches 2.5.
                    Value_DevControl = Value2 - Value3

                    If Value_DevControl <= (Triger_Themperature - 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        Relay_Set_State(Relay_1, CheckState.Checked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Checked, DescriptionStart)
                    End If

                    If Value_DevControl >= (Triger_Themperature + 0.5 * Histeresis) Then
                        'Exequte Skrypt 
                        If Script_Name.ToLower <> "none" Then Exequte_Script()

                        Relay_Set_State(Relay_1, CheckState.Unchecked, DescriptionStart)
                        Relay_Set_State(Relay_2, CheckState.Unchecked, DescriptionStart)
                    End If
            End Select
        End Sub

        ' sprawdza czy nie ma wartosci jakie wpadaja czasami gdy jest odlaczona elektronika (nie wierzyc tez w wartosci powyzej max zakresu)
        Public Sub RemoveBadValues()
            ' Only the newest point is checked, and at most one point is removed per call. Setting
            ' Is_Bad to True marks it for removal.
            Dim Is_Bad As Boolean = False
            ' A newest sample exactly equal to one of these values counts as invalid, whatever the
            ' unit.
            Dim Bad_One_List() As Double = {Double.NaN, 108.55, -127.00, 327.67, 85.0, 999.9, 3276.7, 1008.92, 1037.55}
            If Value_With_Offset_List.Count > 0 Then
                Dim Value_As_Double As Double = Value_With_Offset_List(Value_With_Offset_List.Count - 1).Y
                ' The range check applies only when Unit is exactly "°C". Other units are checked
                ' only against the list and for NaN.
                If Unit = "°C" Then
                    If Not (InRange(-70, +110, Value_As_Double)) Then Is_Bad = True
                End If

                For Each b As Double In Bad_One_List
                    If Value_As_Double = b Then
                        Is_Bad = True
                    End If
                Next
                If Double.IsNaN(Value_As_Double) Then Is_Bad = True
            End If
            ' Only the last point can be removed, so this must run right after each append, as the
            ' worker does, to keep earlier points free of rejected values.
            If Is_Bad Then Value_With_Offset_List.RemoveAt(Value_With_Offset_List.Count - 1)
        End Sub


        ''' <summary>
        ''' Builds the profile value name from the enum member name and the lowercased parameter.
        ''' For example, Main_Pt100 with "Offset" gives "Def_Th_Main_Pt100_offset". Because names
        ''' follow the enum member name, renaming a Thermometer_Id member leaves its saved settings
        ''' under the old name, while reordering members does not affect them.
        ''' </summary>
        Private Function Get_Settings_Name(Termometer_Id As Integer, parameter_name As String) As String
            Dim s As String
            s = [Enum].GetName(GetType(Thermometer_Id), Termometer_Id)
            Return "Def_Th_" & s & "_" & parameter_name.ToLower
        End Function
        ''' <summary>
        ''' Writes under the "Thermometers" subkey. If the write throws, it creates a subkey named
        ''' after the value and retries once, and an exception from the retry propagates to
        ''' Save_Settings.
        ''' </summary>
        Private Sub Save_One_Settings(Thermometer_Id As Integer, parameter_name As String, value As String)
            Dim Base_Name As String = Get_Settings_Name(Thermometer_Id, parameter_name)
            Try
                DomeProfile.WriteValue(Dome_TopLevel_Command.csDriverID, Base_Name, value, "Thermometers")
            Catch ex As Exception
                DomeProfile.CreateSubKey(Dome_TopLevel_Command.csDriverID, Base_Name)
                DomeProfile.WriteValue(Dome_TopLevel_Command.csDriverID, Base_Name, value, "Thermometers")
            End Try
        End Sub
        ''' <summary>
        ''' The caller's current value is the default, so when the profile has no entry or GetValue
        ''' throws, the field keeps what it had. Because the parameter is ByRef Object, the returned
        ''' value is converted back to the field's own type when the call returns.
        ''' </summary>
        Private Sub Load_One_Settings(Thermometer_Id As Integer, parameter_name As String, ByRef value As Object)
            Dim Base_Name As String = Get_Settings_Name(Thermometer_Id, parameter_name)
            Dim Value_Default As Object = value
            Dim isOK As Boolean = False
            Try
                value = DomeProfile.GetValue(Dome_TopLevel_Command.csDriverID, Base_Name, "Thermometers", Value_Default)
            Catch ex As Exception
                value = Value_Default
            End Try
        End Sub
        ''' <summary>
        ''' Writes fifteen settings in the same order Load_Settings reads them. The first failure
        ''' shows one message and skips the remaining keys of this thermometer. Enum fields pass
        ''' through the String parameter as their numeric value, so reordering Thermostate_Id,
        ''' Thermostate_Mode, Thermometer_Id or CardIo.TOutRole changes what the stored numbers
        ''' mean.
        ''' </summary>
        Public Sub Save_Settings()
            Try
                Save_One_Settings(Thermometer_Id, "Name", Name)
                Save_One_Settings(Thermometer_Id, "Thermostate_Id", Thermostate_Id)
                Save_One_Settings(Thermometer_Id, "Thermostate_Mode", Thermostate_Mode)
                Save_One_Settings(Thermometer_Id, "Thermostate_Controlled_By_Card_Hardware", Thermostate_Controlled_By_Card_Hardware)
                Save_One_Settings(Thermometer_Id, "Offset", Offset)
                Save_One_Settings(Thermometer_Id, "Histeresis", Histeresis)
                Save_One_Settings(Thermometer_Id, "Triger_Themperature", Triger_Themperature)
                Save_One_Settings(Thermometer_Id, "Relay_1", Relay_1)
                Save_One_Settings(Thermometer_Id, "Relay_2", Relay_2)
                Save_One_Settings(Thermometer_Id, "Enabled", Enabled)
                Save_One_Settings(Thermometer_Id, "Graph", Graph)
                Save_One_Settings(Thermometer_Id, "Interval_in_Seconds", Interval_in_Seconds)
                Save_One_Settings(Thermometer_Id, "Script_Name", Script_Name)
                Save_One_Settings(Thermometer_Id, "Dev_Control_Compare_Thermometer", Dev_Control_Compare_Thermometer)
                Save_One_Settings(Thermometer_Id, "Unit", Unit)
            Catch ex As Exception
                My_Message_Window("Problem with Thermometer settings: " + Name, 5, "Thermometer ASCOM Profile")
            End Try
        End Sub

        ''' <summary>
        ''' Reads each setting with the current field value as fallback, so fields missing from the
        ''' profile keep their defaults or preset values. The outer Load_Settings wraps this call in
        ''' a Try, so a conversion failure stops this thermometer at that key and leaves the later
        ''' fields unread.
        ''' </summary>
        Public Sub Load_Settings()
            Load_One_Settings(Thermometer_Id, "Name", Name)
            Load_One_Settings(Thermometer_Id, "Thermostate_Id", Thermostate_Id)
            Load_One_Settings(Thermometer_Id, "Thermostate_Mode", Thermostate_Mode)
            Load_One_Settings(Thermometer_Id, "Thermostate_Controlled_By_Card_Hardware", Thermostate_Controlled_By_Card_Hardware)
            Load_One_Settings(Thermometer_Id, "Offset", Offset)
            Load_One_Settings(Thermometer_Id, "Histeresis", Histeresis)
            Load_One_Settings(Thermometer_Id, "Triger_Themperature", Triger_Themperature)
            Load_One_Settings(Thermometer_Id, "Relay_1", Relay_1)
            Load_One_Settings(Thermometer_Id, "Relay_2", Relay_2)
            Load_One_Settings(Thermometer_Id, "Enabled", Enabled)
            Load_One_Settings(Thermometer_Id, "Graph", Graph)
            Load_One_Settings(Thermometer_Id, "Interval_in_Seconds", Interval_in_Seconds)
            Load_One_Settings(Thermometer_Id, "Script_Name", Script_Name)
            Load_One_Settings(Thermometer_Id, "Dev_Control_Compare_Thermometer", Dev_Control_Compare_Thermometer)
            Load_One_Settings(Thermometer_Id, "Unit", Unit)
        End Sub

        ' ************************************************************************
        ' * obsluga zapisu odczytu  danych termometrow z pliku                   *
        ' ************************************************************************

        Public Function Get_Thermometer_Log_File_Name() As String
            ' The file name comes from Name, not the id, so renaming a thermometer points it at a
            ' different log file. The folder is created on demand, and a failure there is ignored
            ' here.
            Dim Thermometer_File_Name As String = "TH_" & Me.Name & ".txt"
            Dim Log_Thermometers_Path As String = App_Root_Directory & "\Thermometers_Log"
            Dim Thermometer_Path_with_name As String = Log_Thermometers_Path & "\" & Thermometer_File_Name
            Try
                If Not My.Computer.FileSystem.DirectoryExists(Log_Thermometers_Path) Then My.Computer.FileSystem.CreateDirectory(Log_Thermometers_Path)
            Catch ex As Exception

            End Try
            Return Thermometer_Path_with_name
        End Function
        ''' <summary>
        ''' Replaces the whole file with one "date;value" line per sample. Dates and numbers use
        ''' VB's default string conversion, which the import parses with CDate and My_CDbl.
        ''' </summary>
        Public Sub Export_Thermometer_Values_To_File()
            ' 1st remove file with this name 
            Dim Log_Thermometer_path_with_name As String = Me.Get_Thermometer_Log_File_Name()
            Try
                ' The old file is deleted first. WriteAllText with append False overwrites anyway,
                ' so a failed delete is reported but the write is still attempted.
                If My.Computer.FileSystem.FileExists(Log_Thermometer_path_with_name) Then My.Computer.FileSystem.DeleteFile(Log_Thermometer_path_with_name)
            Catch ex As Exception
                My_Message_Window("Problem with delete log: " + Log_Thermometer_path_with_name, 5, "Thermometers log export")
            End Try
            ' write new log file
            Dim Value_All_String As String = ""
            Dim Value_Single_String As String = ""
            Dim debug_line As String = ""
            Try
                ' If building the text fails part way, the text collected so far is still written
                ' below.
                For Each p As PointPair In Me.Value_With_Offset_List
                    debug_line = Date.FromOADate(p.X) & ";" & p.Y & vbNewLine
                    Value_Single_String = debug_line
                    Value_All_String = Value_All_String + Value_Single_String
                Next
            Catch ex As Exception
                My_Message_Window("Problem with thermometer log: " + Log_Thermometer_path_with_name + vbNewLine + "at line: " + debug_line, 5, "Thermometers log export")
            End Try
            Try

                My.Computer.FileSystem.WriteAllText(Log_Thermometer_path_with_name, Value_All_String, False)
            Catch ex As Exception
                My_Message_Window("Problem with write to log: " + Log_Thermometer_path_with_name, 5, "Thermometers log export")
            End Try

        End Sub
        ''' <summary>
        ''' Parses "date;value" lines into a fresh list and swaps it in only after every line has
        ''' parsed, so one bad line leaves the in-memory history unchanged. Imported points are
        ''' neither filtered by RemoveBadValues nor trimmed to the maximum count.
        ''' </summary>
        Public Sub Import_Thermometer_Values_From_File()
            Dim Log_Thermometer_path_with_name As String = Me.Get_Thermometer_Log_File_Name()

            Try
                If My.Computer.FileSystem.FileExists(Log_Thermometer_path_with_name) Then
                    Dim Log_lines As List(Of String) = Weather.Get_Log_File(Log_Thermometer_path_with_name)
                    ' This local list shadows the field; the Me. qualifier below assigns the
                    ' field.
                    Dim Value_With_Offset_List As New ZedGraph.PointPairList
                    For Each line As String In Log_lines
                        ' lines(0) is the timestamp text and lines(1) the value. A line without
                        ' ";" throws and aborts the whole import.
                        Dim lines() As String = line.Split(Char.Parse(";"))
                        Dim Time As Date = CDate(lines(0))
                        Dim Data_Point As New PointPair()
                        Data_Point.X = Time.ToOADate()
                        Data_Point.Y = My_CDbl(lines(1), "TempDecimal", "TempGroup")
                        Value_With_Offset_List.Add(Data_Point)


                    Next
                    Me.Value_With_Offset_List = Value_With_Offset_List

                End If
            Catch ex As Exception
                My_Message_Window("Problem with thermometer log: " + Log_Thermometer_path_with_name, 5, "Thermometers log import")
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Each member serves as a list index and as part of the saved setting names, and its name
    ''' becomes the default Name. Default names containing MAIN or SHUTTER also choose the board in
    ''' Thermometer_Id_To_Board.
    ''' </summary>
    Public Enum Thermometer_Id
        none
        Shutter_Link_Value
        Dome_Encoder_Value
        Dome_Azimuth_Value
        Main_Internal_Voltage
        Main_Battery_Voltage
        Main_Temperature_InBox_Heater
        Main_Temperature_Motor_Heater
        Main_Temperature_Out
        Main_Temperature_Mirror_1
        Main_Temperature_Mirror_2
        Main_Temperature_Pirometer_Ambient
        Main_Temperature_Pirometer_Sensor
        Main_Humidity_Sensor_Temperature
        Main_Humidity_Sensor_Humidity
        Main_Preasure_Sensor_Temperature
        Main_Preasure_Sensor_Preasure
        Main_Pt100
        Main_Program_Temperature_Pirometer_Cloud_Sensor
        Main_Program_DewPoint
        Main_Loop_Time
        Main_Cloud_Sensor
        Main_Rain_Sensor
        Main_Dome_At_Home_Sensor
        Main_Dome_Encoder_Sensor
        Main_Scope_At_Home_Sensor
        Main_LS_Open
        Main_LS_Close
        Main_Power_Failure_Sensor
        Main_Cloudy_Sensor
        Shutter_1_Encoder
        Shutter_1_State
        Shutter_2_Encoder
        Shutter_2_State
        Shutter_3_Encoder
        Shutter_3_State
        Shutter_Internal_Voltage
        Shutter_Battery_Voltage
        Shutter_Temperature_InBox_Heater
        Shutter_Temperature_Motor_Heater
        Shutter_Temperature_Out
        Shutter_Temperature_Mirror_1
        Shutter_Temperature_Mirror_2
        Shutter_Temperature_Pirometer_Ambient
        Shutter_Temperature_Pirometer_Sensor
        Shutter_Humidity_Sensor_Temperature
        Shutter_Humidity_Sensor_Humidity
        Shutter_Preasure_Sensor_Temperature
        Shutter_Preasure_Sensor_Preasure
        Shutter_Pt100
        Shutter_Program_Temperature_Pirometer_Cloud_Sensor
        Shutter_Program_DewPoint
        Shutter_Loop_Time
        Shutter_Cloud_Sensor
        Shutter_Rain_Sensor
        Shutter_Dome_At_Home_Sensor
        Shutter_Dome_Encoder_Sensor
        Shutter_Scope_At_Home_Sensor
        Shutter_LS_Open
        Shutter_LS_Close
        Shutter_Power_Failure_Sensor
        Shutter_Cloudy_Sensor
        Cloud_Sensor_Main_Or_Slave
        Rain_Sensor_Main_Or_Slave
        Cloudy_Sensor_Main_Or_Slave
        Power_Failure_Sensor_Main_Or_Slave
        WeatherStation_Temperature_In
        WeatherStation_Temperature_Out
        WeatherStation_Humidity_InDoor
        WeatherStation_Humidity_OutDoor
        WeatherStation_Wind_Speed
        WeatherStation_Wind_Gust
        WeatherStation_Wind_Direction
        WeatherStation_Rain
        WeatherStation_Preasure
        WeatherStation_DevPoint
        WeatherStation_Solar_Radiation
        Cloud_Sensor_Cloud_State
        Cloud_Sensor_Rain_State
        Cloud_Sensor_Day_Night_State
        Cloud_Sensor_Safe_Relay_State
        Cloud_Sensor_Temperature_Ambient
        Cloud_Sensor_Wind_Speed
        SQM_Meter
        Telescope_Alt
        Telescope_Az
        Telescope_Ra
        Telescope_Dec
    End Enum

    Public Enum Thermostate_Id
        none
        Dome
        Main_Box
        Main_Motor
        Main_Rain_Sensor
        Main_CloudSensor
        Main_Mirror_1
        Main_Mirror_2
        Main_User_Defined
        Shutter
        Shutter_Box
        Shutter_Motor
        Shutter_Rain_Sensor
        Shutter_CloudSensor
        Shutter_Mirror_1
        Shutter_Mirror_2
        Shutter_User_Defined
    End Enum

    ''' <summary>
    ''' Thermostat_Action treats value 0 (none) as off; the other members select its switching rule.
    ''' </summary>
    Public Enum Thermostate_Mode
        none
        Heater
        Cooler
        DigitalInput
        DevControl
    End Enum

    ''' <summary>
    ''' Requests queued in Command_List and carried out one per pass of the worker loop. do_nothing
    ''' is what Command returns when the queue is empty.
    ''' </summary>
    Public Enum st_Command
        do_nothing
        restore_default_settings
        save_settings
        load_Settings
        clear_all_values
    End Enum

    Private WithEvents BackGround_Thermometers_State As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Loads settings on the calling thread, then creates a new worker and starts it unless it is
    ''' busy. It waits at most 100 pauses of 200 ms (20 s) for the worker to become idle.
    ''' </summary>
    Public Sub Background_Worker_Start_Thermometers_State()
        Load_Settings()
        log.AddToASCOMLog("", "Thermometers Start State", "")

        BackGround_Thermometers_State = New System.ComponentModel.BackgroundWorker
        BackGround_Thermometers_State.WorkerSupportsCancellation = True
        BackGround_Thermometers_State.WorkerReportsProgress = True
        Dim Cnt As Integer = 0
        Do While BackGround_Thermometers_State.IsBusy And (Cnt < 100)
            Pause_Soft(200)
            Cnt += 1
        Loop
        If Not BackGround_Thermometers_State.IsBusy Then
            BackGround_Thermometers_State.RunWorkerAsync()
        End If
        log.AddToASCOMLog("", "Thermometers Start State Finsh", "")
    End Sub

    Public Sub Background_Worker_Stop_Thermometers_State()
        ' Only requests cancellation. The loop notices it at the top of its next pass, after
        ' finishing the current pass and its 5 s pause.
        BackGround_Thermometers_State.CancelAsync()
    End Sub

    ''' <summary>
    ''' Runs until cancelled or until th is cleared. Each pass performs at most one queued command,
    ''' samples all thermometers, waits 5 s, and reports a progress counter that wraps from 999 back
    ''' to 0. Any exception ends the loop without a message.
    ''' </summary>
    Private Sub BackGround_Thermometers_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackGround_Thermometers_State.DoWork
        Dim i As Integer = 0
        Try
            If Not BackGround_Thermometers_State.CancellationPending Then
                Do While ((Not BackGround_Thermometers_State Is Nothing) And Not BackGround_Thermometers_State.CancellationPending)
                    ' Passes do no work until the main form reference is set.
                    If Dome_TopLevel_Command.MiveViaMainForm Is Nothing Then Continue Do
                    If th Is Nothing Then Exit Do
                    Dim queued As Boolean
                    ' Only the count is read under this lock; the command itself comes from the
                    ' Command property, which locks again. RemoveAt(0) dequeues it after it has
                    ' run, so Restore_Default_Settings' own save_settings request waits for the
                    ' following pass.
                    SyncLock Command_List
                        queued = Command_List.Count > 0
                    End SyncLock
                    If queued Then
                        Select Case Command
                            Case st_Command.restore_default_settings
                                Restore_Default_Settings()

                            Case st_Command.load_Settings
                                Load_Settings()
                            Case st_Command.save_settings
                                Save_Settings()
                            Case st_Command.clear_all_values
                                Clear_All_Values()
                        End Select
                        SyncLock Command_List
                            Command_List.RemoveAt(0)
                        End SyncLock
                    End If


                    ' When the dome action shows program end, both workers are asked to stop. This
                    ' pass still samples and pauses before the loop condition ends it.
                    If DomeActionOld = Action_Command.Info_Program_End Then
                        BackGround_Dome_Command.CancelAsync()
                        BackGround_Thermometers_State.CancelAsync()
                    End If

                    BackGround_Thermometers_State_Do_Work()

                    Pause_Soft(5000)
                    Application.DoEvents()

                    ' Checked again after the pause, ending the loop if th has been cleared
                    ' meanwhile.
                    If th Is Nothing Then Exit Do

                    i += 1
                    If i > 999 Then i = 0
                    Try
                        If Not BackGround_Thermometers_State Is Nothing Then BackGround_Thermometers_State.ReportProgress(i)
                    Catch ex As Exception
                    End Try

                    log.Debug_On_Console("-----Thermometer---" & i & " - Command: " & Command.ToString)

                Loop
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Report_Progress(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackGround_Thermometers_State.ProgressChanged
    End Sub

    ' variable to store the state in, easily accessed from anywhere, even forms that have been created by other forms, as well as the main form
    Public ReadData_InProgress As Boolean = False
    ''' <summary>
    ''' FIFO queue of st_Command requests, shared between the callers of the Command setter and the
    ''' worker. Every access in this class locks the list itself.
    ''' </summary>
    Public Command_List As New List(Of st_Command)
    ''' <summary>
    ''' Reading returns the head of the queue without removing it, and assigning appends, so
    ''' "Command = x" enqueues rather than replaces. Example: after setting save_settings and then
    ''' clear_all_values, Command reads save_settings until the worker removes it.
    ''' </summary>
    Public Property Command() As st_Command
        Get
            SyncLock Command_List
                If Command_List.Count > 0 Then
                    Return Command_List.Item(0)
                Else
                    Return st_Command.do_nothing
                End If
            End SyncLock
        End Get
        Set(ByVal value As st_Command)
            SyncLock Command_List
                Command_List.Add(value)
            End SyncLock
        End Set
    End Property


    ''' <summary>
    ''' Builds the full thermometer list and starts with an empty command queue.
    ''' </summary>
    Public Sub New()
        New_Thermometers_List()
        Command_List = Nothing
        Command_List = New List(Of st_Command)
    End Sub

    ' utworzenie list thermometrow
    Private Sub New_Thermometers_List()
        ' Creates one entry per Thermometer_Id value in enum order, advancing the id alongside, so
        ' entry i gets id i and the enum name as its Name. Callers start from an empty list.
        Dim Id_Counter As Thermometer_Id = Thermometer_Id.none
        Dim New_Thermometer As Class_Thrmometer
        For Each d As Object In Me.List_Of_Thermometers_Name()
            New_Thermometer = New Class_Thrmometer
            New_Thermometer.Thermometer_Id = Id_Counter
            New_Thermometer.Name = New_Thermometer.get_thermometer_name_str
            Me.thermometers.Add(New_Thermometer)
            Id_Counter += 1
        Next
    End Sub

    ' enable Thermometer 
    Public Sub Enable_Thermometer(Thermometer_Id As Thermometer_Id, Enable As Boolean, Unit As String, Graph As Boolean)
        ' Sets only the flags used for sampling and graphing. The Unit set here also decides
        ' whether the °C range check in RemoveBadValues applies.
        th(Thermometer_Id).Enabled = Enable
        th(Thermometer_Id).Unit = Unit
        th(Thermometer_Id).Graph = Graph

    End Sub

    ''' <summary>
    ''' Skips the whole pass while m_Read_Sensor_In_Progres is set, and raises ReadData_InProgress
    ''' for its duration. Example: with Interval_in_Seconds 10 and the 5 s loop pause, a sample is
    ''' added on the first pass where more than 10 seconds have elapsed, so samples land roughly
    ''' every 15 s.
    ''' </summary>
    Private Sub BackGround_Thermometers_State_Do_Work()
        If m_Read_Sensor_In_Progres Then Return
        ReadData_InProgress = True
        For Each d As Object In Me.List_Of_Thermometers_Name()
            Dim Thermometer_Item As Class_Thrmometer = Me.Thermometer(d)
            If Thermometer_Item.Enabled Then
                Dim TimeDiferece As Long = DateDiff(DateInterval.Second, Thermometer_Item.Last_Read_Date_Time, Now())
                If TimeDiferece > Thermometer_Item.Interval_in_Seconds Then
                    Dim Data_Point As Double = Now.ToOADate()
                    ' The sample is Value_With_Offset at this moment, so a Value not updated since
                    ' the last pass is recorded again with a new timestamp.
                    Thermometer_Item.Value_With_Offset_List.Add(Data_Point, Thermometer_Item.Value_With_Offset)
                    Thermometer_Item.RemoveBadValues()

                    ' At most one oldest point is dropped per sample, which holds the list at
                    ' Def_Max_Graph_List_Count once it reaches that size.
                    If Thermometer_Item.Value_With_Offset_List.Count > My.Settings.Def_Max_Graph_List_Count Then
                        Thermometer_Item.Value_With_Offset_List.RemoveAt(0)
                    End If
                    ' Runs after the bad-value check, so the thermostat never acts on a reading
                    ' that was just rejected.
                    Thermometer_Item.Thermostat_Action()
                    ' The timestamp advances even when the sample was rejected, so the next
                    ' attempt waits a full interval.
                    Thermometer_Item.Last_Read_Date_Time = Now

                End If
            End If
            ' Stores the same object back in its slot. Class_Thrmometer is a reference type, so
            ' its changes are already visible through the list.
            Me.Thermometer(d) = Thermometer_Item
        Next
        ReadData_InProgress = False
    End Sub

    ' pobranie listy thermometrow 
    Public Function List_Of_Thermometers_Name() As Array
        ' Values come in declaration order, which matches the list indices.
        Return [Enum].GetValues(GetType(Thermometer_Id))
    End Function

    ' pobranie listy thermostatow
    Public Function List_Of_Thermostates_Name() As Array
        Return [Enum].GetValues(GetType(Thermostate_Id))
    End Function

    ' pobranie sposobu pracy termostatu 
    Public Function List_Of_Thermostates_Mode() As Array
        Return [Enum].GetValues(GetType(Thermostate_Mode))
    End Function


    ' pobranie listy roli przekaznika 
    Public Function List_Of_Relays() As Array
        Return [Enum].GetValues(GetType(CardIo.TOutRole))
    End Function

    ' saving

    ' zapis ustawien ogólnych 

    Public Sub Save_Settings()

        Try
            ' Each thermometer saves inside its own Try, so one failure is reported by name and
            ' the rest still save.
            For Each d As Class_Thrmometer In thermometers
                Dim Termometer_Name As String = d.Name
                If Termometer_Name = "" Then Termometer_Name = "Name_Empty"

                Try
                    d.Save_Settings()
                Catch ex As Exception
                    My_Message_Window("Error while saving Thermometers settings: " + Termometer_Name, 5, "Script Message")
                End Try

            Next
        Catch ex As Exception
            My_Message_Window("Error while saving Thermometers settings.", 5, "Script Message")

        End Try

    End Sub

    Public Sub Load_Settings()
        ' Nothing loads when the ASCOM profile is not registered, and the fields keep their
        ' construction defaults or preset values.
        If AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False Then Exit Sub
        log.AddToASCOMLog(CStr(Mode), "Thermometers - Load Settings", "")
        For Each d As Class_Thrmometer In thermometers
            Try
                d.Load_Settings()
            Catch ex As Exception
                My_Message_Window("Error while loading thermometers settings", 5, "Script Message")

            End Try
        Next

    End Sub
    ' load values 
    Public Sub Load_Values()
        DomeAction_List_Log_Add("Load Thermometers Values - Start", "", "")
        ' Only enabled thermometers reload history, so Load_Settings must run first for the saved
        ' Enabled flags to take effect.
        For Each d As Class_Thrmometer In thermometers
            Try
                If d.Enabled Then
                    d.Import_Thermometer_Values_From_File()
                End If
            Catch ex As Exception
                My_Message_Window("Error while loading thermometers values:" + d.Name, 5, "Script Message")
            End Try
        Next
        DomeAction_List_Log_Add("Load Thermometers Values - End", "", "")
    End Sub

    ''' <summary>
    ''' True while Save_Values is writing files.
    ''' </summary>
    Public Property Save_Lock As Boolean = False

    Public Sub Save_Values()
        ' lock writing to file each time after each event 
        Save_Lock = True
        DomeAction_List_Log_Add("Save Thermometers Values - Start", "", "")
        ' Only thermometers with both Graph and Enabled set are written; the others keep whatever
        ' log file they already had.
        Dim Th_w As List(Of Class_Thrmometer) = thermometers.FindAll(Function(p) p.Graph And p.Enabled = True)

        For Each d As Class_Thrmometer In Th_w
            Try
                d.Export_Thermometer_Values_To_File()
                Pause_Soft(10)

            Catch ex As Exception
                My_Message_Window("Error while saving thermometer values:" + d.Name, 2, "Script Message")
            End Try
        Next
        DomeAction_List_Log_Add("Save Thermometers Values - End", "", "")
        Save_Lock = False
    End Sub


    ' restore default
    Public Sub Restore_Default_Settings()
        ' Replaces every entry with a fresh default one, so names, offsets, units and histories
        ' are all lost. It then applies the presets for the detected card type and queues
        ' save_settings. Code that held a Class_Thrmometer from before still has the old object.
        Dim card_Type As Class_Card_Types.TCardTypes
        card_Type = Get_Card_Type_Top()
        thermometers = Nothing
        thermometers = New List(Of Class_Thrmometer)
        New_Thermometers_List()
        Pre_Set_Thermometers(card_Type)
        Command = st_Command.save_settings
    End Sub

    ' odczyt temperatur z list
    Public Function Get_Thermometer_Value_With_Offset_List(Thermometer_Id As Thermometer_Id) As ZedGraph.PointPairList
        Return Thermometer(Thermometer_Id).Value_With_Offset_List
    End Function

    ' odczyt ostatniej wartosci dodania do listy 
    Public Function Get_Last_Thermometer_Value(Thermometer_Id As Thermometer_Id) As Double
        ' Returns the last stored sample, which already includes the offset and has passed
        ' RemoveBadValues, or NaN when the history is empty.
        Dim Thermometer_List As ZedGraph.PointPairList = Get_Thermometer_Value_With_Offset_List(Thermometer_Id)
        If Thermometer_List.Count > 0 Then
            Return Thermometer_List(Thermometer_List.Count - 1).Y
        Else
            Return Double.NaN
        End If

    End Function

    ' properties 
    Default Public Property Thermometer(Thermometer_Id As Thermometer_Id) As Class_Thrmometer
        Get
            ' Indexes the list by the enum's integer value, which depends on the list having one
            ' entry per member in declaration order.
            Return thermometers.Item(Thermometer_Id)
        End Get
        Set(value As Class_Thrmometer)
            thermometers.Item(Thermometer_Id) = value
        End Set
    End Property

    ' nazwa thermometra
    Public Property Thermometer_Name(Thermometer_Id As Thermometer_Id) As String
        Get
            Return Me.Thermometer(Thermometer_Id).Name
        End Get
        Set(value As String)
            Me.Thermometer(Thermometer_Id).Name = value
        End Set
    End Property

    ' wartosc temperatury 
    Public Property Thermometer_Value(Thermometer_Id As Thermometer_Id) As Double
        Get
            ' The Double is converted to text by VB's default conversion and parsed back through
            ' My_CDbl with the TempDecimal and TempGroup settings.
            Dim value_s As String = Me.Thermometer(Thermometer_Id).Value
            Dim value_d As Double = My_CDbl(value_s, "TempDecimal", "TempGroup")
            Return value_d
        End Get
        Set(value As Double)
            Me.Thermometer(Thermometer_Id).Value = value
        End Set
    End Property

    ' warosc temperatury z offsetem 
    Public ReadOnly Property Thermometer_Value_With_Offset(Thermometer_Id As Thermometer_Id) As Double
        Get
            Return Thermometer(Thermometer_Id).Value_With_Offset
        End Get
    End Property

    ''' <summary>
    ''' Case-insensitive lookup by enum member name. If several names match, the last one wins, and
    ''' an unknown name yields none (0) rather than an error.
    ''' </summary>
    Public Function Get_Thermometer_Id(Thermometer_Name As String) As Thermometer_Id
        Dim array_s As String() = [Enum].GetNames(GetType(Thermometer_Id))
        Dim i As Integer = 0
        Dim retval As Integer = 0
        For Each s As String In array_s
            If s.ToUpper = Thermometer_Name.ToUpper Then
                retval = i
            End If
            i = i + 1
        Next
        If retval < 0 Then retval = 0
        Return CType(retval, Thermometer_Id)
    End Function

    ' *******************************************************************************
    ' * Pre - Set 
    ' *******************************************************************************

    Public Sub Pre_Set_Theromometer_Parameters_For_Thermostate(card_Type As Class_Card_Types.TCardTypes, board As CardIo.TBoardRole, Thermometer_Id As Thermometer_Id, _
                                                               Enabled As Boolean, Relay_1 As CardIo.TOutRole, Relay_2 As CardIo.TOutRole, _
                                                               Thermostate_Id As Thermostate_Id, Thermostate_Mode As Thermostate_Mode, _
                                                               Thermostate_Controlled_By_Card_Hardware As Boolean, _
                                                               Themperature As Double, Histeresis As Double, _
                                                               Optional Termometer_Compare_Id As Thermometer_Id = Class_Thermometers.Thermometer_Id.none)
        ' Fills the thermostat fields of one thermometer, changing the compare thermometer only
        ' when an id other than none is given. When the card is to run the thermostat and a card
        ' object exists, the same settings are also sent to the card, with the compare id exactly
        ' as passed.
        Dim Thermometer_Item As Class_Thrmometer = Me.Thermometer(Thermometer_Id)
        Thermometer_Item.Thermostate_Id = Thermostate_Id
        Thermometer_Item.Thermostate_Mode = Thermostate_Mode
        Thermometer_Item.Thermostate_Controlled_By_Card_Hardware = Thermostate_Controlled_By_Card_Hardware
        Thermometer_Item.Triger_Themperature = Themperature
        Thermometer_Item.Histeresis = Histeresis
        Thermometer_Item.Relay_1 = Relay_1
        Thermometer_Item.Relay_2 = Relay_2
        Thermometer_Item.Enabled = Enabled
        If Termometer_Compare_Id <> Class_Thermometers.Thermometer_Id.none Then Thermometer_Item.Dev_Control_Compare_Thermometer = Termometer_Compare_Id
        Me.Thermometer(Thermometer_Id) = Thermometer_Item
        If Thermostate_Controlled_By_Card_Hardware = True Then
            If Dome_TopLevel_Command.card Is Nothing = False Then
                Dome_TopLevel_Command.card.Thermostat_Set_Settings_In_Card(board, Thermometer_Id, Enabled, Thermostate_Mode, Themperature, Histeresis, Relay_1, Relay_2, Termometer_Compare_Id)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Disables every thermometer first, so only those enabled by the card-type preset stay active,
    ''' and an unmatched card type leaves all of them disabled. A save_settings command is queued on
    ''' th at the end.
    ''' </summary>
    Public Sub Pre_Set_Thermometers(card_Type As Class_Card_Types.TCardTypes)
        ' disable all 
        For Each d As Class_Thrmometer In thermometers
            d.Enabled = False
        Next

        Select Case card_Type
            ' pirwsza wersja dla jdszego okna - dome 2 okna 
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                Pre_Set_Thermometers_For_MiveVia_Arduino_Dome_v13()
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                Pre_Set_Thermometers_For_MiveVia_Arduino_Clamshell_v13()
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                Pre_Set_Thermometers_For_MiveVia_Arduino_RollOffRoof_v13()

        End Select

        th.Command = st_Command.save_settings

    End Sub

    ' odczytuje z nazwy sterownika do jakiego urzadznia jest przyporzadkowany thermostate
    Public Function Thermometer_Id_To_Board(thermometer_id As Thermometer_Id) As CardIo.TBoardRole
        ' Decided from the thermometer's Name, not its id. A name containing MAIN gives Main and
        ' one containing SHUTTER gives Rotary, with SHUTTER winning when both appear. Any other
        ' name, including a renamed one, gives unknown.
        Thermometer_Id_To_Board = CardIo.TBoardRole.unknown
        Dim Board_Thermometer_Name As String
        Board_Thermometer_Name = Dome_TopLevel_Command.th.Thermometer_Name(thermometer_id)
        If Board_Thermometer_Name.ToUpper.Contains("MAIN") Then
            Thermometer_Id_To_Board = CardIo.TBoardRole.Main
        End If
        If Board_Thermometer_Name.ToUpper.Contains("SHUTTER") Then
            Thermometer_Id_To_Board = CardIo.TBoardRole.Rotary
        End If

    End Function

    ''' <summary>
    ''' Returns, as text, the current Value_With_Offset of the first case-insensitive Name match
    ''' rather than the last stored sample. On no match it returns error text instead, so callers
    ''' must tell a number from that message.
    ''' </summary>
    Public Function Get_Thermometer_Value_by_Name(name As String) As String
        For Each d As Class_Thrmometer In thermometers
            If d.Name.ToUpper = name.ToUpper Then
                Return d.Value_With_Offset
            End If
        Next
        Return "Error - wrong thermometer name"
    End Function

    ''' <summary>
    ''' Only enabled thermometers lose their history; disabled ones keep theirs, and log files are
    ''' left untouched.
    ''' </summary>
    Public Sub Clear_All_Values()
        For Each d As Class_Thrmometer In thermometers
            If d.Enabled Then
                d.Value_With_Offset_List = New PointPairList()
            End If
        Next

    End Sub

End Class
