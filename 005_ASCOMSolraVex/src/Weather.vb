' Reads weather, cloud and sky-quality readings from the source chosen in settings (a log file,
' INI file, web request, XML file, ASCOM driver or I/O card inputs) and exposes them as converted
' numbers, status flags, display texts and a shutter decision. Read_WeatherStationStatus and
' Read_CloudSensorStatus each call the per-source readers with the configured type string. Each
' reader returns at once unless the string matches its own, so only the matching one fills the
' shared "_In_Log" text fields and status flags. The weather read then parses those texts into
' doubles, derives the rain flag, converts wind to km/h and temperatures to Celsius, updates the
' rolling wind averages and passes the results to th. GetWeatherCondition combines the flags with
' a counter stepped by Increment_GoToBadWeatherCounter, so bad weather is first reported as
' stGoToBad and only later as stBad.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.XPath
Imports System.Runtime.InteropServices
Imports ASCOM.Utilities
Imports System.Net
Imports System.Collections.Concurrent

Public Class Weather
    ''' <summary>
    ''' Evaluated once at construction from the sky-quality file name setting; Read_SqmStatus reads
    ''' the setting itself on every call.
    ''' </summary>
    Dim s_useSQM = My.Settings.Def_Weather_SQM_Status_FileName <> ""
    ''' <summary>
    ''' Raw sky-quality text as read from the source. Read_SqmStatus parses it into s_SQM_Value, and
    ''' some weather readers also write it, so the text can come from a station reader when no
    ''' sky-quality branch runs.
    ''' </summary>
    Dim s_SQM_Value_In_log As String = "Not Set"
    Dim s_SQM_Value As Double = Double.NaN

    ''' <summary>
    ''' Reading-time texts kept apart per source: each Read_* method passes its own field ByRef to
    ''' the readers, so a cloud-sensor read never overwrites the weather station's timestamp and the
    ''' reverse.
    ''' </summary>
    Dim s_Date_In_Log_Cloud_Sensor = "Not Set"
    Dim s_Date_In_Log_Weather_Station = "Not Set"

    '''''''''''''''''''''''''''
    'STATION_WEATHER
    '''''''''''''''''''''''''''
    Dim s_Temperature_Units_In_Log As String = "Not_Set"
    ''' <summary>
    ''' Unit reported by the current reader; Units_Conversion_And_Wind_Average uses it to bring
    ''' indoor, outdoor and dew-point temperatures to Celsius.
    ''' </summary>
    Dim s_Temperature_Units As TDegree_Units = Weather.TDegree_Units.unknown
    '''''''''''''''''''''''''''
    Dim s_InDoor_Temperature_Current_Value_In_Log As String = "Not Set"
    ''' <summary>
    ''' Each measured quantity is held twice: the "_In_Log" string exactly as the reader found it,
    ''' and the Double that Regional_Format_Convert parses from it. The Doubles start as NaN, so a
    ''' quantity no reader ever supplied stays NaN in the HW_* properties.
    ''' </summary>
    Dim s_InDoor_Temperature_Current_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_OutDoor_Temperature_Current_Value_In_Log As String = "Not Set"
    Dim s_OutDoor_Temperature_Current_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_InDoor_Humidity_Current_Value_In_Log As String = "Not Set"
    Dim s_InDoor_Humidity_Current_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_OutDoor_Humidity_Current_Value_In_Log As String = "Not Set"
    Dim s_OutDoor_Humidity_Current_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_DevPoint_Value_In_Log As String = "Not Set"
    Dim s_DevPoint_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_Pressure_Absolute_Value_In_Log As String = "Not Set"
    Dim s_Pressure_Absolute_Value As Double = Double.NaN
    '''''''''''''''''''''''''''
    Dim s_Rain_Value_In_Log As String = "Not Set"
    Dim s_Rain_Value As Double = Double.NaN
    Dim s_Rain_Sensor_Status_Flag_In_Log As String = "Not Set"
    ''' <summary>
    ''' Rain flag written by many readers. During a weather read, Regional_Format_Convert replaces
    ''' it afterwards with a value derived only from the parsed rain amount.
    ''' </summary>
    Dim s_Rain_Sensor_Status_Flag As TRainSensorStatus = TRainSensorStatus.stUnknown
    '''''''''''''''''''''''''''''''''''''''''
    Dim s_Wind_Flag_In_Log As String
    ''' <summary>
    ''' Readers store sensor codes here, but the WindSensorStatus getter overwrites it on every call
    ''' from the averaged wind speed, so the stored reader value does not survive a status query.
    ''' </summary>
    Dim s_Wind_Flag As TWindSensorStatus = TWindSensorStatus.stUnknown
    '''''''''''''''''''''''''''''''''''''''''
    Dim s_Day_Night_Flag_In_Log As String
    Dim s_Day_Night_Flag As TDayNightSensorStatus = TDayNightSensorStatus.stUnknown
    '''''''''''''''''''''''''''''''''''''''''
    Dim s_Cloud_Sensor_Status_Flag_In_Log As String = "Not Set"
    Dim s_Cloud_Sensor_Status_Flag As TCloudSensorStatus = TCloudSensorStatus.stUnknown
    '''''''''''''''''''''''''''''''''''''''''
    Dim s_Relay_State_Flag_In_Log As String = "Not Set"
    ''' <summary>
    ''' Public and written by several readers, and derived from cloud and rain states by SkyAlert
    ''' and the card-input reader. GetWeatherCondition treats Closed as unsafe only when the
    ''' unsafe-from-logs setting is on.
    ''' </summary>
    Public s_Relay_State_Flag As TRelayStateStatus = TRelayStateStatus.unknown
    '''''''''''''''''''''''''''
    Dim s_Wind_Speed_Current_Value_In_Log As String = "Not Set"
    Dim s_Wind_Speed_Current_Value As Double = Double.NaN

    ''' <summary>
    ''' Rolling window of the most recent converted wind speeds, at most
    ''' s_Wind_Speed_Average_Counter_Max (5) entries. Calculate_Average appends and trims it; the
    ''' mean goes to s_Wind_Speed_Average_Value, which HW_WindSpeed_Average and WindSensorStatus
    ''' read.
    ''' </summary>
    Dim s_Wind_Speed_Average_List As New List(Of Double)
    Dim s_Wind_Speed_Average_Counter_Max As Byte = 5
    Dim s_Wind_Speed_Average_Value As Double = 0

    '''''''''''''''''''''''''
    Dim s_Wind_SpeedGust_Current_Value_In_Log As String = "Not Set"
    Dim s_Wind_SpeedGust_Current_Value As Double = Double.NaN

    '''''''''''''''''''''''''
    Dim s_Wind_Speed_Units As TSpeed_Units = TSpeed_Units.unknown
    Dim s_Wind_Speed_Units_In_Log As String = "Not Set"
    '''''''''''''''''''''''''
    Dim s_Wind_Direction_Current_Value_In_Log As String = "Not Set"
    Dim s_Wind_Direction_Current_Value As Double = Double.NaN

    ''' <summary>
    ''' Five-entry window of wind directions in degrees; its average is circular and computed in
    ''' Calculate_Average_Wind_Direction, not by the plain mean.
    ''' </summary>
    Dim s_Wind_Direction_Average_List As New List(Of Double)
    Dim s_Wind_Direction_Average_Counter_Max As Byte = 5
    Dim s_Wind_Direction_Average_Value As Double = 0
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Dim s_Solar_Radiation_Current_Value_In_Log As String = "Not Set"
    Dim s_Solar_Radiation_Current_Value As Double = Double.NaN

    ''' <summary>
    ''' Stored for callers through TimeCounter and RefreshInterval; nothing in this class compares
    ''' them.
    ''' </summary>
    Dim s_timer As Date = Now
    Dim s_refreshInterval As Integer = My.Settings.Def_WeatherScanInterval

    ''' <summary>
    ''' Re-entry guards. Each is set once its read passes the early exits and cleared at the end, so
    ''' a second call arriving while the same read is still running returns immediately.
    ''' </summary>
    Dim s_WeatherStatusReadInProgress = False
    Dim s_CloudSensorStatusReadingInProgress = False

    ''' <summary>
    ''' Number of bad-weather steps counted so far. While it is below m_GoToBadWeatherCounter_Max,
    ''' GetWeatherCondition reports stGoToBad instead of stBad; any reading that is not bad resets
    ''' it to zero.
    ''' </summary>
    Dim m_GoToBadWeatherCounter As Integer = 0
    Dim m_WeatherCondition As TWeatherCondition
    Dim m_GoToBadWeatherCounter_Max As Integer = My.Settings.Def_CloseShutter_Automatically_Bad_Weather_CMax

    ''' <summary>
    ''' Readers map their sensor-specific codes onto these three values. Several distinct cloud
    ''' levels collapse into stCloudy.
    ''' </summary>
    Public Enum TCloudSensorStatus As Byte
        stUnknown = 0
        stClear = 1
        stCloudy = 2
    End Enum

    ''' <summary>
    ''' GetWeatherCondition computes intermediate values such as stCloudy, stRaining, stWindy or
    ''' stUnsafe. It then folds every non-good value into stBad, so only stGood, stBad and stGoToBad
    ''' are returned.
    ''' </summary>
    Public Enum TWeatherCondition As Integer
        stUnknown = 0
        stGood = 1
        stBad = 2
        stWindy = 3
        stRaining = 4
        stCloudy = 5
        stGoToBad = 6
        stUnsafe = 7
    End Enum

    ''' <summary>
    ''' stRaining has the value 3; no member uses 2.
    ''' </summary>
    Public Enum TRainSensorStatus As Byte
        stUnknown = 0
        stNoRain = 1
        stRaining = 3
    End Enum

    '9/22/2022-============================================================
    Public Enum TRelayStateStatus As Integer
        ''' <summary>
        ''' -1 marks a relay state that was never reported; Opened and Closed match the 0/1 codes
        ''' several logs use.
        ''' </summary>
        unknown = -1
        Opened = 0
        Closed = 1
    End Enum


    ''' <summary>
    ''' Members without explicit values take 1, 2 and 3 after stUnknown; WindSensorStatus chooses
    ''' among them from the averaged speed and two setting thresholds.
    ''' </summary>
    Public Enum TWindSensorStatus As Integer
        stUnknown = 0
        stNoWind
        stWindy
        stHiWind
    End Enum

    Public Enum TDayNightSensorStatus As Integer
        stUnknown = 0
        stDay = 1
        stNight = 2
    End Enum


    ''' <summary>
    ''' unknown and ms share the value 0, so they are the same value. Readers store
    ''' TSpeed_Units.unknown for metres-per-second sources, and Convert_Wind_Speed_To_kmh and
    ''' Unit_Speed_To_Txt treat 0 as m/s.
    ''' </summary>
    Public Enum TSpeed_Units As Integer
        unknown = 0
        ms = 0
        mph = 1
        knots = 2
        kmh = 3
    End Enum


    ''' <summary>
    ''' Only celsius, farenheit and kelvin have conversion arms; unknown leaves temperatures as they
    ''' were read.
    ''' </summary>
    Public Enum TDegree_Units As Integer
        unknown = 0
        celsius = 10
        farenheit = 11
        kelvin = 12
    End Enum

    ''' <summary>
    ''' Tells Units_Conversion_And_Wind_Average which read is calling; only WeatherStation leads to
    ''' any work.
    ''' </summary>
    Public Enum settingsSelector As Integer
        none = 0
        WeatherStation = 1
        CloudSensorStation = 2
    End Enum

    ''' <summary>
    ''' Binding to the Win32 INI reader with ANSI strings; ReadINI supplies the default text and
    ''' buffer.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileStringA Lib "kernel32" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Int32, ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Only clears the reference stored in Dome_TopLevel_Command.m_Weather; no field of this
    ''' instance is released.
    ''' </summary>
    Public Sub Dispose()
        Dome_TopLevel_Command.m_Weather = Nothing
    End Sub


    ''' <summary>
    ''' Reads the sky-quality value from the source named by the type setting, then parses the text
    ''' into s_SQM_Value and passes HW_SQM_Val to th. The file branches read only the last line and
    ''' take one field by fixed position; an exception inside a branch sets the text to "Not Set".
    ''' An empty file name exits the whole method, so the parse and the th update are skipped and
    ''' the earlier values remain.
    ''' </summary>
    Public Sub Read_SqmStatus()

        If My.Settings.Def_Weather_SQM_Type = "SQM" Then

            If My.Settings.Def_Weather_SQM_Status_FileName = "" Then
                Exit Sub
            End If
            ' reset log string value
            s_SQM_Value_In_log = "Not Set"

            Dim ListSeparator As String = ""
            'Read data from log file
            Dim Log_FileName = My.Settings.Def_Weather_SQM_Status_FileName
            Dim SQM_ParentPath As String = My.Computer.FileSystem.GetParentPath(Log_FileName)
            ' The configured file name itself is not opened. Its folder is combined with a daily
            ' name yyyyMMdd.log built from the clock, so the file changes with the date.
            Dim SQM_File_Name = SQM_ParentPath & "\" & Format(Now.Year, "0000") & Format(Now.Month, "00") & Format(Now.Day, "00") & ".log"

            If My.Computer.FileSystem.FileExists(SQM_File_Name) Then
                Try
                    Dim Log_Line_Data As String = ""
                    ' An empty file gives an empty array, and index -1 then throws; the Catch
                    ' turns that into "Not Set".
                    Dim logFiles() = System.IO.File.ReadAllLines(SQM_File_Name)
                    Dim FileScanningIndex = logFiles.Length - 1
                    Log_Line_Data = logFiles(FileScanningIndex)

                    Dim list_data() As String
                    Dim seps() As Char
                    ' With custom separators enabled, the setting string converts to a Char array,
                    ' so each character becomes a separator. Otherwise space, semicolon, tab and
                    ' comma are used.
                    If My.Settings.Def_Use_Separators_For_SQM Then
                        seps = My.Settings.Def_SQM_Log_Sep_List
                    Else
                        seps = {" ", ";", vbTab, ","}
                    End If

                    list_data = Log_Line_Data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
                    ' Takes the second field and drops its final character. A line with fewer than
                    ' two fields throws into the Catch.
                    s_SQM_Value_In_log = list_data(1)
                    s_SQM_Value_In_log = s_SQM_Value_In_log.Remove(s_SQM_Value_In_log.Length - 1)
                Catch ex As Exception
                    s_SQM_Value_In_log = "Not Set"
                End Try
            End If
        End If

        If My.Settings.Def_Weather_SQM_Type = "EMA" Then
            Try
                If My.Settings.Def_Weather_SQM_Status_FileName = "" Then
                    Exit Sub
                End If
                ' Get_EMA_Log_FileName swaps in the current monthly or daily file name. There is
                ' no existence check, so a missing file throws and the text becomes "Not Set". The
                ' tenth field is used unchanged.
                Dim SQM_File_Name As String = Get_EMA_Log_FileName(My.Settings.Def_Weather_SQM_Status_FileName)

                Dim Log_Line_Data As String = ""
                Dim logFiles() = System.IO.File.ReadAllLines(SQM_File_Name)
                Dim FileScanningIndex = logFiles.Length - 1
                Log_Line_Data = logFiles(FileScanningIndex)
                Dim list_data() As String
                Dim seps() As Char
                If My.Settings.Def_Use_Separators_For_SQM Then
                    seps = My.Settings.Def_SQM_Log_Sep_List
                Else
                    seps = {" ", ";", vbTab}
                End If

                list_data = Log_Line_Data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
                s_SQM_Value_In_log = list_data(9)
            Catch ex As Exception
                s_SQM_Value_In_log = "Not Set"
            End Try
        End If

        If My.Settings.Def_Weather_SQM_Type = "SQM Reader 2" Then
            Try
                If My.Settings.Def_Weather_SQM_Status_FileName = "" Then
                    Exit Sub
                End If
                ' This branch opens the configured file directly and takes the third field of its
                ' last line.
                Dim SQM_File_Name As String = My.Settings.Def_Weather_SQM_Status_FileName
                Dim Log_Line_Data As String = ""
                Dim logFiles() = System.IO.File.ReadAllLines(SQM_File_Name)
                Dim FileScanningIndex = logFiles.Length - 1
                Log_Line_Data = logFiles(FileScanningIndex)
                Dim list_data() As String
                Dim seps() As Char
                If My.Settings.Def_Use_Separators_For_SQM Then
                    seps = My.Settings.Def_SQM_Log_Sep_List
                Else
                    seps = {" ", ",", ";", vbTab}
                End If

                list_data = Log_Line_Data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
                s_SQM_Value_In_log = list_data(2)
            Catch ex As Exception
                s_SQM_Value_In_log = "Not Set"
            End Try
        End If

        If My.Settings.Def_Weather_SQM_Type = "ASCOM Observing Condition Hub" Then
            Try
                ' A new ASCOM simulator ObservingConditions object is created and connected on
                ' every call. SkyQuality is rounded to two decimals and turned into text.
                Dim ocAscom As ASCOM.Simulator.ObservingConditions

                ocAscom = New ASCOM.Simulator.ObservingConditions
                ocAscom.Connected = True
                s_SQM_Value_In_log = CType(CStr(Math.Round(ocAscom.SkyQuality, 2)), String)
                ocAscom = Nothing
            Catch ex As Exception
                s_SQM_Value_In_log = "Not Set"
                ' On any failure the type setting is rewritten to an error text that matches none
                ' of the four branches. Later calls therefore read no source while the setting
                ' holds this text.
                My.Settings.Def_Weather_SQM_Type = "ERROR - ASCOM Observing Condition Hub"
            End Try
        End If

        ' Runs for every type that did not exit early, including types matching no branch. The
        ' text parsed is whatever the branch above left, or what a previous call or a station
        ' reader stored.
        If My.Settings.Def_Use_Separators_For_SQM Then
            s_SQM_Value = My_CDbl(s_SQM_Value_In_log, My.Settings.Def_SQM_Log_Sep_Decimal, My.Settings.Def_SQM_Log_Sep_Group)
        Else
            s_SQM_Value = My_CDbl(s_SQM_Value_In_log, "TempDecimal", "TempGroup")
        End If

        ' ---- Ascom thermometer
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.SQM_Meter) = HW_SQM_Val

    End Sub

    ''' <summary>
    ''' Builds a suffix from a space, the degree sign (ChrW 176) and the unit letter; celsius gives
    ''' " °C". An Integer outside the enum gives "Not Set".
    ''' </summary>
    Private Function Units_Degree_To_Txt(degreeUnits As TDegree_Units) As String
        Select Case degreeUnits
            Case TDegree_Units.unknown
                Return (Chr(32) + ChrW(176) + "?") ' " °?" ' unknown
            Case TDegree_Units.celsius
                Return (Chr(32) + ChrW(176) + "C") ' °C" ' Celsius
            Case TDegree_Units.farenheit
                Return (Chr(32) + ChrW(176) + "F") '°F" ' Farenheit
            Case TDegree_Units.kelvin
                Return (Chr(32) + ChrW(176) + "K") ' °K" ' kelvin 
            Case Else
                Return "Not Set"
        End Select
    End Function ' Units_To_Txt

    ''' <summary>
    ''' Returns a suffix with a leading space. unknown shares 0 with ms and therefore gives " m/s".
    ''' </summary>
    Private Function Unit_Speed_To_Txt(speedUnit As TSpeed_Units) As String
        Select Case speedUnit
            Case TSpeed_Units.kmh
                Return (" km/h") ' km/h
            Case TSpeed_Units.knots
                Return (" knots")
            Case TSpeed_Units.unknown
                Return (" m/s") ' m/s
            Case TSpeed_Units.mph
                Return (" mph") ' mph
            Case Else
                Return "Not Set"
        End Select
    End Function ' Units_To_Txt

    ''' <summary>
    ''' Delegates to ASCOM Utilities Util.ConvertUnits and creates a fresh Util for every call.
    ''' </summary>
    Private Function Convert_Value(value As Double, source_unit As ASCOM.Utilities.Units, out_unit As ASCOM.Utilities.Units) As Double
        Dim util As New ASCOM.Utilities.Util()

        value = util.ConvertUnits(value, source_unit, out_unit)
        Return value
    End Function

    ''' <summary>
    ''' Multiplies by 3600/1000 = 3.6; for example 10 m/s gives 36 km/h.
    ''' </summary>
    Private Function Convert_From_ms_To_kmh(value As Double) As Double
        value = value * 60.0 * 60.0 / 1000.0
        Return value
    End Function

    ''' <summary>
    ''' Goes through metres per second: the ASCOM conversion, then ×3.6. 10 mph is about 4.470 m/s,
    ''' which gives about 16.09 km/h.
    ''' </summary>
    Private Function Convert_From_MPH_To_kmh(value As Double) As Double
        value = Convert_Value(value, ASCOM.Utilities.Units.milesPerHour, ASCOM.Utilities.Units.metresPerSecond)
        value = Convert_From_ms_To_kmh(value)
        Return value
    End Function

    ''' <summary>
    ''' Same two-step path for knots: 10 knots is about 5.144 m/s, which gives about 18.52 km/h.
    ''' </summary>
    Private Function Convert_From_Konots_To_kmh(value As Double) As Double
        value = Convert_Value(value, ASCOM.Utilities.Units.knots, ASCOM.Utilities.Units.metresPerSecond)
        value = Convert_From_ms_To_kmh(value)
        Return value
    End Function

    ''' <summary>
    ''' Normalises a speed to km/h from the unit the reader reported. The unknown arm is the m/s
    ''' case because both share 0. A unit value outside the enum returns -1.0, and NaN input stays
    ''' NaN in every arm.
    ''' </summary>
    Private Function Convert_Wind_Speed_To_kmh(windSpeed_Value As Double, wind_speed_inputUnits As TSpeed_Units) As Double
        Dim windSpeedConverted As Double = -1.0
        Select Case wind_speed_inputUnits
            Case TSpeed_Units.unknown 'ms 
                windSpeedConverted = Convert_From_ms_To_kmh(windSpeed_Value)
            Case TSpeed_Units.kmh
                'No conversion required
                windSpeedConverted = windSpeed_Value
            Case TSpeed_Units.mph
                windSpeedConverted = Convert_From_MPH_To_kmh(windSpeed_Value)
            Case TSpeed_Units.knots
                windSpeedConverted = Convert_From_Konots_To_kmh(windSpeed_Value)
            Case Else
                Return windSpeedConverted ' not for now
        End Select

        Return windSpeedConverted
    End Function

    ''' <summary>
    ''' Fahrenheit and Kelvin go through ASCOM to Celsius, so 68 °F and 293.15 K both give 20 °C.
    ''' Celsius, unknown and any other value return the input unchanged.
    ''' </summary>
    Private Function Convert_Temperature_To_Celsius(Temperature_Input_Value As Double, Temperature_inputUnits As TDegree_Units) As Double

        Dim TemperatureConverted As Double
        Select Case Temperature_inputUnits
            Case TDegree_Units.farenheit  'F
                TemperatureConverted = Convert_Value(Temperature_Input_Value, ASCOM.Utilities.Units.degreesFarenheit, ASCOM.Utilities.Units.degreesCelsius)
                Return TemperatureConverted
            Case TDegree_Units.kelvin
                TemperatureConverted = Convert_Value(Temperature_Input_Value, ASCOM.Utilities.Units.degreesKelvin, ASCOM.Utilities.Units.degreesCelsius)
                Return TemperatureConverted
            Case TDegree_Units.celsius
                ' No conversion required
                TemperatureConverted = Temperature_Input_Value
                Return TemperatureConverted
            Case Else
                Return Temperature_Input_Value ' not for now 
        End Select
    End Function


    ''' <summary>
    ''' Parses every "_In_Log" text into its Double through My_CDbl. It uses the configured decimal
    ''' and group separators when custom separators are on, and the "TempDecimal"/"TempGroup"
    ''' markers otherwise. The parameters are ByVal, so the caller's values are untouched. This must
    ''' run after a reader has filled the texts and before Units_Conversion_And_Wind_Average, which
    ''' converts these Doubles in place.
    ''' </summary>
    Private Sub Regional_Format_Convert(useConversion As Boolean, decimalSeparator As String, groupSeparator As String)
        '
        'Don't want to alter HW values
        If useConversion = False Then
            ' These markers are the same pair that every other parse in this class passes when no
            ' custom separators apply.
            decimalSeparator = "TempDecimal"
            groupSeparator = "TempGroup"
        Else
            Dim x As Integer = 0
        End If
        '     ' Alter non HW values based on language parms
        '
        s_InDoor_Temperature_Current_Value = My_CDbl(s_InDoor_Temperature_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_OutDoor_Temperature_Current_Value = My_CDbl(s_OutDoor_Temperature_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_InDoor_Humidity_Current_Value = My_CDbl(s_InDoor_Humidity_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_OutDoor_Humidity_Current_Value = My_CDbl(s_OutDoor_Humidity_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_DevPoint_Value = My_CDbl(s_DevPoint_Value_In_Log, decimalSeparator, groupSeparator)
        s_Pressure_Absolute_Value = My_CDbl(s_Pressure_Absolute_Value_In_Log, decimalSeparator, groupSeparator)
        s_Rain_Value = My_CDbl(s_Rain_Value_In_Log, decimalSeparator, groupSeparator)
        s_Wind_Speed_Current_Value = My_CDbl(s_Wind_Speed_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_Wind_SpeedGust_Current_Value = My_CDbl(s_Wind_SpeedGust_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_Wind_Direction_Current_Value = My_CDbl(s_Wind_Direction_Current_Value_In_Log, decimalSeparator, groupSeparator)
        s_Solar_Radiation_Current_Value = My_CDbl(s_Solar_Radiation_Current_Value_In_Log, decimalSeparator, groupSeparator)
        ' Fix Rain Flag
        If s_Rain_Value > 0 Then
            ' Reached only when the parsed rain amount is above zero. Zero, negative amounts and
            ' NaN (every comparison with NaN is false) go to stNoRain. The result replaces any
            ' flag the reader or an earlier cloud-sensor read set.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
        Else
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
        End If
    End Sub


    ''' <summary>
    ''' Returns the value of Key under Section in an INI file, or "None" when the key or the file is
    ''' missing. The 256-character buffer limits the text, and the API truncates longer values to
    ''' fit.
    ''' </summary>
    Function ReadINI(ByVal Section As String, ByVal Key As String, ByVal File As String) As String
        Dim sTemp As New System.Text.StringBuilder(256)
        Dim sDefault As String = "None"
        Call GetPrivateProfileStringA(Section, Key, sDefault, sTemp, sTemp.Capacity, File)
        Return sTemp.ToString
    End Function

    ''' <summary>
    ''' Appends the new value, drops the oldest entry when the count exceeds Counter_Max, and
    ''' returns the mean rounded to two decimals. The list is changed in place, so the field keeps
    ''' the window between calls. With Counter_Max 5 and 10,20,30,40,50 stored, adding 60 removes 10
    ''' and returns 40. A NaN entry makes the mean NaN until it leaves the window.
    ''' </summary>
    Private Function Calculate_Average(ByRef List As List(Of Double), Current_Value As Double, Counter_Max As Integer) As Double
        Dim Value_Average As Double = 0
        List.Add(Current_Value)
        If List.Count > Counter_Max Then
            List.RemoveAt(0)
        End If
        For n = 0 To List.Count - 1
            Value_Average = Value_Average + List(n)
        Next
        Return System.Math.Round(Value_Average / List.Count, 2)
    End Function

    ''' <summary>
    ''' Computes a circular mean. Calculate_Average is called only to maintain the window, and its
    ''' arithmetic result is discarded. The angle is then atan2 of the summed sines over the summed
    ''' cosines. For 350° and 10° the sines cancel and the cosines add, giving 0°, where a plain
    ''' mean would give 180°.
    ''' </summary>
    Private Function Calculate_Average_Wind_Direction() As Double
        Calculate_Average(s_Wind_Direction_Average_List, s_Wind_Direction_Current_Value, s_Wind_Direction_Average_Counter_Max)
        Dim a = Math.Atan2(s_Wind_Direction_Average_List.Sum(Function(d) Math.Sin(d * Math.PI / 180)), s_Wind_Direction_Average_List.Sum(Function(d) Math.Cos(d * Math.PI / 180))) * 180 / Math.PI
        ' atan2 gives -180 to 180; adding 360 before Mod moves that into 0 to 360, so -90 becomes
        ' 270.
        Return Math.Round((a + 360) Mod 360, 2)
    End Function
    ''' <summary>
    ''' Mean of the most recent five speeds. It is called after conversion, so the window holds km/h
    ''' only.
    ''' </summary>
    Private Function Calculate_Average_Wind_Speed() As Double
        Return Calculate_Average(s_Wind_Speed_Average_List, s_Wind_Speed_Current_Value, s_Wind_Speed_Average_Counter_Max)
    End Function

    ''' <summary>
    ''' Returns every line of the file read through a text reader. An empty file returns an empty
    ''' list, which Get_Log_First_Line and the fixed-index readers then reject by throwing.
    ''' </summary>
    Public Shared Function Get_Log_File(log_FileName As String) As List(Of String)
        Dim myFileLen = My.Computer.FileSystem.GetFileInfo(log_FileName).Length
        Dim readStreem As FileStream = New FileStream(log_FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)

        Dim fileBytes(0 To myFileLen) As Byte
        readStreem.Read(fileBytes, 0, myFileLen + 1)
        readStreem.Dispose()

        'Convert ibytes to string and lines list one by one
        Dim BinData As String = System.Text.Encoding.ASCII.GetString(fileBytes)

        Dim lines As New List(Of String)
        Dim oFileReader As System.IO.StreamReader
        Dim sLine As String = ""
        oFileReader = My.Computer.FileSystem.OpenTextFileReader(log_FileName)

        ' ReadLine splits on CR, LF or CRLF and stops at end of stream, so the lines carry no
        ' line-end characters and a final newline adds no empty entry.
        Do Until oFileReader.EndOfStream = True
            sLine = oFileReader.ReadLine()
            lines.Add(sLine)
        Loop
        oFileReader.Close()
        Return lines
    End Function

    ''' <summary>
    ''' Chooses the data line. With one or two lines it returns the last one; with three or more it
    ''' returns the one before last, so five lines give index 3. The result is trimmed, and an empty
    ''' list gives "".
    ''' </summary>
    Private Function Get_Log_LastLine(lines As List(Of String)) As String
        If lines.Count = 1 Then
            Return lines(0).Trim
        Else
            If lines.Count = 2 Then
                Return lines(1).Trim
            Else
                If lines.Count > 2 Then
                    Dim Last_line_index As Integer = lines.Count - 2
                    Return lines(Last_line_index).Trim
                Else

                    Return ""
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Header line of a log; throws when the list is empty.
    ''' </summary>
    Public Function Get_Log_First_Line(lines As List(Of String)) As String
        Return lines(0)
    End Function

    ''' <summary>
    ''' Returns the text before the first semicolon and shortens s (ByRef) past it, so "a;b;c"
    ''' returns "a" and leaves "b;c". With no semicolon, or one at position 0, the whole string is
    ''' returned and s is left unchanged.
    ''' </summary>
    Public Function ReadNextSemiColonValue(ByRef s As String) As String
        Dim sValue As String = ""
        Dim semi As Integer

        semi = s.IndexOf(";")
        If semi > 0 Then
            sValue = s.Substring(0, semi)
            s = s.Substring(semi + 1, Len(s) - semi - 1)
            Return sValue
        Else
            Return s
        End If
    End Function

    ''' <summary>
    ''' Builds the current file name from the folder and the first four characters of the configured
    ''' name. "EMA_" gives EMA_MM_yyyy.txt and "5sg_" gives 5sg_dd_MM_yyyy.txt, both from the clock.
    ''' Any other prefix returns the configured path unchanged. A name shorter than four characters
    ''' makes Substring throw, and the result is then "".
    ''' </summary>
    Private Function Get_EMA_Log_FileName(FileName As String) As String
        '' create file name (EMA_mm_yyyy.txt)
        Dim Output_FileName As String = ""
        Try
            Dim FolderName As String = My.Computer.FileSystem.GetParentPath(FileName)
            Dim Station_Name As String = My.Computer.FileSystem.GetName(FileName)
            Dim PrefixStationName As String = Station_Name.Substring(0, 4)
            Select Case PrefixStationName
                Case "EMA_"
                    FileName = FolderName & "\EMA_" & Format(Now.Month, "00") & "_" & Format(Now.Year, "0000") & ".txt"

                Case "5sg_"
                    FileName = FolderName & "\5sg_" & Format(Now.Day, "00") & "_" & Format(Now.Month, "00") & "_" & Format(Now.Year, "0000") & ".txt"
            End Select
            Output_FileName = FileName
        Catch ex As Exception

        End Try
        Return Output_FileName
    End Function

    ''' <summary>
    ''' Finds the first occurrence of Key, then the first "=" after it, skips two characters and
    ''' returns the text up to the next CR. For "Humidity = 61" followed by CR LF it returns "61". A
    ''' missing key makes IndexOf("=", -1) throw, and a missing CR makes Substring throw; either
    ''' exception ends the calling reader.
    ''' </summary>
    Private Function ReadKeyValue(s As String, Key As String)
        Dim startValue As Integer = s.IndexOf(Key)
        Dim startDelimit As Integer = s.IndexOf("=", startValue) + 2
        Dim endDelimit As Integer = s.IndexOf(ControlChars.Cr, startDelimit)
        Dim Val As String = s.Substring(startDelimit, endDelimit - startDelimit)
        Return Val

    End Function

    ''' <summary>
    ''' Parses temperature and relative humidity and applies a closed-form dew-point formula. For 20
    ''' and 50: exp(17.67·20/263.5) ≈ 3.824; times 0.061121 and 50 ≈ 11.69; ln ≈ 2.458; then
    ''' (243.5·2.458 − 440.8)/(19.48 − 2.458) ≈ 9.27. Humidity 0 makes the log −∞ and the result
    ''' NaN.
    ''' </summary>
    Public Function Dew_Point(Temperature As Object, Humidity As Object) As Double
        Dim Temp As Double = My_CDbl(CStr(Temperature), "TempDecimal", "TempGroup")
        Dim Hum As Double = My_CDbl(CStr(Humidity), "TempDecimal", "TempGroup")

        Dim Dewpoint As Double
        Dim ESTAR As Double
        Dim EW As Double

        ESTAR = 0.061121
        EW = 17.67
        Dim TD As Double = 243.5
        Dim TDD As Double = 440.8
        Dim TDF As Double = 19.48

        Dewpoint = ((TD * Math.Log(ESTAR * Math.Exp((EW * Temp) / (Temp + TD)) * (Hum))) - TDD) /
             (TDF - Math.Log(ESTAR * Math.Exp((EW * Temp) / (Temp + TD)) * (Hum)))

        Return Dewpoint
    End Function

    ''' <summary>
    ''' Splits the header on the given separator and on double quotes, dropping empty pieces. It
    ''' returns the zero-based position of the piece equal to Value_Name, or -1. For "Date","Time"
    ''' and the name "Time" it returns 1. Callers index data fields with this position, so -1 makes
    ''' their index throw.
    ''' </summary>
    Private Function FindIndexOf(logLine As String, Value_Name As String, separator As Char) As Integer
        Try
            Dim seps() As Char = {separator, """"c}
            Dim Items() As String = logLine.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            Dim index As Integer = -1
            For index = 0 To Items.Length - 1
                If Items(index) = Value_Name Then
                    Return index
                End If
            Next
            Return -1
        Catch ex As Exception
            ' A failure while splitting, such as a null header, shows this message and returns the
            ' Integer default 0, which callers then use as a field index.
            Dome_TopLevel_Command.My_Message_Window("Can't finde value: " & Value_Name, "3", "AAG Log Read Error")
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' INI-style source: every value comes from a section/key pair, and a missing key yields the
    ''' text "None". The reading time is taken from the file, and units are fixed to km/h and
    ''' Celsius.
    ''' </summary>
    Private Sub _Weather_Station_Heavy_Weather(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Heavy Weather" Then
            '''''''''''''''''''''''''
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius
            '''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''
            s_Date_In_Log = ReadINI("time", "last_actualisation_date_string", (Log_FileName))
            s_OutDoor_Humidity_Current_Value_In_Log = ReadINI("outdoor_humidity", "percent", Log_FileName)
            s_InDoor_Humidity_Current_Value_In_Log = ReadINI("indoor_humidity", "percent", Log_FileName)
            s_OutDoor_Temperature_Current_Value_In_Log = ReadINI("outdoor_temperature", "deg_C", Log_FileName)
            s_InDoor_Temperature_Current_Value_In_Log = ReadINI("indoor_temperature", "deg_C", Log_FileName)
            s_DevPoint_Value_In_Log = ReadINI("dewpoint", "deg_C", Log_FileName)
            s_Wind_Speed_Current_Value_In_Log = ReadINI("wind_speed", "kmh", Log_FileName)
            s_Wind_Direction_Current_Value_In_Log = ReadINI("wind_direction", "deg", Log_FileName)
            s_Pressure_Absolute_Value_In_Log = ReadINI("pressure_absolute", "hpa", Log_FileName)
            s_Rain_Value_In_Log = ReadINI("rain_1h", "mm", Log_FileName)
        End If
    End Sub

    ''' <summary>
    ''' Same INI layout as _Weather_Station_Heavy_Weather. Here the timestamp is the current clock,
    ''' and the pressure field is filled from the relative-pressure key.
    ''' </summary>
    Private Sub _Weather_Station_HeavyWeather_PRO_WS_2800(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "HeavyWeather PRO WS 2800" Then
            '''''''''''''''''''''''''
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius
            '''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''
            s_Date_In_Log = Format(Now(), "yyyy/MM/dd HH:mm:ss")
            s_OutDoor_Humidity_Current_Value_In_Log = ReadINI("outdoor_humidity", "percent", Log_FileName)
            s_InDoor_Humidity_Current_Value_In_Log = ReadINI("indoor_humidity", "percent", Log_FileName)

            s_DevPoint_Value_In_Log = ReadINI("dewpoint", "deg_C", Log_FileName)

            s_OutDoor_Temperature_Current_Value_In_Log = ReadINI("outdoor_temperature", "deg_C", Log_FileName)
            s_InDoor_Temperature_Current_Value_In_Log = ReadINI("indoor_temperature", "deg_C", Log_FileName)

            s_Wind_Speed_Current_Value_In_Log = ReadINI("wind_speed", "kmh", Log_FileName)
            s_Wind_Direction_Current_Value_In_Log = ReadINI("wind_direction", "deg", Log_FileName)
            s_Pressure_Absolute_Value_In_Log = ReadINI("pressure_relative", "hpa", Log_FileName)
            s_Rain_Value_In_Log = ReadINI("rain_1h", "mm", Log_FileName)

            s_Wind_Direction_Current_Value_In_Log = ReadINI("wind_direction", "deg", Log_FileName)
            s_Rain_Value_In_Log = ReadINI("rain_1h", "mm", Log_FileName)
            s_OutDoor_Temperature_Current_Value_In_Log = ReadINI("outdoor_temperature", "deg_C", Log_FileName)
            s_InDoor_Temperature_Current_Value_In_Log = ReadINI("indoor_temperature", "deg_C", Log_FileName)

        End If
    End Sub

    ''' <summary>
    ''' Keeps the configured folder and swaps in a daily name yyyy-MM-dd.txt from the clock; a
    ''' failure returns "".
    ''' </summary>
    Private Function Get_Boltwood_Log_FileName(FileName As String) As String
        '' create file name (yyyy-MM-dd.txt)
        Dim Output_FileName As String = ""
        Try
            Dim FolderName As String = My.Computer.FileSystem.GetParentPath(FileName)
            FileName = FolderName & "\" & Format(Now.Year, "0000") & "-" & Format(Now.Month, "00") & "-" & Format(Now.Day, "00") & ".txt"

            Output_FileName = FileName
        Catch ex As Exception

        End Try
        Return Output_FileName
    End Function

    ''' <summary>
    ''' Splits the whole file on LF only. Each line keeps its CR and a final newline leaves an empty
    ''' last entry; callers strip vbCr themselves.
    ''' </summary>
    Public Function Get_Long_Log_File(log_FileName As String) As List(Of String)

        Dim lines As New List(Of String)
        Dim currentLine As New List(Of String)

        Dim string_data = My.Computer.FileSystem.ReadAllText(log_FileName)
        Dim string_lines() As String = string_data.Split(New Char() {vbLf})
        For Each line In string_lines
            lines.Add(line)
        Next

        Return lines
    End Function


    ''' <summary>
    ''' Scans from the end for the newest line whose third and fourth space-separated tokens equal
    ''' the two markers. Shorter lines throw inside the loop and are skipped. With no match the loop
    ''' finishes on lines(0), and that first line is returned; an empty list returns "".
    ''' </summary>
    Public Function get_last_line_type_of(lines As List(Of String), type_of_line_1 As String, type_of_line_2 As String) As String
        Dim line_found As String = ""
        Dim FileScanningIndex = lines.Count
        While FileScanningIndex > 0
            Try
                FileScanningIndex = FileScanningIndex - 1
                line_found = lines(FileScanningIndex)
                Dim list_data() As String
                list_data = line_found.Split({" "}, StringSplitOptions.RemoveEmptyEntries)
                If list_data(2) = type_of_line_1 And list_data(3) = type_of_line_2 Then
                    Return line_found
                End If
            Catch ex As Exception

            End Try
        End While
        Return line_found
    End Function

    ''' <summary>
    ''' Finds value_name's column in the header and returns the data line's token at that column.
    ''' Both lines must split into aligned columns; a name missing from the header gives -1 and the
    ''' index throws.
    ''' </summary>
    Private Function get_boltwood_value(data_line As String, header_line As String, value_name As String) As String
        Dim value As String = ""
        Dim parameter_Index = FindIndexOf(header_line, value_name, " "c)
        Dim list_data() As String
        list_data = data_line.Split({" "}, StringSplitOptions.RemoveEmptyEntries)
        value = list_data(parameter_Index)
        Return value
    End Function


    ''' <summary>
    ''' Daily-log source. It picks the newest header line (markers h D) and data line (markers M ~D)
    ''' from today's file and reads each field by its header name, so a change in column order does
    ''' not matter. The T and S columns override the mph and Celsius units set first.
    ''' </summary>
    Private Sub _Weather_Station_Boltwood_Clarity_II(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Boltwood Cloud Sensor (from current date log - eq. 2020-02-26.txt)" Then
            '''''''''''''''''''''''''''
            '''''''''''''''''''''''''''
            s_Wind_Speed_Units = TSpeed_Units.mph
            s_Temperature_Units = TDegree_Units.celsius

            '''''''''''''''''''''''''''''''
            Log_FileName = Get_Boltwood_Log_FileName(Log_FileName)


            Dim log_file As List(Of String)
            log_file = Get_Long_Log_File(Log_FileName)

            ' Count − 2 ≥ 0 needs two split entries; since Get_Long_Log_File adds an empty entry
            ' after a final newline, one real line can be enough.
            Dim lastline As Integer = log_file.Count - 2
            If lastline >= 0 Then
                Dim data_line0 As String = get_last_line_type_of(log_file, "h", "D")
                data_line0 = data_line0.Replace(vbCr, "")
                ' The header's fourth token is the marker "D", and FindIndexOf returns the first
                ' match. The column after RWOSC is therefore renamed "DD" so the day/night lookup
                ' finds that column and not the marker.
                data_line0 = data_line0.Replace("RWOSC D", "RWOSC DD")
                Dim data_line1 As String = get_last_line_type_of(log_file, "M", "~D")
                data_line1 = data_line1.Replace(vbCr, "")

                Dim seps() As Char
                ' list_data serves only the date and time tokens 0 and 1; named values go through
                ' get_boltwood_value, which always splits on spaces.
                If (ListSeparator <> "TempList") Then
                    seps = (ListSeparator)
                Else
                    seps = {" "}
                End If

                Dim list_data() As String
                list_data = data_line1.Split(seps, StringSplitOptions.RemoveEmptyEntries)

                s_Temperature_Units_In_Log = get_boltwood_value(data_line1, data_line0, "T")

                Select Case s_Temperature_Units_In_Log
                    Case "C"
                        s_Temperature_Units = TDegree_Units.celsius
                    Case "F"
                        s_Temperature_Units = TDegree_Units.farenheit
                    Case "K"
                        s_Temperature_Units = TDegree_Units.kelvin
                End Select

                s_Wind_Speed_Units_In_Log = get_boltwood_value(data_line1, data_line0, "S")

                Select Case s_Wind_Speed_Units_In_Log
                    Case "K"
                        s_Wind_Speed_Units = TSpeed_Units.kmh 'kmh
                    Case "m"
                        ' An "m" unit is stored as TSpeed_Units.unknown, the value shared with ms.
                        s_Wind_Speed_Units = TSpeed_Units.unknown
                    Case "M"
                        s_Wind_Speed_Units = TSpeed_Units.mph
                End Select

                s_Date_In_Log = list_data(0) & " " & list_data(1)
                ' Ambient temperature is filled only if nothing set it in this read. The weather
                ' read resets it to "Not Set" first, but the cloud-sensor read does not, so a
                ' weather-station value already present is kept.
                If (s_OutDoor_Temperature_Current_Value_In_Log = "Not Set") Then
                    s_OutDoor_Temperature_Current_Value_In_Log = get_boltwood_value(data_line1, data_line0, "AMB")
                End If
                s_OutDoor_Humidity_Current_Value_In_Log = get_boltwood_value(data_line1, data_line0, "HUM")
                s_DevPoint_Value_In_Log = get_boltwood_value(data_line1, data_line0, "DEW")
                s_Wind_Speed_Current_Value_In_Log = get_boltwood_value(data_line1, data_line0, "WIND")

                s_Cloud_Sensor_Status_Flag_In_Log = get_boltwood_value(data_line1, data_line0, "C")

                ' Codes 2 to 4 all count as cloudy; any unlisted code leaves the previous flag.
                Select Case s_Cloud_Sensor_Status_Flag_In_Log
                    Case "0"
                        s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
                    Case "1"
                        s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                    Case "2"
                        s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                    Case "3"
                        s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                    Case "4"
                        s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                End Select

                s_Wind_Flag_In_Log = get_boltwood_value(data_line1, data_line0, "W")

                Select Case s_Wind_Flag_In_Log
                    Case "0"
                        s_Wind_Flag = TWindSensorStatus.stUnknown
                    Case "1"
                        s_Wind_Flag = TWindSensorStatus.stNoWind
                    Case "2"
                        s_Wind_Flag = TWindSensorStatus.stWindy
                    Case "3"
                        s_Wind_Flag = TWindSensorStatus.stHiWind
                End Select

                s_Rain_Sensor_Status_Flag_In_Log = get_boltwood_value(data_line1, data_line0, "R")
                Select Case s_Rain_Sensor_Status_Flag_In_Log
                    Case "0"
                        s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
                    Case "1"
                        s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    Case "2"
                        s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                    Case "3"
                        s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                End Select

                ' Day/night codes: 1 is night, 2 and 3 are day, and others leave the flag as it
                ' was.
                s_Day_Night_Flag_In_Log = get_boltwood_value(data_line1, data_line0, "DD")

                Select Case s_Day_Night_Flag_In_Log
                    Case "0"
                        s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
                    Case "1"
                        s_Day_Night_Flag = TDayNightSensorStatus.stNight
                    Case "2"
                        s_Day_Night_Flag = TDayNightSensorStatus.stDay
                    Case "3"
                        s_Day_Night_Flag = TDayNightSensorStatus.stDay
                End Select

                s_Relay_State_Flag_In_Log = get_boltwood_value(data_line1, data_line0, "c")

                ' Code 0 is Opened and 1 is Closed; other codes keep the previous relay state.
                Select Case s_Relay_State_Flag_In_Log
                    Case "0"
                        s_Relay_State_Flag = TRelayStateStatus.Opened
                    Case "1"
                        s_Relay_State_Flag = TRelayStateStatus.Closed
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Single-line source: the first line of the file holds every value at a fixed token position.
    ''' Units are at 2 and 3, date and time at 0 and 1, temperature at 5, wind at 7, humidity at 8,
    ''' dew point at 9 and flag codes at 15 to 19. A line with fewer tokens throws at the first
    ''' missing index, leaving the remaining fields from the previous read.
    ''' </summary>
    Private Sub _Weather_Station_Boltwood(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Boltwood Cloud Sensor (Single Line - New Format)" Then
            '''''''''''''''''''''''''''
            '''''''''''''''''''''''''''
            s_Wind_Speed_Units = TSpeed_Units.mph
            s_Temperature_Units = TDegree_Units.celsius

            Dim Seps() As Char
            If (ListSeparator <> "TempList") Then
                Seps = (ListSeparator)
            Else
                Seps = {" "}
            End If
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)

            Dim data As String = log_file(0)
            Dim list_data() As String
            list_data = data.Split(Seps, StringSplitOptions.RemoveEmptyEntries)

            ' The temperature letter is upper-cased, but the wind letter is compared as is,
            ' because "m" and "M" select different units.
            s_Temperature_Units_In_Log = list_data(2).ToUpper
            Select Case s_Temperature_Units_In_Log
                Case "C"
                    s_Temperature_Units = TDegree_Units.celsius ' Celsius
                Case "F"
                    s_Temperature_Units = TDegree_Units.farenheit ' F
                Case "K"
                    s_Temperature_Units = TDegree_Units.kelvin
            End Select

            s_Wind_Speed_Units_In_Log = list_data(3)
            Select Case s_Wind_Speed_Units_In_Log
                Case "K"
                    s_Wind_Speed_Units = TSpeed_Units.kmh 'kmh
                Case "m"
                    s_Wind_Speed_Units = TSpeed_Units.unknown
                Case "M"
                    s_Wind_Speed_Units = TSpeed_Units.mph
            End Select
            s_Date_In_Log = list_data(0) & " " & list_data(1)

            If (s_OutDoor_Temperature_Current_Value_In_Log = "Not Set") Then
                s_OutDoor_Temperature_Current_Value_In_Log = list_data(5)
            End If
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(8)
            s_DevPoint_Value_In_Log = list_data(9)
            s_Wind_Speed_Current_Value_In_Log = list_data(7)

            s_Cloud_Sensor_Status_Flag_In_Log = list_data(15)

            Select Case s_Cloud_Sensor_Status_Flag_In_Log
                Case "0"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
                Case "1"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case "2"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case "3"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
            End Select

            s_Wind_Flag_In_Log = list_data(16)

            Select Case s_Wind_Flag_In_Log
                Case "0"
                    s_Wind_Flag = TWindSensorStatus.stUnknown
                Case "1"
                    s_Wind_Flag = TWindSensorStatus.stNoWind
                Case "2"
                    s_Wind_Flag = TWindSensorStatus.stWindy
                Case "3"
                    s_Wind_Flag = TWindSensorStatus.stHiWind
            End Select

            s_Rain_Sensor_Status_Flag_In_Log = list_data(17)
            Select Case s_Rain_Sensor_Status_Flag_In_Log
                Case "0"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
                Case "1"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case "2"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case "3"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
            End Select

            s_Day_Night_Flag_In_Log = list_data(18)

            Select Case s_Day_Night_Flag_In_Log
                Case "0"
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
                Case "1"
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case "2"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case "3"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
            End Select
            ''''''''''''''''''''''''''''
            s_Relay_State_Flag_In_Log = list_data(19)

            Select Case s_Relay_State_Flag_In_Log
                Case "0"
                    s_Relay_State_Flag = TRelayStateStatus.Opened
                Case "1"
                    s_Relay_State_Flag = TRelayStateStatus.Closed
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Header-plus-data source. The first line names the columns, Get_Log_LastLine supplies the
    ''' values, and each value is fetched through FindIndexOf by column name. The header (split on
    ''' commas and quotes) and the normalised data line must therefore split into the same number of
    ''' fields.
    ''' </summary>
    Private Sub AAG_Cloud_Watcher_Log_Translate(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "AAG CloudWatcher" Then
            Dim ListSep(1) As String
            Dim LOG_FirstLine As String = ""
            Dim LOG_LastLine As String = ""
            Dim log_file As List(Of String)


            ' log file
            ListSep = {";", CStr(Chr(39))}

            log_file = Get_Log_File(Log_FileName)


            LOG_FirstLine = Get_Log_First_Line(log_file)
            LOG_LastLine = Get_Log_LastLine(log_file)
            ' Normalises the data line so that empty quoted fields keep their place. Spaces are
            ' removed, double quotes become single, "','" becomes "';'" and an empty '' becomes
            ' '-'. For "A","B","","C" this gives 'A';'B';'-';'C', which the split turns into A, B,
            ' -, C to line up with four header names.
            LOG_LastLine = LOG_LastLine.Replace(" ", "")
            LOG_LastLine = LOG_LastLine.Replace("""", "'")
            LOG_LastLine = LOG_LastLine.Replace("','", "';'")
            LOG_LastLine = LOG_LastLine.Replace("''", "'-'")
            Dim Items() As String = LOG_LastLine.Split(ListSep, StringSplitOptions.RemoveEmptyEntries)
            '

            s_Wind_Speed_Units = TSpeed_Units.kmh

            s_Temperature_Units = TDegree_Units.celsius

            Dim strDate As String = Items(FindIndexOf(LOG_FirstLine, "Date", ","))
            Dim strTime As String = Items(FindIndexOf(LOG_FirstLine, "Time", ","))
            s_Date_In_Log = strDate & " " & strTime

            If (s_OutDoor_Temperature_Current_Value_In_Log = "Not Set") Then
                s_OutDoor_Temperature_Current_Value_In_Log = Items(FindIndexOf(LOG_FirstLine, "Ambient Temperature", ","))
            End If

            ' Humidity is read only when the header has an RH Value column, and its percent sign
            ' is removed.
            Dim index As Integer = FindIndexOf(LOG_FirstLine, "RH Value", ",")
            If index >= 0 Then
                s_OutDoor_Humidity_Current_Value_In_Log = Replace(Items(FindIndexOf(LOG_FirstLine, "RH Value", ",")), "%", "")
            End If

            s_Wind_Speed_Current_Value_In_Log = Items(FindIndexOf(LOG_FirstLine, "Wind Value", ","))
            s_Relay_State_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Switch Status", ","))

            ' Only the first letter of the switch text matters: C is Closed, O is Opened, and
            ' anything else keeps the previous state.
            Dim RelayState_Txt As String = s_Relay_State_Flag_In_Log.Substring(0, 1).ToUpper

            Select Case RelayState_Txt
                Case "C"
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case "O"
                    s_Relay_State_Flag = TRelayStateStatus.Opened
            End Select

            s_Cloud_Sensor_Status_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Cloud Condition", ","))
            ' The text is upper-cased. Anything other than the three words gives stUnknown, so
            ' this reader always overwrites the cloud flag.
            Select Case s_Cloud_Sensor_Status_Flag_In_Log.ToUpper

                Case "CLEAR"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case "CLOUDY"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case "OVERCAST"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
            End Select

            s_Day_Night_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Brightness Condition", ","))
            ' Data spaces were removed during normalisation, so two-word values arrive joined,
            ' which is why the case reads VERYLIGHT.
            Select Case s_Day_Night_Flag_In_Log.Replace(" ", "").ToUpper
                Case "DARK"
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case "LIGHT"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case "VERYLIGHT"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
            End Select


            ' DRY means no rain; WET, RAINING and RAIN all count as raining; any other text gives
            ' stUnknown.
            s_Rain_Sensor_Status_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Rain Condition", ","))
            ' Dry and wet must be reverted with Boltwood log from CWA 1.0.3 
            Select Case s_Rain_Sensor_Status_Flag_In_Log.ToUpper
                Case "DRY"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case "WET"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case "RAINING"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case "RAIN"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case Else
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as AAG_Cloud_Watcher_Log_Translate, plus relative pressure and a dew point
    ''' computed by Dew_Point from the ambient temperature and humidity texts. Both extra steps
    ''' share one Try, so a header without a pressure column leaves pressure and dew point
    ''' unchanged.
    ''' </summary>
    Private Sub AAG_Solo_Log_Translate(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "AAG Solo" Then
            Dim ListSep(1) As String
            Dim LOG_FirstLine As String = ""
            Dim LOG_LastLine As String = ""
            Dim log_file As List(Of String)


            ' log file
            ListSep = {";", CStr(Chr(39))}

            log_file = Get_Log_File(Log_FileName)


            LOG_FirstLine = Get_Log_First_Line(log_file)
            LOG_LastLine = Get_Log_LastLine(log_file)
            LOG_LastLine = LOG_LastLine.Replace(" ", "")
            LOG_LastLine = LOG_LastLine.Replace("""", "'")
            LOG_LastLine = LOG_LastLine.Replace("','", "';'")
            LOG_LastLine = LOG_LastLine.Replace("''", "'-'")
            Dim Items() As String = LOG_LastLine.Split(ListSep, StringSplitOptions.RemoveEmptyEntries)
            '

            s_Wind_Speed_Units = TSpeed_Units.kmh

            s_Temperature_Units = TDegree_Units.celsius

            Dim strDate As String = Items(FindIndexOf(LOG_FirstLine, "Date", ","))
            Dim strTime As String = Items(FindIndexOf(LOG_FirstLine, "Time", ","))
            s_Date_In_Log = strDate & " " & strTime

            If (s_OutDoor_Temperature_Current_Value_In_Log = "Not Set") Then
                s_OutDoor_Temperature_Current_Value_In_Log = Items(FindIndexOf(LOG_FirstLine, "Ambient Temperature", ","))
            End If

            Dim index As Integer = FindIndexOf(LOG_FirstLine, "RH Value", ",")
            If index >= 0 Then
                s_OutDoor_Humidity_Current_Value_In_Log = Replace(Items(FindIndexOf(LOG_FirstLine, "RH Value", ",")), "%", "")
            End If

            s_Wind_Speed_Current_Value_In_Log = Items(FindIndexOf(LOG_FirstLine, "Wind Value", ","))
            Try
                s_Pressure_Absolute_Value_In_Log = Items(FindIndexOf(LOG_FirstLine, "Rel. pressure", ","))

                ' Dew_Point returns a Double that is stored back as text here and parsed again by
                ' Regional_Format_Convert.
                s_DevPoint_Value_In_Log = Dew_Point(s_OutDoor_Temperature_Current_Value_In_Log, s_OutDoor_Humidity_Current_Value_In_Log)
            Catch ex As Exception

            End Try
            s_Relay_State_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Switch Status", ","))

            Dim RelayState_Txt As String = s_Relay_State_Flag_In_Log.Substring(0, 1).ToUpper

            Select Case RelayState_Txt
                Case "C"
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case "O"
                    s_Relay_State_Flag = TRelayStateStatus.Opened
            End Select

            s_Cloud_Sensor_Status_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Cloud Condition", ","))
            Select Case s_Cloud_Sensor_Status_Flag_In_Log.ToUpper
                Case "CLEAR"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case "CLOUDY"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case "OVERCAST"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
            End Select

            s_Day_Night_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Brightness Condition", ","))
            Select Case s_Day_Night_Flag_In_Log.Replace(" ", "").ToUpper
                Case "DARK"
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case "LIGHT"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case "VERYLIGHT"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
            End Select


            s_Rain_Sensor_Status_Flag_In_Log = Items(FindIndexOf(LOG_FirstLine, "Rain Condition", ","))
            ' Dry and wet must be reverted with Boltwood log from CWA 1.0.3 
            Select Case s_Rain_Sensor_Status_Flag_In_Log.ToUpper
                Case "DRY"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case "WET"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case "RAINING"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case "RAIN"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case Else
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
            End Select
        End If
    End Sub
    Private Sub _Weather_Station_AAG_Cloud_Sensor(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "AAG CloudWatcher" Then

            ' Forwards to the translator, which repeats the type check before doing any work.
            AAG_Cloud_Watcher_Log_Translate(Station_Type, Log_FileName, s_Date_In_Log, ListSeparator)
        End If
    End Sub

    Private Sub _Weather_Station_AAG_Solo(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "AAG Solo" Then

            ' Forwards to the translator, which repeats the type check.
            AAG_Solo_Log_Translate(Station_Type, Log_FileName, s_Date_In_Log, ListSeparator)
        End If
    End Sub

    ''' <summary>
    ''' Fixed-position source read from the data line of Get_Log_LastLine. Date and time come from
    ''' tokens 0 to 5, speed, gust and direction from 6 to 8, humidities from 9 and 10, temperatures
    ''' from 11 and 12, dew point from 13, pressure from 16 and rain from 21. Units are fixed to mph
    ''' and Fahrenheit and converted later.
    ''' </summary>
    Private Sub _Wather_Station_Davis_Vantage_Pro(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Davis Vantage Pro" Then

            Dim seps() As Char
            ' A configured separator string converts to a Char array, so each of its characters
            ' separates fields. Otherwise space, semicolon and tab are used.
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)
            data = Get_Log_LastLine(log_file)

            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units = TSpeed_Units.mph
            s_Temperature_Units = TDegree_Units.farenheit ' F

            ' The six tokens are joined as a/b/c d:e:f in the order the log holds them.
            s_Date_In_Log = list_data(0) & "/" & list_data(1) & "/" & list_data(2) & " " & list_data(3) & ":" & list_data(4) & ":" & list_data(5)
            s_Wind_Speed_Current_Value_In_Log = list_data(6)
            s_Wind_SpeedGust_Current_Value_In_Log = list_data(7)
            s_Wind_Direction_Current_Value_In_Log = list_data(8)
            s_InDoor_Humidity_Current_Value_In_Log = list_data(9)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(10)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(11)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(12)
            s_DevPoint_Value_In_Log = list_data(13)

            s_Pressure_Absolute_Value_In_Log = list_data(16)
            s_Rain_Value_In_Log = list_data(21)
        End If
    End Sub
    '
    Private Sub _Weather_Station_Sirene(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        ' Web source: the configured path is a URL downloaded to weather_data.dat in the
        ' application folder, replacing the previous copy. Download and file errors are not caught
        ' here and reach the calling read's Try.
        If Station_Type = "Sirene" Then

            ' assume log file is on web and not on weather software computer
            ' so it needs to read the file on the web!

            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If

            ' Create the link and destination file name
            Dim fileUrl As String = Log_FileName
            ' This will be the name and location of the file on your hard disk
            Dim destinationFile As String = My.Application.Info.DirectoryPath & "\weather_data.dat"

            ' Create the webclient and download the file to the application folder
            Dim myWebClient As New System.Net.WebClient
            myWebClient.DownloadFile(fileUrl, destinationFile)
            ' end read file from web !!!

            Dim myFileLen = My.Computer.FileSystem.GetFileInfo(destinationFile).Length

            Dim readStr As StreamReader = New StreamReader(destinationFile)

            'Read all file content to GbgData string
            Dim CumuLusData As String = ""

            ' Reads every line but keeps only the final one read.
            While readStr.Peek <> -1
                CumuLusData = readStr.ReadLine()
            End While
            readStr.Close()

            Dim LastLineArray() As String

            LastLineArray = CumuLusData.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius 'Celsius

            s_Date_In_Log = LastLineArray(0) & " " & LastLineArray(1) & ":00"
            s_OutDoor_Temperature_Current_Value_In_Log = LastLineArray(2)
            s_OutDoor_Humidity_Current_Value_In_Log = LastLineArray(3)
            s_Pressure_Absolute_Value_In_Log = LastLineArray(4)
            s_Wind_Speed_Current_Value_In_Log = LastLineArray(5)
            s_Wind_Direction_Current_Value_In_Log = LastLineArray(6)
            s_Rain_Value_In_Log = LastLineArray(7)
            ' Only the exact text "0" means no rain; any other text, "0.0" included, sets raining.
            Select Case s_Rain_Value_In_Log
                Case "0"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
        End If
' Target of the GoTo, skipping the raining assignment.
out1:
    End Sub

    ''' <summary>
    ''' Fixed-position source using the last data line. Date and time come from tokens 1 to 6,
    ''' values from 7 onward, dew point from 31, rain from 17 and a cloud level from 18. Units are
    ''' mph and Fahrenheit.
    ''' </summary>
    Private Sub _Weather_Station_Virtual_Weather_Station(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "Virtual Weather Station" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab, ","}
            End If
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)

            Dim data As String = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units = TSpeed_Units.mph
            s_Temperature_Units = TDegree_Units.farenheit

            'Date	dd/mm/yy
            'Time	HH:mm:ss
            'Current Wind Speed	xxx
            'Gust	xxx
            'Current Wind Direction	N|S|E|W|Any other compass point
            'Outdoor Humidity	xxx
            'Indoor Humidity	xxx
            'Temp outdoor	xxx
            'Temp Indoor	xxx
            'Pressure	xxx

            s_Date_In_Log = list_data(1) & "/" & list_data(2) & "/" & list_data(3) & " " & list_data(4) & ":" & list_data(5) & ":" & list_data(6)
            s_Wind_Speed_Current_Value_In_Log = list_data(7)
            s_Wind_Direction_Current_Value_In_Log = list_data(9)
            s_InDoor_Humidity_Current_Value_In_Log = list_data(10)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(11)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(12)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(13)
            s_Pressure_Absolute_Value_In_Log = list_data(14)
            s_DevPoint_Value_In_Log = list_data(31)

            s_Rain_Value_In_Log = list_data(17)

            ' The exact text "0" means no rain; any other text falls through to raining.
            Select Case s_Rain_Value_In_Log
                Case "0"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select

            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining

out1:
            s_Cloud_Sensor_Status_Flag_In_Log = list_data(18)
            ' The cloud level is parsed and rounded to Integer: 0 and 1 are clear, 2 and above
            ' cloudy.
            Select Case CInt(My_CDbl(s_Cloud_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 0, 1
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case >= 2
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case <= 5
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case >= 6
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
            End Select

        End If
    End Sub
    '
    Private Sub _Weather_Station_Sentinel(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        ' Sentinel Weather Station
        If Station_Type = "Sentinel Weather Station" Then

            ' Key = value source. The whole file is read as ASCII text, and each field is found by
            ' its key through ReadKeyValue. FileShare.ReadWrite allows the open while another
            ' process holds the file open for writing. The wind speed field takes the gust key,
            ' and the sky-quality text is set here for Read_SqmStatus to parse.
            Dim myFileLen = My.Computer.FileSystem.GetFileInfo(Log_FileName).Length

            'Read file to binary data
            Dim readStreem As FileStream = New FileStream(Log_FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim fileBytes(0 To myFileLen) As Byte
            readStreem.Read(fileBytes, 0, myFileLen + 1)
            readStreem.Dispose()

            'Convert ibytes to string and lines in list of string
            Dim BinData As String = System.Text.Encoding.ASCII.GetString(fileBytes)

            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius 'Celsius

            Dim LastLineArray() As String
            Dim CumuLusData As String = BinData
            '
            '  Date is Local date format, Not UTC
            s_Date_In_Log = ReadKeyValue(CumuLusData, "DateYear") & "/" & ReadKeyValue(CumuLusData, "DateMonth") & "/" & ReadKeyValue(CumuLusData, "DateDay") & " " & ReadKeyValue(CumuLusData, "DateHour") & ":" & ReadKeyValue(CumuLusData, "DateMin") & ":" & ReadKeyValue(CumuLusData, "DateSec")

            s_Wind_Direction_Current_Value_In_Log = ReadKeyValue(CumuLusData, "WinDirection")
            s_Wind_Speed_Current_Value_In_Log = ReadKeyValue(CumuLusData, "WindSpeedGust")

            s_OutDoor_Humidity_Current_Value_In_Log = ReadKeyValue(CumuLusData, "Humidity")
            s_OutDoor_Temperature_Current_Value_In_Log = ReadKeyValue(CumuLusData, "TempExt")
            s_DevPoint_Value_In_Log = ReadKeyValue(CumuLusData, "DewPoint")
            Dim RainString As String = ReadKeyValue(CumuLusData, "RainFall")

            s_Rain_Sensor_Status_Flag_In_Log = RainString

            s_SQM_Value_In_log = ReadKeyValue(CumuLusData, "LighLevel (Mag/")

            ' Only the exact texts "No" and "Yes" give a definite rain flag; anything else is
            ' unknown.
            Select Case s_Rain_Sensor_Status_Flag_In_Log
                Case "No"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case "Yes"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case Else
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
            End Select

        End If
    End Sub



    ''' <summary>
    ''' Whole-file source: the entire file content is split, so token indices count from the start
    ''' of the file. Units come from tokens 13 and 14 and override the km/h and Celsius defaults
    ''' only for the texts tested.
    ''' </summary>
    Private Sub _Weather_Station_Cumulus(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Cumulus" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab, ","}
            End If
            '_________________________
            Dim myFileLen = My.Computer.FileSystem.GetFileInfo(Log_FileName).Length

            'Read file to binary data
            Dim readStreem As FileStream = New FileStream(Log_FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim fileBytes(0 To myFileLen) As Byte
            readStreem.Read(fileBytes, 0, myFileLen + 1)
            readStreem.Dispose()

            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius 'Celsius

            'Convert ibytes to string and lines in list of string
            Dim BinData As String = System.Text.Encoding.ASCII.GetString(fileBytes)

            ' The byte buffer holds one byte more than the file, and that last byte is zero.
            Dim LastLineArray() As String = BinData.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units_In_Log = LastLineArray(13)
            s_Temperature_Units_In_Log = LastLineArray(14)

            If (s_Wind_Speed_Units_In_Log = "mph") Then
                s_Wind_Speed_Units = TSpeed_Units.mph
            End If
            If (s_Wind_Speed_Units_In_Log = "kmh") Then
                s_Wind_Speed_Units = TSpeed_Units.kmh
            End If

            If (s_Temperature_Units_In_Log = "C") Then
                s_Temperature_Units = TDegree_Units.celsius
            End If
            If (s_Temperature_Units_In_Log = "K") Then
                s_Temperature_Units = TDegree_Units.kelvin
            End If
            If (s_Temperature_Units_In_Log = "F") Then
                s_Temperature_Units = TDegree_Units.farenheit
            End If

            s_Date_In_Log = LastLineArray(0) & " " & LastLineArray(1)
            s_Wind_Speed_Current_Value_In_Log = LastLineArray(5)
            s_Wind_Direction_Current_Value_In_Log = LastLineArray(7)
            s_InDoor_Humidity_Current_Value_In_Log = LastLineArray(23)
            s_OutDoor_Humidity_Current_Value_In_Log = LastLineArray(3)
            s_InDoor_Temperature_Current_Value_In_Log = LastLineArray(22)
            s_OutDoor_Temperature_Current_Value_In_Log = LastLineArray(2)
            s_Pressure_Absolute_Value_In_Log = LastLineArray(10)
            s_DevPoint_Value_In_Log = LastLineArray(4)

            s_Rain_Value_In_Log = LastLineArray(8)

            ' The exact text "0" means no rain; any other text sets raining.
            Select Case s_Rain_Value_In_Log
                Case "0"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:
            'Daytime,"Daynight" ,Integer, "0=night, 1=daytime")
            s_Day_Night_Flag_In_Log = LastLineArray(49)
            ' Token 49 is parsed and rounded: 0 is night, 1 is day, and other values are unknown.
            Select Case CInt(My_CDbl(s_Day_Night_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case 1
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown

            End Select
        End If
    End Sub

    ''' <summary>
    ''' HTTP source: the configured path is fetched with a GET, and the response body is split like
    ''' a file. A failed request is swallowed and leaves an empty body whose split has no tokens, so
    ''' the first index throws into the calling read's Try.
    ''' </summary>
    Private Sub _Weather_Station_MeteoBridge_RealTime_Txt(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "MeteoBridge (RealTime.txt)" Then
            Dim responseString As String = ""
            Try
                Dim sURL As String
                sURL = Log_FileName

                Dim wrGETURL As HttpWebRequest
                wrGETURL = WebRequest.Create(sURL)

                wrGETURL.Method = WebRequestMethods.Http.Get '"GET"

                Dim objResponse As HttpWebResponse = wrGETURL.GetResponse
                Dim str As New IO.StreamReader(objResponse.GetResponseStream)
                responseString = str.ReadToEnd
                str.Close() : objResponse.Close()
            Catch ex As Exception

            End Try

            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab, ","}
            End If
            Dim LastLineArray() As String

            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius '°C

            LastLineArray = responseString.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            s_Wind_Speed_Units_In_Log = LastLineArray(13)
            s_Temperature_Units_In_Log = LastLineArray(14)

            ' Temperature letters C, K and F are recognised; other texts keep Celsius.
            If (s_Temperature_Units_In_Log = "C") Then
                s_Temperature_Units = TDegree_Units.celsius
            End If
            If (s_Temperature_Units_In_Log = "K") Then
                s_Temperature_Units = TDegree_Units.kelvin
            End If
            If (s_Temperature_Units_In_Log = "F") Then
                s_Temperature_Units = TDegree_Units.farenheit
            End If

            ' Only the texts "mp/h" and "km/h" are recognised; anything else keeps km/h.
            If (s_Wind_Speed_Units_In_Log = "mp/h") Then
                s_Wind_Speed_Units = TSpeed_Units.mph
            End If

            If (s_Wind_Speed_Units_In_Log = "km/h") Then
                s_Wind_Speed_Units = TSpeed_Units.kmh
            End If

            s_Date_In_Log = LastLineArray(0) & " " & LastLineArray(1)
            s_Wind_Speed_Current_Value_In_Log = LastLineArray(5)
            s_Wind_SpeedGust_Current_Value_In_Log = LastLineArray(6)
            s_Wind_Direction_Current_Value_In_Log = LastLineArray(7)
            s_OutDoor_Humidity_Current_Value_In_Log = LastLineArray(3)
            s_OutDoor_Temperature_Current_Value_In_Log = LastLineArray(2)
            s_Pressure_Absolute_Value_In_Log = LastLineArray(10)
            s_DevPoint_Value_In_Log = LastLineArray(4)

            ' The exact text "0" means no rain; anything else sets raining.
            s_Rain_Value_In_Log = LastLineArray(8)

            Select Case s_Rain_Value_In_Log
                Case "0"
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select

            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining

out1:

        End If
    End Sub

    ''' <summary>
    ''' Outdoor values come from the last data line of the configured log, and indoor values from
    ''' indoorlogcsv.csv in the same folder. The date is joined from tokens 2/1/0 in that order,
    ''' followed by hour and minute.
    ''' </summary>
    Private Sub _Weater_Station_Weather_Display(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Weather Display" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab, ","}
            End If
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)

            Dim data As String = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units = TSpeed_Units.mph
            s_Temperature_Units = TDegree_Units.celsius 'Celsius

            s_Date_In_Log = list_data(2) & "/" & list_data(1) & "/" & list_data(0) & " " & list_data(3) & ":" & list_data(4)
            s_Wind_Speed_Current_Value_In_Log = list_data(9)
            s_Wind_Direction_Current_Value_In_Log = list_data(11)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(6)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(5)
            s_Pressure_Absolute_Value_In_Log = list_data(8)
            s_DevPoint_Value_In_Log = list_data(7)
            s_Rain_Value_In_Log = list_data(12)
            ' indoor file for indoor values
            Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(Log_FileName)
            ' Log_FileName is ByVal, so replacing it here affects only this call.
            Log_FileName = ParentPath + "\" + "indoorlogcsv.csv"
            log_file = Get_Log_File(Log_FileName)

            data = Get_Log_LastLine(log_file)
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            s_InDoor_Humidity_Current_Value_In_Log = list_data(6)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(5)

            ' The rain amount is rounded to Integer before the test. Amounts below 0.5 count as no
            ' rain, and so does 0.5, because CInt rounds half to even.
            Select Case CInt(My_CDbl(s_Rain_Value_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:

        End If
    End Sub

    ''' <summary>
    ''' Reads today's file chosen by Get_EMA_Log_FileName and takes its fields by position. Rain,
    ''' cloud, day/night and relay are classified from parsed and rounded numeric fields.
    ''' </summary>
    Private Sub _Weather_Station_EMA(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "EMA" Then
            Dim Output_String_Array() As String
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            Dim Log_FileName_EMA = Get_EMA_Log_FileName(Log_FileName)
            log_file = Get_Log_File(Log_FileName_EMA)
            data = Get_Log_LastLine(log_file)

            Output_String_Array = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)

            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius 'Celsius

            s_Date_In_Log = Output_String_Array(0) & " " & Output_String_Array(1)

            s_Wind_Speed_Current_Value_In_Log = Output_String_Array(14)
            s_Wind_Direction_Current_Value_In_Log = Output_String_Array(16)

            s_OutDoor_Humidity_Current_Value_In_Log = Output_String_Array(11)
            s_OutDoor_Temperature_Current_Value_In_Log = Output_String_Array(10)

            s_Pressure_Absolute_Value_In_Log = Output_String_Array(4)

            s_DevPoint_Value_In_Log = Output_String_Array(12)
            s_Rain_Value_In_Log = Output_String_Array(2)

            ' Rounded rain 0 to 19 is no rain and 20 to 99 raining; negative values and 100 or
            ' more give unknown.
            Select Case CInt(My_CDbl(s_Rain_Value_In_Log, "TempDecimal", "TempGroup"))
                Case 0 To 19
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    'this is a summation till midnight, but value is read few times a day
                    'in realt1me log no sense.
                Case 20 To 99
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case Else
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
            End Select

            ' The day/night field is parsed, stored as text and parsed again. 0 is night, positive
            ' is day, and negative is unknown.
            s_Day_Night_Flag_In_Log = My_CDbl(Output_String_Array(8), "TempDecimal", "TempGroup")
            Select Case CInt(My_CDbl(s_Day_Night_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case > 0
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
            End Select

            s_Cloud_Sensor_Status_Flag_In_Log = Output_String_Array(3)

            ' Rounded cloud value 0 to 29 is clear and 30 to 99 cloudy; outside that range it is
            ' unknown.
            Select Case CInt(My_CDbl(s_Cloud_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 0 To 29
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case 30 To 99
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
            End Select

            ' Field 18 may be absent. The Try stops a short line from aborting the read, and the
            ' relay state stays as it was.
            Try
                s_Relay_State_Flag_In_Log = Output_String_Array(18)
                Select Case CInt(My_CDbl(s_Relay_State_Flag_In_Log, "TempDecimal", "TempGroup"))
                    Case 0
                        s_Relay_State_Flag = TRelayStateStatus.Opened
                    Case 1
                        s_Relay_State_Flag = TRelayStateStatus.Closed
                    Case Else
                        s_Relay_State_Flag = TRelayStateStatus.unknown
                End Select
            Catch ex As Exception
                'do nothing
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Fixed-position source in which wind direction arrives as compass text. Temperature is at 3,
    ''' dew point at 4, humidity at 5, pressure at 16, rain at 17, and indoor values at 27 and 28.
    ''' </summary>
    Private Sub _Weather_Station_Davis_Ventage_Vue_WeatherLink(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Davis Ventage Vue (WeatherLink)" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)
            data = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius ' celsius
            s_Date_In_Log = list_data(0) & " " & list_data(1)
            s_Wind_Speed_Current_Value_In_Log = list_data(7)

            ' Compass text is replaced by its bearing, 22.5° per point clockwise from N = 0, so
            ' "SSW" becomes 202.5. Text that is not one of the sixteen points is left for My_CDbl
            ' as it stands.
            s_Wind_Direction_Current_Value_In_Log = list_data(8).ToString.Trim

            '	N = 0
            '	NE = 45
            '	E = 90
            '	SE = 135
            '	S = 180
            '	SW = 225
            ' W = 270
            'NW = 315

            Select Case s_Wind_Direction_Current_Value_In_Log
                Case "N"
                    s_Wind_Direction_Current_Value_In_Log = 0
                Case "NE"
                    s_Wind_Direction_Current_Value_In_Log = 45
                Case "E"
                    s_Wind_Direction_Current_Value_In_Log = 90
                Case "SE"
                    s_Wind_Direction_Current_Value_In_Log = 135
                Case "S"
                    s_Wind_Direction_Current_Value_In_Log = 180
                Case "SW"
                    s_Wind_Direction_Current_Value_In_Log = 225
                Case "W"
                    s_Wind_Direction_Current_Value_In_Log = 270
                Case "NW"
                    s_Wind_Direction_Current_Value_In_Log = 315
                Case "NNE"
                    s_Wind_Direction_Current_Value_In_Log = 22.5
                Case "ENE"
                    s_Wind_Direction_Current_Value_In_Log = 67.5
                Case "ESE"
                    s_Wind_Direction_Current_Value_In_Log = 112.5
                Case "SSE"
                    s_Wind_Direction_Current_Value_In_Log = 157.5
                Case "WSW"
                    s_Wind_Direction_Current_Value_In_Log = 247.5
                Case "SSW"
                    s_Wind_Direction_Current_Value_In_Log = 202.5
                Case "NNW"
                    s_Wind_Direction_Current_Value_In_Log = 337.5
                Case "WNW"
                    s_Wind_Direction_Current_Value_In_Log = 292.5

            End Select

            s_InDoor_Humidity_Current_Value_In_Log = list_data(28)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(5)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(27)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(3)
            s_Pressure_Absolute_Value_In_Log = list_data(16)
            s_DevPoint_Value_In_Log = list_data(4)
            s_Rain_Value_In_Log = list_data(17)
            ' Rounded rain 0 means no rain; any other value sets raining.
            Select Case CInt(My_CDbl(s_Rain_Value_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:

        End If
    End Sub

    ''' <summary>
    ''' Fixed-position source with metres-per-second wind, stored as unknown (the same value as ms),
    ''' and Celsius temperatures.
    ''' </summary>
    Private Sub _Weather_Station_EasyWeather_v6_2(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "EasyWeather v6.2" Then
            '''''''''''''''''''''''''
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", ",", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)
            data = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            s_Wind_Speed_Units = TSpeed_Units.unknown 'ms
            s_Temperature_Units = TDegree_Units.celsius

            s_Date_In_Log = list_data(3) & " " & list_data(4)
            s_Wind_Speed_Current_Value_In_Log = list_data(16)
            ' The direction field is multiplied by 22.5 and stored as text, so 4 becomes 90
            ' degrees.
            s_Wind_Direction_Current_Value_In_Log = My_CDbl(list_data(18), "TempDecimal", "TempGroup") * 22.5
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(8)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(9)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(7)
            s_InDoor_Humidity_Current_Value_In_Log = list_data(6)
            s_Pressure_Absolute_Value_In_Log = list_data(12)
            s_DevPoint_Value_In_Log = list_data(10)
            s_Rain_Value_In_Log = list_data(27)
        End If
    End Sub

    ''' <summary>
    ''' Reads every value from a newly created and connected ASCOM simulator ObservingConditions
    ''' object. The indoor temperature is copied from the outdoor one, and the timestamp is the
    ''' current clock.
    ''' </summary>
    Private Sub _Weather_Station_ASCOM_OCH(Station_Type As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "ASCOM Observing Condition Hub" Then
            Dim ocAscom As ASCOM.Simulator.ObservingConditions

            ocAscom = New ASCOM.Simulator.ObservingConditions
            ocAscom.Connected = True
            s_Wind_Speed_Units = TSpeed_Units.unknown 'ms
            s_Temperature_Units = TDegree_Units.celsius

            s_Date_In_Log = Format(Now(), "yyyy/MM/dd HH:mm:ss")

            s_Wind_Speed_Current_Value_In_Log = CType(System.Math.Round(ocAscom.WindSpeed, 2), String)
            ' Gust is rounded to a whole number, while the other values keep two decimals.
            s_Wind_SpeedGust_Current_Value_In_Log = CType(System.Math.Round(ocAscom.WindGust), String)
            s_Wind_Direction_Current_Value_In_Log = CType(System.Math.Round(ocAscom.WindDirection, 2), String)
            s_OutDoor_Humidity_Current_Value_In_Log = CType(System.Math.Round(ocAscom.Humidity, 2), String)
            s_OutDoor_Temperature_Current_Value_In_Log = CType(System.Math.Round(ocAscom.Temperature, 2), String)
            ' No indoor parameter for ASCOM system 
            s_InDoor_Temperature_Current_Value_In_Log = CType(System.Math.Round(ocAscom.Temperature, 2), String)
            s_Pressure_Absolute_Value_In_Log = CType(System.Math.Round(ocAscom.Pressure, 2), String)
            s_DevPoint_Value_In_Log = CType(System.Math.Round(ocAscom.DewPoint, 2), String)

            s_Day_Night_Flag_In_Log = CType(System.Math.Round(ocAscom.SkyBrightness, 2), String)
            ' Sky brightness rounded to Integer at or below 50 counts as night, above 50 as day.
            If CInt(My_CDbl(s_Day_Night_Flag_In_Log, "TempDecimal", "TempGroup")) <= 50 Then
                s_Day_Night_Flag = TDayNightSensorStatus.stNight
            Else
                s_Day_Night_Flag = TDayNightSensorStatus.stDay
            End If
            s_Rain_Value_In_Log = CType(System.Math.Round(ocAscom.RainRate, 2), String)

            ' The rain-rate text is compared with the number 0. A zero rate gives no rain and any
            ' other rate raining.
            Select Case s_Rain_Value_In_Log
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1
            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:

            s_Cloud_Sensor_Status_Flag_In_Log = CType(System.Math.Round(ocAscom.CloudCover, 2), String)
            Select Case CInt(My_CDbl(s_Cloud_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                ' Rounded cloud cover at or below 20 is clear and above 20 cloudy.
                Case <= 20
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case > 20
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
            End Select
            ' Stores sky quality as well, for Read_SqmStatus to parse.
            s_SQM_Value_In_log = CType(System.Math.Round(ocAscom.SkyQuality, 2), String)

            ocAscom = Nothing
        End If
    End Sub

    ''' <summary>
    ''' XML source. The reader records every element name, text node and end tag in document order,
    ''' and three fixed positions of that list are read as True/False flags. The assignments
    ''' override one another in sequence: position 2, then 8 (only when True), then 5. Position 5
    ''' therefore decides whenever it holds True or False.
    ''' </summary>
    Private Sub _Weather_Station_Tektite(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "Tektite" Then
            '''''''''''''''''''''''''''
            '''''''''''''''''''''''''''
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius

            s_Date_In_Log = Format(Now(), "yyyy/MM/dd HH:mm:ss")
            '''''''''''''''''''''''''''''''
            s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown

            Dim log_file As New List(Of String)

            Dim reader As New XmlTextReader(Log_FileName)
            ' With no resolver, the reader does not fetch external DTDs or entities referenced by
            ' the file.
            reader.XmlResolver = Nothing
            While (reader.Read())
                Select Case (reader.NodeType)
                    Case XmlNodeType.Element
                        log_file.Add(reader.Name)
                    Case XmlNodeType.Text
                        log_file.Add(reader.Value)
                    ' End tags have an empty Value, so each adds an empty entry that the fixed
                    ' positions also count.
                    Case XmlNodeType.EndElement
                        log_file.Add(reader.Value)
                End Select

            End While
            reader.Close()

            ' values of interest
            s_Cloud_Sensor_Status_Flag_In_Log = log_file(2)
            ' IsEmergencyStopped
            Select Case s_Cloud_Sensor_Status_Flag_In_Log
                Case "True"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case "False"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
            End Select

            s_Cloud_Sensor_Status_Flag_In_Log = log_file(8)
            Select Case s_Cloud_Sensor_Status_Flag_In_Log
                Case "True"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
            End Select

            ' for AAG CWA
            s_Cloud_Sensor_Status_Flag_In_Log = log_file(5)
            Select Case s_Cloud_Sensor_Status_Flag_In_Log
                Case "True"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case "False"
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same compass handling as _Weather_Station_Davis_Ventage_Vue_WeatherLink, with different
    ''' positions. Temperature is at 2, humidity at 5, pressure at 15, rain at 16, and indoor values
    ''' at 20 and 21. No dew point is read.
    ''' </summary>
    Private Sub _Weather_Station_WeatherLink(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "WeatherLink" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)
            data = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius ' celsius
            s_Date_In_Log = list_data(0) & " " & list_data(1)
            s_Wind_Speed_Current_Value_In_Log = list_data(7)

            ' Compass text becomes a bearing in 22.5° steps; other text is left as it stands.
            s_Wind_Direction_Current_Value_In_Log = list_data(8).ToString.Trim

            '	N = 0
            '	NE = 45
            '	E = 90
            '	SE = 135
            '	S = 180
            '	SW = 225
            ' W = 270
            'NW = 315

            Select Case s_Wind_Direction_Current_Value_In_Log
                Case "N"
                    s_Wind_Direction_Current_Value_In_Log = 0
                Case "NE"
                    s_Wind_Direction_Current_Value_In_Log = 45
                Case "E"
                    s_Wind_Direction_Current_Value_In_Log = 90
                Case "SE"
                    s_Wind_Direction_Current_Value_In_Log = 135
                Case "S"
                    s_Wind_Direction_Current_Value_In_Log = 180
                Case "SW"
                    s_Wind_Direction_Current_Value_In_Log = 225
                Case "W"
                    s_Wind_Direction_Current_Value_In_Log = 270
                Case "NW"
                    s_Wind_Direction_Current_Value_In_Log = 315
                Case "NNE"
                    s_Wind_Direction_Current_Value_In_Log = 22.5
                Case "ENE"
                    s_Wind_Direction_Current_Value_In_Log = 67.5
                Case "ESE"
                    s_Wind_Direction_Current_Value_In_Log = 112.5
                Case "SSE"
                    s_Wind_Direction_Current_Value_In_Log = 157.5
                Case "WSW"
                    s_Wind_Direction_Current_Value_In_Log = 247.5
                Case "SSW"
                    s_Wind_Direction_Current_Value_In_Log = 202.5
                Case "NNW"
                    s_Wind_Direction_Current_Value_In_Log = 337.5
                Case "WNW"
                    s_Wind_Direction_Current_Value_In_Log = 292.5

            End Select

            s_InDoor_Humidity_Current_Value_In_Log = list_data(21)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(5)
            s_InDoor_Temperature_Current_Value_In_Log = list_data(20)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(2)
            s_Pressure_Absolute_Value_In_Log = list_data(15)
            s_Rain_Value_In_Log = list_data(16)
            ' Rounded rain 0 means no rain; any other value sets raining.
            Select Case CInt(My_CDbl(s_Rain_Value_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:
        End If
    End Sub

    ''' <summary>
    ''' Single-line layout like _Weather_Station_Boltwood. Units are at tokens 2 and 3, and the
    ''' values and flag codes at fixed positions, taken from the data line that Get_Log_LastLine
    ''' returns.
    ''' </summary>
    Private Sub _Weather_Station_SkyAlert(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "SkyAlert" Then
            Dim seps() As Char
            If (ListSeparator <> "TempList") Then
                seps = (ListSeparator)
            Else
                seps = {" ", ";", vbTab}
            End If
            Dim data As String = ""
            Dim log_file As List(Of String)
            log_file = Get_Log_File(Log_FileName)

            data = Get_Log_LastLine(log_file)
            Dim list_data() As String
            list_data = data.Split(seps, StringSplitOptions.RemoveEmptyEntries)


            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius

            s_Temperature_Units_In_Log = list_data(2).ToUpper
            Select Case s_Temperature_Units_In_Log
                Case "C"
                    s_Temperature_Units = TDegree_Units.celsius
                Case "F"
                    s_Temperature_Units = TDegree_Units.farenheit
                Case "K"
                    s_Temperature_Units = TDegree_Units.kelvin
            End Select

            s_Wind_Speed_Units_In_Log = list_data(3)
            Select Case s_Wind_Speed_Units_In_Log
                Case "K"
                    s_Wind_Speed_Units = TSpeed_Units.kmh 'kmh
                Case "m"
                    s_Wind_Speed_Units = TSpeed_Units.unknown
                Case "M"
                    s_Wind_Speed_Units = TSpeed_Units.mph
            End Select

            s_Date_In_Log = list_data(0) & " " & list_data(1)
            s_Wind_Speed_Current_Value_In_Log = list_data(7)
            s_OutDoor_Humidity_Current_Value_In_Log = list_data(8)
            s_OutDoor_Temperature_Current_Value_In_Log = list_data(5)
            s_DevPoint_Value_In_Log = list_data(9)

            s_Rain_Sensor_Status_Flag_In_Log = list_data(17)
            s_Day_Night_Flag_In_Log = list_data(18)
            s_Cloud_Sensor_Status_Flag_In_Log = list_data(15)

            ' Rounded rain code 0 or 1 is no rain and 2 raining; others are unknown.
            Select Case CInt(My_CDbl(s_Rain_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 0, 1
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                Case 2
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                Case Else
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
            End Select

            ' Day code 1 is night, and 2 and 3 are day.
            Select Case CInt(My_CDbl(s_Day_Night_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 1
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case 2
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case 3
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
            End Select

            ' The cloud code also sets a relay state: 1 or 2 give clear and Opened, 3 gives cloudy
            ' and Closed. The relay is then read from token 19, and that value replaces the one
            ' set here.
            Select Case CInt(My_CDbl(s_Cloud_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 1, 2
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                    s_Relay_State_Flag = TRelayStateStatus.Opened
                Case 3
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
                    s_Relay_State_Flag = TRelayStateStatus.unknown

            End Select
            '
            ''''''''''''''''''''''''''''
            s_Relay_State_Flag_In_Log = list_data(19) '10/14/2018
            Select Case CInt(My_CDbl(s_Relay_State_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case 1
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case 0
                    s_Relay_State_Flag = TRelayStateStatus.Opened
                Case Else
                    s_Relay_State_Flag = TRelayStateStatus.unknown

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads no file. Cloud and rain come from card inputs, day/night from the sun's rise and set
    ''' times, and outdoor temperature from th's shutter thermometer. The timestamp is the current
    ''' clock.
    ''' </summary>
    Private Sub _Weather_Station_MiveVia(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "MiveVia Cloud Sensor" Then
            '''''''''''''''''''''''''
            '''''''''''''''''''''''''
            '9/22/2022
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius
            '''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''
            s_Date_In_Log = Format(Now(), "yyyy/MM/dd HH:mm:ss")
            ' The four cloud inputs are combined by a bitwise Or of their CheckState values
            ' (Unchecked 0, Checked 1, Indeterminate 2). Any input that is not Unchecked makes the
            ' result non-zero and sets the Cloud_Sensor input to Checked.
            Dim cloudState As CheckState = card(CardIo.TInpRole.Dome_Cloud) Or card(CardIo.TInpRole.Dome_Cloudy) Or card(CardIo.TInpRole.Shutter_Cloud) Or card(CardIo.TInpRole.Shutter_Cloudy)
            If cloudState Then
                card(CardIo.TInpRole.Cloud_Sensor) = CheckState.Checked
            Else
                card(CardIo.TInpRole.Cloud_Sensor) = CheckState.Unchecked
            End If
            '''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''
            '9/22/2022
            Dim rainState As CheckState = card(CardIo.TInpRole.Dome_Rain) Or card(CardIo.TInpRole.Shutter_Rain)
            If rainState Then
                card(CardIo.TInpRole.Rain_Sensor) = CheckState.Checked
            Else
                card(CardIo.TInpRole.Rain_Sensor) = CheckState.Unchecked
            End If
            '9/22/2022
            '''''''''''''''''''''''''''''''''''''''''''''
            '''''''''''''''''''''''''''''''''''''''''''''
            'When the sun is above the horizon (line) the value is DAY

            Try
                Dim Sun As New Planet_Struct
                Sun = Get_Planet("SUN")

                Calculate_Current_Sun_Moon_Position(Sun, Now)

                Dim myHour As Integer = Now.Hour
                Dim myMinute As Double = 6 * Now.Minute / 1000.0
                Dim myTime As Double = myHour + myMinute

                Dim sun_risetime As Double = Sun.Rise_Time
                Dim sun_settetime As Double = Sun.Set_Time

                ' Day only when the current time lies strictly between Sun.Rise_Time and
                ' Sun.Set_Time. If an exception occurs, a message is shown and the previous
                ' day/night text is reused.
                If sun_risetime < myTime And sun_settetime > myTime Then
                    s_Day_Night_Flag_In_Log = "DAY"
                Else
                    s_Day_Night_Flag_In_Log = "NIGHT"
                End If
                Sun = New Planet_Struct
            Catch ex As Exception
                My_Message_Window("Weather - problem with ASCOM Astrometry module", 3, "MiveVia Cloud Sensor configuration")
            End Try

            Select Case s_Day_Night_Flag_In_Log.ToUpper
                Case "NIGHT"
                    s_Day_Night_Flag = TDayNightSensorStatus.stNight
                Case "DAY"
                    s_Day_Night_Flag = TDayNightSensorStatus.stDay
                Case Else
                    s_Day_Night_Flag = TDayNightSensorStatus.stUnknown
            End Select

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '9/22/2022

            Select Case cloudState
                ' A combined value of 3 (Checked Or Indeterminate) matches none of these cases and
                ' keeps the previous flags.
                Case CheckState.Checked 'this read Digital Input 1 - this is considered inverted!
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case CheckState.Unchecked
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                    s_Relay_State_Flag = TRelayStateStatus.Opened
                Case CheckState.Indeterminate
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
                    s_Relay_State_Flag = TRelayStateStatus.unknown
            End Select
            Select Case rainState
                Case CheckState.Checked 'this read Digital Input 1 - this is considered inverted!
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
                    s_Relay_State_Flag = TRelayStateStatus.Closed
                Case CheckState.Unchecked
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    s_Relay_State_Flag = TRelayStateStatus.Opened
                Case CheckState.Indeterminate
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stUnknown
                    s_Relay_State_Flag = TRelayStateStatus.unknown
            End Select
            ' Cloud and rain each set the relay, rain last. This final test keeps it Closed when
            ' the cloud input is Checked even though an Unchecked rain input set Opened.
            If rainState = CheckState.Checked Or cloudState = CheckState.Checked Then
                s_Relay_State_Flag = TRelayStateStatus.Closed
            End If
            '9/22/2022
            s_OutDoor_Temperature_Current_Value_In_Log = th.Get_Last_Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out)
        End If
    End Sub

    ''' <summary>
    ''' HTTP source returning XML. The configured path is fetched with a GET. The document's first
    ''' child must hold an observations element with the values, and temperatures and wind sit under
    ''' its metric child. Each field is read in its own Try, so a missing element leaves only that
    ''' variable Nothing.
    ''' </summary>
    Private Sub _Weather_Station_UnderGround(Station_Type As String, Log_FileName As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")
        If Station_Type = "Weater Underground API" Then
            Dim responseString As String = ""
            Dim doc As XmlDocument = New XmlDocument
            Try
                Dim sURL As String
                sURL = Log_FileName

                Dim wrGETURL As HttpWebRequest
                wrGETURL = WebRequest.Create(sURL)

                wrGETURL.Method = WebRequestMethods.Http.Get '"GET"

                Dim objResponse As HttpWebResponse = wrGETURL.GetResponse
                Dim str As New IO.StreamReader(objResponse.GetResponseStream)
                responseString = str.ReadToEnd
                str.Close() : objResponse.Close()
            Catch ex As Exception

            End Try
            ' A failed request leaves responseString empty, and LoadXml then throws into the
            ' calling read's Try.
            doc.LoadXml(responseString)
            Dim root As Object = doc.FirstChild
            Dim observations, stationID, obsTimeLocal, winddir, humidity, metric, temp, dewpt, t, windChill, windSpeed, windGust, pressure, precipRate, solarRadiation, uv As Object
            Try

                observations = root.FirstChild().Item("observations")
            Catch ex As Exception
            End Try
            Try
                stationID = observations.Item("stationID").InnerText
            Catch ex As Exception
            End Try
            Try
                obsTimeLocal = observations.Item("obsTimeLocal").InnerText
            Catch ex As Exception
            End Try
            Try
                winddir = observations.Item("winddir").InnerText
            Catch ex As Exception
            End Try
            Try
                humidity = observations.Item("humidity").InnerText
            Catch ex As Exception
            End Try
            Try
                metric = observations.Item("metric")
            Catch ex As Exception
            End Try
            Try
                temp = metric.Item("temp").InnerText
            Catch ex As Exception
            End Try
            Try
                dewpt = metric.Item("dewpt").InnerText
            Catch ex As Exception
            End Try
            Try
                windChill = metric.Item("windChill").InnerText
            Catch ex As Exception
            End Try
            Try
                windSpeed = metric.Item("windSpeed").InnerText
            Catch ex As Exception
            End Try
            Try
                windGust = metric.Item("windGust").InnerText
            Catch ex As Exception
            End Try
            Try
                pressure = metric.Item("pressure").InnerText
            Catch ex As Exception
            End Try
            Try
                precipRate = metric.Item("precipRate").InnerText
            Catch ex As Exception
            End Try
            Try
                solarRadiation = observations.Item("solarRadiation").InnerText
            Catch ex As Exception
            End Try
            Try
                uv = observations.Item("uv").InnerText
            Catch ex As Exception
            End Try
            s_Wind_Speed_Units = TSpeed_Units.kmh
            s_Temperature_Units = TDegree_Units.celsius

            s_Date_In_Log = obsTimeLocal
            s_Wind_Speed_Current_Value_In_Log = windSpeed
            s_Wind_SpeedGust_Current_Value_In_Log = windGust
            s_Wind_Direction_Current_Value_In_Log = winddir
            s_OutDoor_Humidity_Current_Value_In_Log = humidity
            s_OutDoor_Temperature_Current_Value_In_Log = temp
            s_Pressure_Absolute_Value_In_Log = pressure
            s_DevPoint_Value_In_Log = dewpt
            s_Rain_Value_In_Log = precipRate
            s_Solar_Radiation_Current_Value_In_Log = solarRadiation
            ' Rain flag
            Select Case CInt(My_CDbl(s_Rain_Value_In_Log, "TempDecimal", "TempGroup"))
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1

            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:

        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the simulator reader, using the ASCOM OpenWeatherMap ObservingConditions
    ''' driver; no gust, indoor or sky-quality value is read.
    ''' </summary>
    Private Sub _Weather_Station_ASCOM_OWM(Station_Type As String, ByRef s_Date_In_Log As String, Optional ByVal ListSeparator As String = "TempList")

        If Station_Type = "ASCOM Open Weather Map" Then
            Dim ocAscom As ASCOM.OpenWeatherMap.ObservingConditions

            ocAscom = New ASCOM.OpenWeatherMap.ObservingConditions
            ocAscom.Connected = True

            s_Wind_Speed_Units = TSpeed_Units.unknown 'ms
            s_Temperature_Units = TDegree_Units.celsius

            s_Date_In_Log = Format(Now(), "yyyy/MM/dd HH:mm:ss")

            s_Wind_Speed_Current_Value_In_Log = CType(System.Math.Round(ocAscom.WindSpeed, 2), String)
            s_Wind_Direction_Current_Value_In_Log = CType(System.Math.Round(ocAscom.WindDirection, 2), String)
            s_OutDoor_Humidity_Current_Value_In_Log = CType(System.Math.Round(ocAscom.Humidity, 2), String)

            s_OutDoor_Temperature_Current_Value_In_Log = CType(System.Math.Round(ocAscom.Temperature, 2), String)
            s_Pressure_Absolute_Value_In_Log = CType(System.Math.Round(ocAscom.Pressure, 2), String)
            s_DevPoint_Value_In_Log = CType(System.Math.Round(ocAscom.DewPoint, 2), String)

            If CInt(My_CDbl(s_Day_Night_Flag_In_Log, "TempDecimal", "TempGroup")) <= 50 Then
                s_Day_Night_Flag = TDayNightSensorStatus.stNight
            Else
                s_Day_Night_Flag = TDayNightSensorStatus.stDay
            End If
            s_Rain_Value_In_Log = CType(System.Math.Round(ocAscom.RainRate, 2), String)

            Select Case s_Rain_Value_In_Log
                Case 0
                    s_Rain_Sensor_Status_Flag = TRainSensorStatus.stNoRain
                    GoTo out1
            End Select
            'this is a summation till midnight, but value is read few times a day
            'in realt1me log no sense.
            s_Rain_Sensor_Status_Flag = TRainSensorStatus.stRaining
out1:
            ' Rounded cloud cover at or below 20 is clear and above 20 cloudy.
            s_Cloud_Sensor_Status_Flag_In_Log = CType(System.Math.Round(ocAscom.CloudCover, 2), String)
            Select Case CInt(My_CDbl(s_Cloud_Sensor_Status_Flag_In_Log, "TempDecimal", "TempGroup"))
                Case <= 20
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stClear
                Case > 20
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stCloudy
                Case Else
                    s_Cloud_Sensor_Status_Flag = TCloudSensorStatus.stUnknown
            End Select

            ocAscom = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Works only for the weather-station read. It converts current and gust speeds to km/h,
    ''' converts temperatures and dew point to Celsius, then advances both rolling averages. It must
    ''' follow Regional_Format_Convert, because it converts the parsed Doubles in place; a second
    ''' run without a fresh parse would convert values that are already converted.
    ''' </summary>
    Private Sub Units_Conversion_And_Wind_Average(Weater_Station_Or_CloudSensor_Switch As settingsSelector)

        If Weater_Station_Or_CloudSensor_Switch = settingsSelector.WeatherStation Then

            s_Wind_Speed_Current_Value = Convert_Wind_Speed_To_kmh(s_Wind_Speed_Current_Value, s_Wind_Speed_Units)
            s_Wind_SpeedGust_Current_Value = Convert_Wind_Speed_To_kmh(s_Wind_SpeedGust_Current_Value, s_Wind_Speed_Units)

            s_InDoor_Temperature_Current_Value = Convert_Temperature_To_Celsius(s_InDoor_Temperature_Current_Value, s_Temperature_Units)
            s_OutDoor_Temperature_Current_Value = Convert_Temperature_To_Celsius(s_OutDoor_Temperature_Current_Value, s_Temperature_Units)
            s_DevPoint_Value = Convert_Temperature_To_Celsius(s_DevPoint_Value, s_Temperature_Units)

            ' '''''''''''''''''''''''''''''''
            s_Wind_Direction_Average_Value = Calculate_Average_Wind_Direction()
            s_Wind_Speed_Average_Value = Calculate_Average_Wind_Speed()


        End If

    End Sub

    ''' <summary>
    ''' Refreshes all weather-station values once. It guards against re-entry, calls every reader
    ''' with the configured type so the matching one fills the texts, then parses, converts,
    ''' averages and passes the results to th. The parse and publish steps run even when a reader
    ''' throws, so fields the reader did not reach keep their previous text.
    ''' </summary>
    Public Sub Read_WeatherStationStatus()


        ' this read the status of the weather station putting data in global value
        ' --------------------------------------------------------------------
        ' DO NOT ASSIGN DEFAULT WEATHER VALUES AS THEY ARE GLOBAL
        If s_WeatherStatusReadInProgress Then Exit Sub
        Dim WeatherStationType = My.Settings.Def_Weather_StationType

        Dim CurrentDataFileName = My.Settings.Def_Weather_CurrentData_FileName

        ' The literal "None" disables the weather read.
        If WeatherStationType = "None" Then Exit Sub


        ' ASCOM Observing Condition Hub and MiveVia Cloud Sensor read no file, so an empty file
        ' name stops only the other types. These early exits happen before the in-progress flag is
        ' set.
        If CurrentDataFileName.Trim = "" And WeatherStationType <> "ASCOM Observing Condition Hub" And WeatherStationType <> "MiveVia Cloud Sensor" Then Exit Sub

        ' Check reading conditions
        ' -------------------------------
        s_WeatherStatusReadInProgress = True

        ' init LOG variable/AAG Clous Sensor Style
        ' ---------------------------------------------
        s_OutDoor_Temperature_Current_Value_In_Log = "Not Set"
        'generate list for each character separator in string settings
        Dim ListSeparator As String = "TempList"
        ' With custom separators on, the trimmed setting becomes the separator list, and an
        ' all-blank setting becomes a single space.
        If My.Settings.Def_Use_Separators_For_Weather Then
            ListSeparator = My.Settings.Def_Weather_Log_Sep_List.Trim
            If ListSeparator = "" Then
                ListSeparator = " "

            End If

        End If

        ' Every reader is called, but each returns unless the type string matches, so at most one
        ' does any work. Any exception from it lands in the Catch below.
        Try

            _Wather_Station_Davis_Vantage_Pro(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            '
            _Weater_Station_Weather_Display(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            '
            _Weather_Station_AAG_Cloud_Sensor(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_AAG_Solo(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_ASCOM_OCH(WeatherStationType, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_ASCOM_OWM(WeatherStationType, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Boltwood(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Boltwood_Clarity_II(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Cumulus(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Davis_Ventage_Vue_WeatherLink(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_EasyWeather_v6_2(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_EMA(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_HeavyWeather_PRO_WS_2800(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Heavy_Weather(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Sentinel(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Sirene(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_Virtual_Weather_Station(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_WeatherLink(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_SkyAlert(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_MiveVia(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_UnderGround(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)
            _Weather_Station_MeteoBridge_RealTime_Txt(WeatherStationType, CurrentDataFileName, s_Date_In_Log_Weather_Station, ListSeparator)

        Catch ex As Exception
            ' Shows the exception text. The guard is cleared here and again at the end, and the
            ' parse and publish steps still run after this.
            My_Message_Window("There is a problem with weather station connection" & vbCrLf & ex.Message, 3, "Weather station configuration")
            s_WeatherStatusReadInProgress = False
        End Try
        ' decimal and group separator conversion
        ' separator parameteres from settings/ma per now weather and cloud sensors share the same parameeters
        '

        Regional_Format_Convert(My.Settings.Def_Use_Separators_For_Weather, My.Settings.Def_Weather_Log_Sep_Decimal, My.Settings.Def_Weather_Log_Sep_Group)

        'Convert wind speed to Kmh and wind direction computed
        Units_Conversion_And_Wind_Average(settingsSelector.WeatherStation)

        ' PASS THERMOMETER VALUE TO AVOID HIGH PRIORITY READING 
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_In) = HW_IndorTemperature
        ' Values are read back through the rounded HW_* properties, so th receives km/h, Celsius
        ' and averaged wind.
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_Out) = HW_OutdorTemperature
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Direction) = HW_Wind_Direction

        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Gust) = HW_WindSpeed_Gust
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Speed) = HW_WindSpeed_Average

        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Preasure) = HW_PressureAbsolute
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_InDoor) = HW_InDorHumidity
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_OutDoor) = HW_OutDorHumidity
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_DevPoint) = HW_DevPoint
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Rain) = HW_Rain
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.WeatherStation_Solar_Radiation) = HW_Solar_Radiation


        ' allow cloud sensor reading and weather reading
        s_WeatherStatusReadInProgress = False
    End Sub

    ''' <summary>
    ''' Refreshes cloud-sensor flags from the cloud-sensor type, with the same guard and dispatch as
    ''' the weather read. It does not reset the ambient temperature text or parse texts into
    ''' Doubles, so the numeric values published here are those of the last weather read.
    ''' </summary>
    Public Sub Read_CloudSensorStatus()
        ' this read the status of the weather station putting data in global value
        ' --------------------------------------------------------------------

        If s_CloudSensorStatusReadingInProgress = True Then
            Exit Sub
        End If
        Dim CloudSensorType = My.Settings.Def_Weather_CloudSensor_Type

        Dim SkyConditionLogFilename = My.Settings.Def_Weather_Current_Sky_Condition_Log_Filename

        If CloudSensorType = "None" Then
            Exit Sub
        End If

        ' Types that read no file are exempt from the empty-name exit, as in the weather read.
        If SkyConditionLogFilename.Trim = "" And CloudSensorType <> "ASCOM Observing Condition Hub" And CloudSensorType <> "MiveVia Cloud Sensor" Then
            Exit Sub
        End If

        ' Check reading conditions
        ' -------------------------------
        s_CloudSensorStatusReadingInProgress = True
        'generate list for each character separator in string settings
        Dim ListSeparator As String = "TempList"
        ' Unlike the weather read, the separator setting is used untrimmed, and a blank value
        ' stays blank.
        If My.Settings.Def_Use_Separators_For_CloudSensor Then
            ListSeparator = My.Settings.Def_CloudSensor_Log_Sep_List
        End If


        Try

            ' At most one of these readers matches the type. A reader shared with the weather read
            ' writes the same text fields, but the timestamp goes to the cloud-sensor field.
            _Weather_Station_Boltwood(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_Boltwood_Clarity_II(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_AAG_Cloud_Sensor(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_AAG_Solo(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_EMA(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_Virtual_Weather_Station(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_Tektite(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_ASCOM_OCH(CloudSensorType, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_ASCOM_OWM(CloudSensorType, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_MiveVia(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)
            _Weather_Station_SkyAlert(CloudSensorType, SkyConditionLogFilename, s_Date_In_Log_Cloud_Sensor, ListSeparator)

        Catch ex As Exception
            My_Message_Window("There is a problem with Cloud Sensor station connection" & vbCrLf & ex.Message, 3, "Cloud Sensor station configuration")
            s_CloudSensorStatusReadingInProgress = False
        End Try

        ' conversion for common values 
        'Convert wind speed to Kmh and wind direction computed
        Units_Conversion_And_Wind_Average(settingsSelector.CloudSensorStation)
        '
        ' Cloud Sensor are only reading the files created, so write only Thermometer value
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Cloud_State) = CloudSensorStatus
        ' The three status properties return the flags just set, and the relay goes to th as its
        ' enum value. The two numeric entries come from HW_* values parsed in the last weather
        ' read.
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Day_Night_State) = DayNight_SensorStatus
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Rain_State) = RainSensorStatus
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Safe_Relay_State) = s_Relay_State_Flag
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Temperature_Ambient) = HW_OutdorTemperature
        th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Wind_Speed) = HW_WindSpeed_Average

        ' release Cloud Status Reading
        s_CloudSensorStatusReadingInProgress = False

    End Sub

    ' weather access properties
    Public ReadOnly Property CloudSensorStatus As TCloudSensorStatus
        Get
            ' Returns the flag as last written by any reader, with no side effects.
            Dim CVal As TCloudSensorStatus = s_Cloud_Sensor_Status_Flag
            Return CVal

        End Get
    End Property

    Public ReadOnly Property RainSensorStatus As TRainSensorStatus
        Get
            Dim CVal As TRainSensorStatus = s_Rain_Sensor_Status_Flag

            Return CVal

        End Get
    End Property


    Public ReadOnly Property WindSensorStatus As TWindSensorStatus
        Get
            ' Recomputes the wind flag from the averaged km/h speed on every read and stores it in
            ' s_Wind_Flag. The bounds are inclusive and tested in order: a speed equal to the mid
            ' threshold is stNoWind, one equal to the high threshold stWindy. With mid 20 and high
            ' 40, 25 gives stWindy and 41 stHiWind. A value failing every test, such as a negative
            ' one, gives stUnknown.
            Dim OK_WIND As Double = CDbl(My_CDbl(s_Wind_Speed_Average_Value, "TempDecimal", "TempGroup"))
            ' the source are convereted in kmh in the respective read routin
            If OK_WIND >= 0 And OK_WIND <= My.Settings.Def_WeatherMidWindSpeed Then
                s_Wind_Flag = TWindSensorStatus.stNoWind
            Else
                If OK_WIND >= My.Settings.Def_WeatherMidWindSpeed And OK_WIND <= My.Settings.Def_WeatherHiWindSpeed Then
                    s_Wind_Flag = TWindSensorStatus.stWindy
                Else
                    If OK_WIND >= My.Settings.Def_WeatherHiWindSpeed Then
                        s_Wind_Flag = TWindSensorStatus.stHiWind
                    Else
                        s_Wind_Flag = TWindSensorStatus.stUnknown
                    End If
                End If
            End If

            Return s_Wind_Flag

        End Get
    End Property


    Public ReadOnly Property DayNight_SensorStatus As TDayNightSensorStatus
        Get
            Dim CVal As TDayNightSensorStatus = s_Day_Night_Flag

            Return CVal

        End Get
    End Property


    Public Property RefreshInterval As Integer
        Get
            Return s_refreshInterval
        End Get
        Set(value As Integer)
            s_refreshInterval = value
        End Set
    End Property


    Public Property TimeCounter As Date
        Get
            Return s_timer
        End Get
        Set(value As Date)
            s_timer = value
        End Set
    End Property


    Public Property CloudSensorData_Txt As String
        Get
            Dim a As String = s_Date_In_Log_Cloud_Sensor
            Return a
        End Get
        Set(value As String)
            s_Date_In_Log_Cloud_Sensor = value
        End Set
    End Property
    Public Property WeatherStationData_Txt As String
        Get
            Dim a As String = s_Date_In_Log_Weather_Station
            Return a
        End Get
        Set(value As String)
            s_Date_In_Log_Weather_Station = value
        End Set
    End Property

    Public ReadOnly Property CloudSensorClearCloudy_Txt As String
        Get
            Dim s As String
            Select Case s_Cloud_Sensor_Status_Flag
                Case TCloudSensorStatus.stClear
                    s = "Clear"
                Case TCloudSensorStatus.stCloudy
                    s = "Cloudy"
                Case Else
                    s = "Unknown"
            End Select
            Return s
        End Get
    End Property
    Public ReadOnly Property CloudSensorDayNight_Txt As String
        Get
            Dim s As String
            Select Case s_Day_Night_Flag
                Case TDayNightSensorStatus.stDay
                    s = "Day"
                Case TDayNightSensorStatus.stNight
                    s = "Night"
                Case Else
                    s = "Unknown"
            End Select
            Return s
        End Get
    End Property

    Public ReadOnly Property WeatherConditionTxt As String
        Get
            Dim S As String = "Weather Unknown"
            ' Calls GetWeatherCondition, so producing the text reclassifies the weather and may
            ' reset the bad-weather counter.
            Select Case GetWeatherCondition
                Case TWeatherCondition.stBad
                    S = "Bad Weather " + vbCrLf + "do not open the shutter"
                Case TWeatherCondition.stGood
                    S = "Good Weather " + vbCrLf + "you can open shutter"
                Case TWeatherCondition.stWindy
                    S = "Too Windy " + vbCrLf + "do not open the shutter"
                Case TWeatherCondition.stRaining
                    S = "Raining " + vbCrLf + "do not open the shutter"
                Case TWeatherCondition.stGoToBad
                    S = "GoTo Bad Weather" + vbCrLf + "do not open the shutter"
                Case TWeatherCondition.stUnsafe
                    S = "Bad Weather" + vbCrLf + "base on AAG/Boltwood switch status"

            End Select
            Return S
        End Get
    End Property

    Public Property GetWeatherCondition As TWeatherCondition
        Get
            ' Each check may overwrite the previous one. Any single good reading (clear, no rain,
            ' or wind below high) sets stGood. Any bad reading then replaces it, and with
            ' unsafe-from-logs on a Closed relay replaces everything. E.g. unknown cloud, unknown
            ' rain and stNoWind give stGood, while clear, no rain and stHiWind give stBad.
            m_WeatherCondition = TWeatherCondition.stUnknown
            'order is important in classify whether condition
            If CloudSensorStatus = TCloudSensorStatus.stClear Then m_WeatherCondition = TWeatherCondition.stGood
            If RainSensorStatus = TRainSensorStatus.stNoRain Then m_WeatherCondition = TWeatherCondition.stGood
            If WindSensorStatus = TWindSensorStatus.stNoWind Or WindSensorStatus = TWindSensorStatus.stWindy Then m_WeatherCondition = TWeatherCondition.stGood

            If CloudSensorStatus = TCloudSensorStatus.stCloudy Then m_WeatherCondition = TWeatherCondition.stCloudy
            If RainSensorStatus = TRainSensorStatus.stRaining Then m_WeatherCondition = TWeatherCondition.stRaining
            If WindSensorStatus = TWindSensorStatus.stHiWind Then m_WeatherCondition = TWeatherCondition.stWindy

            If My.Settings.Def_Weather_Use_Unsafe_From_Logs Then
                If s_Relay_State_Flag = TRelayStateStatus.Closed Then
                    'Saftey Reley closed indicates bad weather
                    m_WeatherCondition = TWeatherCondition.stUnsafe
                End If
            End If

            ' Everything except stGood becomes stBad, including stUnknown when no sensor reported
            ' anything.
            If m_WeatherCondition <> TWeatherCondition.stGood Then m_WeatherCondition = TWeatherCondition.stBad

            ' A result that is not bad resets the counter. A bad result is reported as stGoToBad
            ' until Increment_GoToBadWeatherCounter has raised the counter to the maximum. With
            ' maximum 3, readings stay stGoToBad until three increments have happened and then
            ' become stBad. A maximum of 0 makes bad weather stBad at once.
            If m_WeatherCondition <> TWeatherCondition.stBad Then m_GoToBadWeatherCounter = 0
            If m_WeatherCondition = TWeatherCondition.stBad And m_GoToBadWeatherCounter < m_GoToBadWeatherCounter_Max Then m_WeatherCondition = TWeatherCondition.stGoToBad

            Return m_WeatherCondition
        End Get

        Set(value As TWeatherCondition)
            m_WeatherCondition = value
        End Set
    End Property

    Public Property GoToBadWeatherCounter_Max As Integer
        Get
            ' The getter reads the setting. The field used by the classification is refreshed from
            ' it only by the setter and by Increment_GoToBadWeatherCounter.
            Return My.Settings.Def_CloseShutter_Automatically_Bad_Weather_CMax
        End Get
        Set(value As Integer)
            m_GoToBadWeatherCounter_Max = value
            My.Settings.Def_CloseShutter_Automatically_Bad_Weather_CMax = value

        End Set
    End Property

    Public ReadOnly Property GoToBadWeatherCounter
        Get
            Return m_GoToBadWeatherCounter
        End Get
    End Property

    Public Sub Increment_GoToBadWeatherCounter()
        ' Re-reads the maximum from settings, then adds one step when the condition is bad or
        ' going bad, stopping at the maximum. Each GetWeatherCondition call here reclassifies the
        ' weather and resets the counter when it is not bad.
        m_GoToBadWeatherCounter_Max = My.Settings.Def_CloseShutter_Automatically_Bad_Weather_CMax
        If GetWeatherCondition = TWeatherCondition.stBad Or GetWeatherCondition = TWeatherCondition.stGoToBad Then
            If m_GoToBadWeatherCounter < m_GoToBadWeatherCounter_Max Then
                m_GoToBadWeatherCounter = m_GoToBadWeatherCounter + 1
            End If
        End If
    End Sub

    Public ReadOnly Property RainSensorStatusTxt As String
        Get
            Dim s As String
            Select Case RainSensorStatus
                Case TRainSensorStatus.stNoRain
                    s = "No Rain"
                Case TRainSensorStatus.stRaining
                    s = "Raining"
                Case Else
                    s = "Unknown"
            End Select
            Return s
        End Get
    End Property


    Public ReadOnly Property WindSensorStatusTxt As String
        Get
            Dim s As String
            Select Case WindSensorStatus
                Case TWindSensorStatus.stNoWind
                    s = "No wind"
                Case TWindSensorStatus.stWindy
                    s = "Windy"
                Case TWindSensorStatus.stHiWind
                    s = "Hi Wind"
                Case Else
                    s = "Unknown"
            End Select
            Return s
        End Get
    End Property

    Public ReadOnly Property AllowOpenShutter As Boolean
        'Called to see whether conditions are OK to open the dome shutter
        Get
            If card IsNot Nothing Then
                ' True when weather protection on the card is unchecked or the condition is
                ' stGood. stGoToBad therefore blocks opening, and with no card the result is
                ' False.
                Return card.WeatherProtect = CheckState.Unchecked Or GetWeatherCondition = TWeatherCondition.stGood
            Else
                Return False
            End If
        End Get

    End Property

    Public ReadOnly Property SwitchStatusTxt As String
        Get
            Dim s As String
            Select Case s_Relay_State_Flag
                Case TRelayStateStatus.Closed
                    s = "Closed"
                Case TRelayStateStatus.Opened
                    s = "Opened"
                Case Else
                    s = "Unknown"
            End Select
            Return s
        End Get
    End Property

    ' properties readable instrument values
    Public ReadOnly Property HW_OutDorHumidity As Double
        Get
            ' Rounded to whole percent; a NaN value stays NaN.
            Return Math.Round(s_OutDoor_Humidity_Current_Value, 0)
        End Get

    End Property
    Public ReadOnly Property HW_OutDorHumidity_Txt As String
        Get
            Return HW_OutDorHumidity & " %"

        End Get
    End Property

    Public ReadOnly Property HW_InDorHumidity As Double
        Get
            ' Rounded to whole percent; a NaN value stays NaN.
            Return Math.Round(s_InDoor_Humidity_Current_Value, 0)
        End Get
    End Property
    Public ReadOnly Property HW_InDorHumidity_Txt As String
        Get
            Return HW_InDorHumidity & " %"
        End Get
    End Property
    Public ReadOnly Property HW_DevPoint As Double
        Get
            Return Math.Round(s_DevPoint_Value, 2)
        End Get
    End Property
    Public ReadOnly Property HW_DevPoint_Txt As String
        Get
            ' The Celsius suffix is fixed because conversion has already happened during the
            ' weather read.
            Return HW_DevPoint & Units_Degree_To_Txt(TDegree_Units.celsius) ' °C"
        End Get
    End Property

    Public ReadOnly Property HW_OutdorTemperature As Double
        Get
            Return Math.Round(s_OutDoor_Temperature_Current_Value, 2)
        End Get
    End Property
    Public ReadOnly Property HW_OutdorTemperature_Txt As String
        Get
            Return HW_OutdorTemperature & Chr(32) & Units_Degree_To_Txt(TDegree_Units.celsius) ' °C"
        End Get
    End Property

    Public ReadOnly Property HW_IndorTemperature As Double
        Get
            Return Math.Round(s_InDoor_Temperature_Current_Value, 2)
        End Get
    End Property
    Public ReadOnly Property HW_IndorTemperature_Txt As String
        Get
            Return HW_IndorTemperature & Chr(32) & Units_Degree_To_Txt(TDegree_Units.celsius)
        End Get
    End Property

    Public ReadOnly Property HW_PressureAbsolute As Double
        Get
            Return Math.Round(s_Pressure_Absolute_Value, 2)
        End Get
    End Property
    Public ReadOnly Property HW_PressureAbsolute_Txt As String
        Get
            Return HW_PressureAbsolute & " hpa"
        End Get
    End Property

    Public ReadOnly Property HW_Rain As Double
        Get
            ' Rounded to one decimal; the value is whatever rain field the active reader supplied.
            Return Math.Round(s_Rain_Value, 1)
        End Get
    End Property
    Public ReadOnly Property HW_Rain_Txt As String
        Get
            Return HW_Rain & " mm/h"
        End Get
    End Property


    Public ReadOnly Property HW_WindSpeed_Average As Double
        Get
            ' Mean of the rolling window, already in km/h.
            Return Math.Round(s_Wind_Speed_Average_Value, 2)

        End Get
    End Property
    Public ReadOnly Property HW_WindSpeed_Average_Txt As String
        Get
            Return HW_WindSpeed_Average & Unit_Speed_To_Txt(TSpeed_Units.kmh) ' " km/h"
        End Get
    End Property
    Public ReadOnly Property HW_WindSpeed_Gust As Double
        Get
            ' Current gust after conversion to km/h; it is not averaged.
            Return Math.Round(s_Wind_SpeedGust_Current_Value, 2)
        End Get
    End Property
    Public ReadOnly Property HW_WindSpeed_Gust_Txt As String
        Get
            Return HW_WindSpeed_Gust & Unit_Speed_To_Txt(TSpeed_Units.kmh) 'km/h"
        End Get
    End Property

    Public ReadOnly Property HW_Solar_Radiation As Double
        Get
            Return Math.Round(s_Solar_Radiation_Current_Value, 1)
        End Get

    End Property
    Public ReadOnly Property HW_Solar_Radiation_Txt As String
        Get
            Return HW_Solar_Radiation & " W/mkw" ' W/m2
        End Get

    End Property

    Public ReadOnly Property HW_Wind_Direction As Double
        Get
            ' Circular average rounded to whole degrees, so 359.6 shows as 360.
            Return Math.Round(s_Wind_Direction_Average_Value, 0)
        End Get

    End Property
    Public ReadOnly Property HW_Wind_Direction_Txt As String
        Get
            Return HW_Wind_Direction & "°"
        End Get

    End Property


    Public ReadOnly Property HW_SQM_Val
        Get
            ' Untyped property that returns the Double rounded to two decimals.
            Return Math.Round(s_SQM_Value, 2)
        End Get

    End Property
    Public ReadOnly Property HW_SQM_Val_Txt
        Get
            ' Returns an empty text only for the exact type "none"; any other type shows the value
            ' followed by " mag".
            If My.Settings.Def_Weather_SQM_Type = "none" Then Return ""
            Return HW_SQM_Val & " mag"
        End Get

    End Property

End Class
