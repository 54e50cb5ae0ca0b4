' Wraps one of several telescope driver classes, chosen by a scope-type string, behind a single
' late-bound object and keeps a cached snapshot of where the mount points. Get_Telescope_Status is
' the polling step. It asks the wrapper for fresh readings and stores RA/Dec and Alt/Az, computing
' Alt/Az from RA/Dec through the ASCOM Transform when the wrapper reports BadAltAz or a setting
' asks for it. It then derives hour angle, part of the sky, side of pier and a motion-based
' slewing flag, with later steps reading fields that earlier ones wrote. Alt, Az, Ra, Dec,
' HourAngle and their _Txt forms only return this cache, so they lag the mount until the next
' poll. Connect builds the wrapper on demand and drops it on disconnect or failure, while Park and
' AtPark choose between driver, card-sensor and Alt/Az-position methods by settings strings.
Imports ASCOM.DeviceInterface
Imports ASCOM
Imports ASCOM.Utilities
Imports System.Threading

Imports ASCOM.Astrometry.AstroUtils
Imports ASCOM.Astrometry.NOVAS
Imports ASCOM.Astrometry.Transform
Imports ASCOM.Astrometry


Public Class Class_Telescope

    ''' <summary>
    ''' Late-bound wrapper for the chosen telescope type, so calls on it are resolved at run time.
    ''' It is Nothing before creation, when the type string matches no case, after a creation or
    ''' connect failure, after a failed poll and after disconnecting. Members without a Nothing
    ''' check, such as CanPark, CanSlew, SetupDialog, the UTCDate getter and the Tracking setter,
    ''' need it to exist.
    ''' </summary>
    Dim O_Telescope As Object = Nothing
    ''' <summary>
    ''' Scope type from the constructor. O_Telescope_New matches it exactly, case and spaces
    ''' included, so every rebuilt wrapper is of the same type.
    ''' </summary>
    Dim Local_ScopeType As String = ""
    ''' <summary>
    ''' Cached park flag. AtPark overwrites it only in the branches that can read their source, so
    ''' the other branches return the last known value; Dispose and FindHome reset it to False.
    ''' </summary>
    Dim Local_ScopeAtPark As Boolean
    Dim Local_can_Get_PierSide As Boolean = False  'Does telescope simulator can   Get_PierSide
    ''' <summary>
    ''' Site latitude and longitude in degrees and elevation in meters, loaded from settings when
    ''' the wrapper is created, or copied from the driver when Site_Lat_Long_Elevation is read.
    ''' </summary>
    Dim Local_Site_Lat = 0
    Dim Local_Site_Long = 0
    Dim Local_Site_Elevation = 0
    ''' <summary>
    ''' Snapshot from the last poll: Alt and Az in degrees, Ra in hours as the wrapper reports it,
    ''' Dec in degrees, and hour angle in hours.
    ''' </summary>
    Dim Local_Alt#
    Dim Local_Az#
    Dim Local_Ra#
    Dim Local_Dec#
    Dim Local_HourAngle#
    Dim Local_Site_Name As String = ""
    ''' <summary>
    ''' Side of pier written by SideOfPier_Calculate; pierUnknown until the first poll.
    ''' </summary>
    Dim Local_SideOfPier As ASCOM.DeviceInterface.PierSide = PierSide.pierUnknown
    ''' <summary>
    ''' Part of the sky written by PartOfTheSky_Calculate. m_SideOfPier and SideOfPier_ToString read
    ''' this stored value instead of recomputing it.
    ''' </summary>
    Dim Local_PartOfTheSky As PartsOfTheSky
    ''' <summary>
    ''' Written by Get_Telescope_Status when slewing is calculated from motion, otherwise by the
    ''' Slewing getter from the driver's answer.
    ''' </summary>
    Dim Local_Slewing As Boolean = False
    Dim Local_errorInfo As ErrorInfo = ErrorInfo.noError


    ''' <summary>
    ''' Error state copied from the wrapper on each poll; noError until the first one.
    ''' </summary>
    Public ReadOnly Property Error_Info() As ErrorInfo
        Get
            Return Local_errorInfo
        End Get
    End Property


    ''' <summary>
    ''' RA and Dec from the previous poll, used for motion detection. Both start at 0, so the first
    ''' poll counts as movement unless the mount points at RA 0, Dec 0 to three decimals.
    ''' </summary>
    Dim old_Ra# = 0
    Dim old_Dec# = 0

    '------------------------------------------------
    'Create / Dispose ASCOM object telescop
    '------------------------------------------------

    Private Sub O_Telescope_New()
        ' Does nothing when a wrapper already exists, so a repeated call keeps the live object.
        If O_Telescope Is Nothing Then
            Try
                ' Each known type string maps to its own wrapper class; FileSystem also takes the
                ' status file name from settings. An unknown string leaves O_Telescope Nothing
                ' without raising, and the site values below are still loaded.
                Select Case Local_ScopeType
                    Case "ASCOM CHOSER" : O_Telescope = New Telescope_ASCOM_CHOSER
                    Case "ASCOM POTH" : O_Telescope = New Telescope_ASCOM_POTH

                    Case "ASCOM HUB" : O_Telescope = New Telescope_ASCOM_HUB
                    Case "TheSky6" : O_Telescope = New Telescope_TheSky6
                    Case "TheSkyX" : O_Telescope = New Telescope_TheSkyX

                    Case "no Scope" : O_Telescope = New Telescope_NoScope
                    Case "FileSystem" : O_Telescope = New Telescope_FileSystem(My.Settings.Def_TelescopeStatusFileName)
                    Case "CdC" : O_Telescope = New Telescope_CdC
                    Case Else : O_Telescope = Nothing
                End Select
                Get_Site_Elevation_From_Settings() 'in some cases at development point some_how Telescop connect toke long time
                Get_Site_Latitude_From_Settings()
                Get_Site_Longitude_From_Settings()
                'Telescop connect sometimes take long time and after any Get_Site function of Telescop we got
                'System invalid cast Compiler Exeption
                Local_Site_Lat = Get_Site_Latitude_From_Settings()
                Local_Site_Long = Get_Site_Longitude_From_Settings()
                Local_Site_Elevation = Get_Site_Elevation_From_Settings()
            Catch ex As Exception
                ' Any failure in construction or in the settings reads discards the wrapper and
                ' shows the message; the caller gets no exception.
                O_Telescope = Nothing
                My_Msg_Box("There is the problem with telescope object creation" & vbCrLf & ex.Message, MsgBoxStyle.Information, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stores the type and tries to build the wrapper at once, but does not connect; connecting is
    ''' left to Connect = True.
    ''' </summary>
    Public Sub New(ByVal ScType As String)
        Me.Local_ScopeType = ScType
        O_Telescope_New()
    End Sub
    ''' <summary>
    ''' Clears the park flag and drops the wrapper reference while this instance stays usable: the
    ''' next Connect = True builds a fresh wrapper through O_Telescope_New.
    ''' </summary>
    Public Sub Dispose()
        Me.Local_ScopeAtPark = False
        Me.O_Telescope = Nothing 'Important
    End Sub

    ' Find out if two positions are equal after two decimal positions
    ' like Dec 12:12:049 ra  3:30:44
    '                                    ========================== 
    Private Function ComparePosition(Previous_Dec, Previous_Ra, Declination, RightAscension)
        ' Returns True when either coordinate differs after rounding to three decimals, meaning
        ' the mount moved. Rounding, not a tolerance, decides: Dec 10.0001 and 10.0004 both give
        ' 10.000 and count as still, while 10.1234 and 10.1236 give 10.123 and 10.124 and count as
        ' moving.
        Dim Round_Num_Count% = 3
        Return Math.Round(Previous_Dec, Round_Num_Count) <> Math.Round(Declination, Round_Num_Count) _
                Or _
               Math.Round(Previous_Ra, Round_Num_Count) <> Math.Round(RightAscension, Round_Num_Count)
    End Function

    '---------------------------------------------------------------------------------------
    ' Normal data gathering and telescope position calulation
    '---------------------------------------------------------------------------------------
    Public Sub Get_Telescope_Status()
        ' The whole poll runs in one Try. Any exception, including from late-bound calls on the
        ' wrapper, disconnects through Global_Telescope.Connect and drops the wrapper, so later
        ' polls here do nothing until the wrapper is rebuilt.
        Try
            If O_Telescope IsNot Nothing Then
                ' The wrapper refreshes its own readings first; the properties read below return
                ' what that call stored.
                O_Telescope.Get_Telescope_Status()
                Local_errorInfo = O_Telescope.ErrorInfo
                Dim Wsp_Ra# = O_Telescope.Position_RightAscension  '12:10
                Dim Wsp_Dec# = O_Telescope.Position_Declination     '15:00,23
                ' Alt/Az is computed from RA/Dec when the wrapper flags its Alt/Az as bad or the
                ' setting forces it; otherwise the wrapper's own Alt/Az is taken. Site values for
                ' the conversion come from Global_Telescope.
                If Local_errorInfo = ErrorInfo.BadAltAz Or My.Settings.Def_Telescope_Calculate_Alt_Az_On_Ra_Dec Then
                    Dim TelescopeHourAngleInRadians# = 0
                    Dim TelescopeDecInRadians# = 0
                    ' The variables named for declination and hour angle are passed as the ByRef
                    ' altitude and azimuth outputs, so after the call they hold altitude and
                    ' azimuth in radians.
                    RaDec_To_AltAz(degrad(Global_Telescope.Site_Latitude), degrad(Global_Telescope.Site_Longitude), Global_Telescope.Site_Elevation, TelescopeDecInRadians, TelescopeHourAngleInRadians, degrad(Wsp_Ra), degrad(Wsp_Dec))
                    Local_Alt = raddeg(TelescopeDecInRadians)
                    Local_Az = raddeg(TelescopeHourAngleInRadians)
                Else
                    Local_Alt = O_Telescope.Position_Altitude
                    Local_Az = O_Telescope.Position_Azimuth
                End If
                Local_Ra = Wsp_Ra
                Local_Dec = Wsp_Dec
                ' Must come after the Alt/Az assignment, because HourAngle_Calculate works from
                ' Local_Alt and Local_Az and PartOfTheSky_Calculate below reads Az.
                Local_HourAngle = HourAngle_Calculate
                ' The sky part is refreshed first, so a computed or diagram side of pier reads
                ' the part stored by this call.
                Local_PartOfTheSky = PartOfTheSky_Calculate
                Local_SideOfPier = SideOfPier_Calculate
                ' With calculated slewing, a change at the third decimal since the previous poll
                ' marks slewing. With the setting off, Slewing is not written here and its getter
                ' asks the driver.
                If My.Settings.Def_Telescope_Calculate_Sleving Then
                    If ComparePosition(old_Dec, old_Ra, Local_Dec, Local_Ra) Then
                        Slewing = True
                    Else
                        Slewing = False
                    End If
                End If
                ' AtPark runs after the position is stored because its Alt/Az method compares the
                ' fresh Alt and Az with the park position.
                Local_ScopeAtPark = AtPark
                ' The previous position is replaced only after the comparison, so the next poll
                ' compares against this one.
                old_Dec = Local_Dec
                old_Ra = Local_Ra

                th(Class_Thermometers.Thermometer_Id.Telescope_Alt).Value = Local_Alt
                th(Class_Thermometers.Thermometer_Id.Telescope_Az).Value = Local_Az
                th(Class_Thermometers.Thermometer_Id.Telescope_Ra).Value = Local_Ra
                th(Class_Thermometers.Thermometer_Id.Telescope_Dec).Value = Local_Dec
            End If
        Catch ex As Exception
            Global_Telescope.Connect = False
            O_Telescope = Nothing
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Telescope Function
    '---------------------------------------------------------------------------------------
    Public Sub SetupDialog()
        ' Needs an existing wrapper; with a Nothing reference the late-bound call raises.
        O_Telescope.SetupDialog()
    End Sub

    Public Property Connect() As Boolean
  
        Get
            If O_Telescope IsNot Nothing Then 'To prevent double connect O_Telescope
                Return O_Telescope.Connect()
            Else
                Return (False)
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Logging comes before the attempt, so a connect or disconnect request is logged even
            ' when it then fails.
            If Value Then
                th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Telescope_Alt, Value, "°", False)
                th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Telescope_Az, Value, "°", False)
                th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Telescope_Ra, Value, "h", False)
                th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Telescope_Dec, Value, "°", False)

                log.AddToLog(46, DomeAzCounter, "")
                DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_Connect, "", ""), "", "")
            Else

                log.AddToLog(47, DomeAzCounter, "")
                DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_Disconnect, "", ""), "", "")
            End If
            Try
                If O_Telescope Is Nothing Then 'It should happen when O_Telescope wasn't created due problem
                    O_Telescope_New()
                End If
                ' The connection is read back after a short pause. Side-of-pier support is probed
                ' only when the wrapper reports connected, by reading SideOfPier once and treating
                ' any exception as no support.
                If O_Telescope IsNot Nothing Then
                    O_Telescope.Connect = Value
                    Pause_Soft(100)
                    If O_Telescope.Connect = True Then
                        Try
                            ' Set to True first so that a probe that returns normally leaves it
                            ' True; SideOfPier_Calculate uses it to decide whether to ask the
                            ' driver.
                            Local_can_Get_PierSide = True
                            Dim Test_SideOfPier As PierSide = O_Telescope.SideOfPier
                        Catch ex As Exception
                            Local_can_Get_PierSide = False
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Failures are shown and logged, not rethrown. Error 4001 marks a failed connect
                ' and 4002 a failed disconnect, and the wrapper is dropped so the next connect
                ' rebuilds it.
                My_Message_Window("There is a problem with telescope Connect value=" & Value & vbCrLf & ex.Message, 5, "ScopeConnect")
                log.AddToLog(47, DomeAzCounter, "There is a problem with telescope Connect value " & Value)
                If Value = True Then DriverError.ErrorNum = 4001
                If Value = False Then DriverError.ErrorNum = 4002
                O_Telescope = Nothing
            End Try
            'This was causing that Sky6 program was lauched before by timer
            'This created  "Object reference not set to an instance of an object." error durnig Program power on telescope COM 'communitacion
            'After Creation of O_Telescop and disconnecting and connecting Program connect main telescope COM port  
            'ore telescope simulation.   
            'After Dispose O_Telescope clasa still exist but O_Telescope is set to nothing. Use of WE_Telescope = Nothing is wrong.
            If Value = False Then
                ' On disconnect the wrapper is released even if the driver call failed; Dispose
                ' also clears the park flag.
                Call Dispose()
                O_Telescope = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' CanPark and CanSlew pass the driver's answer through unchanged and need an existing wrapper.
    ''' </summary>
    Public ReadOnly Property CanPark() As Boolean
        Get
            Return O_Telescope.CanPark()
        End Get

    End Property

    Public ReadOnly Property CanSlew() As Boolean
        Get
            Return O_Telescope.CanSlew()
        End Get
    End Property

    ''' <summary>
    ''' Untyped property. The getter returns whatever the wrapper gives, or False if reading it
    ''' throws; the setter has no catch, so driver errors reach the caller.
    ''' </summary>
    Public Property Tracking()
        Get
            Dim Tel_tr As Object
            Try
                Tel_tr = O_Telescope.Tracking()

            Catch ex As Exception
                Tel_tr = False
            End Try
            Return Tel_tr
        End Get
        Set(ByVal value)
            O_Telescope.Tracking = value
        End Set
    End Property

    ''' <summary>
    ''' Quadrant labels shared by the azimuth mapping and the hour-angle mapping below; PartUnknown
    ''' covers values outside every range.
    ''' </summary>
    Enum PartsOfTheSky As Byte
        PartUnknown = 0
        PartA = 1
        PartB = 2
        PartC = 3
        PartD = 4
    End Enum


    ''' <summary>
    ''' Maps the stored hour angle in hours to a part: 0 to under 6 is D, 6 to under 12 is B, above
    ''' -6 to under 0 is A, and above -12 to -6 is C. For example 3.5 gives PartD and -7 gives
    ''' PartC, while 12 or more, or -12 or less, stays PartUnknown. It reads the value from the last
    ''' poll and does not write Local_PartOfTheSky.
    ''' </summary>
    Public ReadOnly Property PartOfTheSky_ASCOM() As PartsOfTheSky
        Get
            Dim Part_Of_The_Sky As PartsOfTheSky = PartsOfTheSky.PartUnknown
            Dim HourAngle_Local As Double
            HourAngle_Local = HourAngle
            If HourAngle_Local >= 0.0 And HourAngle_Local < 6 Then Part_Of_The_Sky = PartsOfTheSky.PartD
            If HourAngle_Local >= 6 And HourAngle_Local < 12 Then Part_Of_The_Sky = PartsOfTheSky.PartB
            If HourAngle_Local < 0.0 And HourAngle_Local > -6 Then Part_Of_The_Sky = PartsOfTheSky.PartA
            If HourAngle_Local <= -6 And HourAngle_Local > -12 Then Part_Of_The_Sky = PartsOfTheSky.PartC
            Return Part_Of_The_Sky
        End Get
    End Property


    ''' <summary>
    ''' Returns the part stored by the last poll without recomputing it. The property is untyped, so
    ''' callers receive the value as Object.
    ''' </summary>
    Public ReadOnly Property PartOfTheSky()
        Get
            Return Local_PartOfTheSky
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored azimuth in degrees by quadrant: 0 to under 90 is C, 90 to under 180 is A,
    ''' 180 to under 270 is D, and 270 to 360 inclusive is B, so Az 200 gives PartD. A negative or
    ''' above-360 azimuth gives PartUnknown. Any read also overwrites Local_PartOfTheSky, which
    ''' changes what PartOfTheSky returns.
    ''' </summary>
    Public ReadOnly Property PartOfTheSky_Calculate() As PartsOfTheSky
        Get
            Dim Part_Of_The_Sky As PartsOfTheSky = PartsOfTheSky.PartUnknown
            If Az >= 0.0 And Az < 90 Then Part_Of_The_Sky = PartsOfTheSky.PartC
            If Az >= 90 And Az < 180 Then Part_Of_The_Sky = PartsOfTheSky.PartA
            If Az >= 180 And Az < 270 Then Part_Of_The_Sky = PartsOfTheSky.PartD
            If Az >= 270 And Az <= 360 Then Part_Of_The_Sky = PartsOfTheSky.PartB
            Local_PartOfTheSky = Part_Of_The_Sky
            Return Local_PartOfTheSky
        End Get
    End Property

    ''' <summary>
    ''' Default property, so indexing an instance with a part, as obj(part), returns its label; any
    ''' value other than A to D becomes ?.
    ''' </summary>
    Default Public ReadOnly Property PartOfTheSky_ToString(ByVal Part As PartsOfTheSky)
        Get
            Select Case Part
                Case PartsOfTheSky.PartA : Return "Part A"
                Case PartsOfTheSky.PartB : Return "Part B"
                Case PartsOfTheSky.PartC : Return "Part C"
                Case PartsOfTheSky.PartD : Return "Part D"
                Case Else : Return "?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Turns a diagram setting letter into a pier side. Only the exact strings E and W match;
    ''' anything else, empty included, gives pierUnknown.
    ''' </summary>
    Function m_SideOfPier_Convert(ByVal s As String) As PierSide
        Select Case s

            Case "E" : Return PierSide.pierEast
            Case "W" : Return PierSide.pierWest
            Case Else : Return PierSide.pierUnknown
        End Select

    End Function

    ''' <summary>
    ''' Side of pier from the stored part: B and D mean west, A and C mean east, and PartUnknown
    ''' leaves pierUnknown. When the diagram setting is on, each part's setting letter replaces that
    ''' default. For example, Az 100 gives PartA, and a Part A setting of W turns the default east
    ''' into west.
    ''' </summary>
    Public ReadOnly Property m_SideOfPier() As PierSide
        Get
            Dim Part_Of_The_Sky As Class_Telescope.PartsOfTheSky = Class_Telescope.PartsOfTheSky.PartUnknown
            Dim SOP As PierSide
            Part_Of_The_Sky = PartOfTheSky
            SOP = PierSide.pierUnknown
            If Part_Of_The_Sky = PartsOfTheSky.PartB Or Part_Of_The_Sky = PartsOfTheSky.PartD Then SOP = ASCOM.DeviceInterface.PierSide.pierWest
            If Part_Of_The_Sky = PartsOfTheSky.PartA Or Part_Of_The_Sky = PartsOfTheSky.PartC Then SOP = ASCOM.DeviceInterface.PierSide.pierEast
            If My.Settings.Def_SideOfPier_From_Diagram Then
                Select Case Part_Of_The_Sky
                    Case PartsOfTheSky.PartA : SOP = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_A)
                    Case PartsOfTheSky.PartB : SOP = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_B)
                    Case PartsOfTheSky.PartC : SOP = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_C)
                    Case PartsOfTheSky.PartD : SOP = m_SideOfPier_Convert(My.Settings.Def_SideOfPier_Diagram_Part_D)
                End Select
            End If
            Return SOP
        End Get
    End Property

    ''' <summary>
    ''' Swaps east and west and keeps pierUnknown as it is.
    ''' </summary>
    Public Function SideOfPier_Invers(ByVal ScopePierSide As ASCOM.DeviceInterface.PierSide) As ASCOM.DeviceInterface.PierSide
        Select Case ScopePierSide
            Case PierSide.pierEast : Return PierSide.pierWest
            Case PierSide.pierWest : Return PierSide.pierEast
            Case PierSide.pierUnknown : Return PierSide.pierUnknown
        End Select
    End Function

    ''' <summary>
    ''' Cached result of the last poll; no driver call.
    ''' </summary>
    Public ReadOnly Property SideOfPier() As ASCOM.DeviceInterface.PierSide
        Get
            Return Local_SideOfPier
        End Get
    End Property

    ''' <summary>
    ''' Settings apply in order, and later ones win. SideOfPier_Use takes the driver value when the
    ''' connect probe succeeded, falling back to m_SideOfPier when the driver answers unknown or
    ''' cannot report. Calculate or From_Diagram then replace it with m_SideOfPier, and Invers flips
    ''' the result last. With none of the first three set, the result is pierUnknown. For example,
    ''' Use on, a driver answer of pierUnknown and a stored PartD give west, which Invers turns to
    ''' east.
    ''' </summary>
    Public ReadOnly Property SideOfPier_Calculate() As ASCOM.DeviceInterface.PierSide
        Get
            Dim SOP1 As PierSide
            SOP1 = PierSide.pierUnknown
            If My.Settings.Def_SideOfPier_Use Then
                SOP1 = PierSide.pierUnknown
                If Local_can_Get_PierSide Then
                    ' Late-bound driver read; an exception here ends the whole poll through the
                    ' catch in Get_Telescope_Status.
                    SOP1 = O_Telescope.SideOfPier
                    If SOP1 = PierSide.pierUnknown Then SOP1 = m_SideOfPier
                Else
                    SOP1 = m_SideOfPier
                End If
            End If
            If My.Settings.Def_SideOfPier_Calculate Then SOP1 = m_SideOfPier
            If My.Settings.Def_SideOfPier_From_Diagram Then SOP1 = m_SideOfPier
            If My.Settings.Def_SideOfPier_Invers Then SOP1 = SideOfPier_Invers(SOP1)
            ' Writes the cache, so reading this property outside a poll also changes what
            ' SideOfPier returns.
            Local_SideOfPier = SOP1
            SideOfPier_Calculate = Local_SideOfPier
            Return SideOfPier_Calculate
        End Get
    End Property

    ''' <summary>
    ''' Builds a label such as Side E-Part A. The side comes from the argument, but the part always
    ''' comes from the stored PartOfTheSky, not from the side passed in.
    ''' </summary>
    Public ReadOnly Property SideOfPier_ToString(ByVal SideOfPier As ASCOM.DeviceInterface.PierSide)
        Get
            Dim Tel_SideOfPier As String = ""
            Select Case SideOfPier
                Case Is = PierSide.pierEast : Tel_SideOfPier = "Side E"
                Case Is = PierSide.pierWest : Tel_SideOfPier = "Side W"
                Case Else : Tel_SideOfPier = "Side I"
            End Select
            Tel_SideOfPier = Tel_SideOfPier & "-" & PartOfTheSky_ToString(PartOfTheSky)
            Return Tel_SideOfPier
        End Get
    End Property


    ''' <summary>
    ''' Logs the target in sexagesimal form and forwards it. Any failure sets error 4005 and shows a
    ''' message instead of raising, so the caller gets no exception.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        Try
            log.AddToLog(48, DomeAzCounter, "Alt: " & FmtSexa(Alt, True) & " Az: " & FmtSexa(Az, True))
            DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_GoToAltAz, FmtSexa(Alt, True), FmtSexa(Az, True)), "", "")
            O_Telescope.Slew_To_AltAz(Alt, Az, Sync)
        Catch ex As Exception
            DriverError.ErrorNum = 4005
            My_Msg_Box("Telescope have problem with Slew to AltAz command", MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for RA/Dec: RA is logged with hour formatting and Dec with degree formatting,
    ''' and a failure sets error 4006.
    ''' </summary>
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Try
            log.AddToLog(49, DomeAzCounter, "Ra: " & FmtSexaHour(Ra, True) & " Dec: " & FmtSexa(Dec, True))
            DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_GoToRaDec, FmtSexaHour(Ra, True), FmtSexa(Dec, True)), "", "")
            O_Telescope.Slew_To_RaDec(Ra, Dec, Sync)
        Catch ex As Exception
            DriverError.ErrorNum = 4006
            My_Msg_Box("Telescope have problem with Slew to RaDec command", MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' Skips silently when not connected. The park flag is cleared before the command is sent, and
    ''' driver exceptions reach the caller because there is no catch here.
    ''' </summary>
    Sub FindHome()
        If Me.Connect = False Then Exit Sub
        log.AddToLog(51, DomeAzCounter, "")
        DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_Home, "", ""), "", "")
        Me.Local_ScopeAtPark = False
        O_Telescope.FindHome()
    End Sub


    ''' <summary>
    ''' Park state from the source chosen by a settings string. A missing card, a disconnected
    ''' driver, a driver that cannot park or an unknown sensor type leaves the cached value to be
    ''' returned. An exception skips the Return, so the getter yields the False assigned at the top.
    ''' </summary>
    Public ReadOnly Property AtPark() As Boolean
        Get
            AtPark = False
            Try
                Select Case My.Settings.Def_TelescopeParkSensorType
                    Case "MiveVia Card Telescope AtPark Sensor"
                        If card IsNot Nothing Then
                            ' The card type picks which status block holds the at-home bit: the
                            ' dome card uses the main status, and the clamshell and roll-off roof
                            ' cards use the slave status; other cards report not parked.
                            Select Case card.CardType
                                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13 : Me.Local_ScopeAtPark = (card.Status_Main.TelescopeAtHome = CheckState.Checked)
                                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13 : Me.Local_ScopeAtPark = (card.Status_Slave.TelescopeAtHome = CheckState.Checked)
                                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13 : Me.Local_ScopeAtPark = (card.Status_Slave.TelescopeAtHome = CheckState.Checked)
                                Case Else : Me.Local_ScopeAtPark = False
                            End Select
                        End If

                    Case "Telescope Driver AtPark Solution"
                        If O_Telescope.Connect Then
                            If O_Telescope.CanPark Then
                                If O_Telescope.AtPark Then
                                    Me.Local_ScopeAtPark = True
                                Else
                                    Me.Local_ScopeAtPark = False
                                End If
                            End If
                        End If

                    ' Compares the last polled Alt/Az with the park position after rounding to one
                    ' decimal, and both axes must match. Alt 0.04 rounds to 0.0 and matches a park
                    ' Alt of 0, while 0.06 rounds to 0.1 and does not.
                    Case "Telescop Alt/Az Position"
                        If O_Telescope.Connect Then
                            Dim Round_Num_Count% = 1
                            Dim Tel_round_Alt# = Math.Round(Alt, Round_Num_Count)
                            Dim Tel_round_Az# = Math.Round(Az, Round_Num_Count)
                            Dim Tel_Park_round_Alt# = Math.Round(My.Settings.Def_TelescopeAtPark_Alt, Round_Num_Count)
                            Dim Tel_Park_round_Az# = Math.Round(My.Settings.Def_TelescopeAtPark_Az, Round_Num_Count)
                            Me.Local_ScopeAtPark = (Tel_round_Alt = Tel_Park_round_Alt And Tel_round_Az = Tel_Park_round_Az)
                        End If


                    Case Else 'Technical Telescop Atpark sensor connected to board
                End Select
                Return Local_ScopeAtPark
            Catch ex As Exception
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The getter refreshes the cached flag through AtPark. The setter is untyped: True parks and
    ''' False unparks by the method in Def_TelescopeParkMethod, which is a separate setting from the
    ''' sensor type AtPark reads.
    ''' </summary>
    Public Property Park()

        Get
            Me.Local_ScopeAtPark = AtPark
            Return Local_ScopeAtPark
        End Get

        Set(ByVal Value)
            Try
                'It mean that wehave got order to Park or as first Dome Control Mode at Power On or due to Power lost
                'In this case we should park Dome First and send Scope To  Home after Dome parked or
                'fall back mode at PowerOn Dome Parking  have top priority and Telescope should wait to Dome fall down to Dome
                'Telescope Parking routine should  
                If Value = True Then
                    log.AddToLog(44, DomeAzCounter, "")
                    DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_Park, "", ""), "", "")
                    ' Alt/Az method: slew to the stored park position when the mount can slew,
                    ' then stop tracking even if no slew was sent. Driver method: use the driver's
                    ' own Park, and only when CanPark. Any other method value only logs.
                    Select Case My.Settings.Def_TelescopeParkMethod
                        Case "Telescop Alt/Az Position"
                            If Me.Connect Then
                                If Me.CanSlew Then
                                    Me.Slew_To_AltAz(My.Settings.Def_TelescopeAtPark_Alt, My.Settings.Def_TelescopeAtPark_Az, My.Settings.Def_Telescope_Sync_Slave)
                                End If
                                Me.Tracking = False
                            End If

                        Case "Telescope Driver AtPark Solution"
                            If Me.Connect Then
                                If Me.CanPark Then O_Telescope.Park = Value
                            End If
                        Case Else
                    End Select
                End If
            Catch ex As Exception
            End Try

            ' Unparking mirrors parking. The Alt/Az method only restarts tracking, while the
            ' driver method unparks and restarts tracking only if the driver can park. Both blocks
            ' swallow exceptions, so the caller sees no error.
            Try
                'It mean that wehave got order to Park or as first Dome Control Mode at Power On or due to Power lost
                'In this case we should park Dome First and send Scope To  Home after Dome parked or
                'fall back mode at PowerOn Dome Parking  have top priority and Telescope should wait to Dome fall down to Dome
                'Telescope Parking routine should  
                If Value = False Then
                    log.AddToLog(45, DomeAzCounter, "")
                    DomeAction_List_Log_Add(Action_Command_To_Txt(Action_Command.Scope_UnPark, "", ""), "", "")
                    Select Case My.Settings.Def_TelescopeParkMethod
                        Case "Telescop Alt/Az Position"
                            If Me.Connect Then
                                Me.Tracking = True
                            End If

                        Case "Telescope Driver AtPark Solution"
                            If Me.Connect Then
                                If Me.CanPark Then
                                    O_Telescope.Park = Value

                                    Me.Tracking = True
                                End If
                            End If
                        Case Else
                    End Select
                End If
            Catch ex As Exception
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Builds a short status such as AtPark Track Conn or Slew Disconnected, trimmed of the leading
    ''' space. Each read queries the park source and, through Slewing, Tracking and Connect, the
    ''' driver; any exception replaces the whole text with Error.
    ''' </summary>
    Public ReadOnly Property TelescopeStatusTxt() As String
        Get
            Dim Wsp0 = "", Wsp1 As String = "", Wsp2 As String = "", Wsp3 As String = ""
            Try
                If AtPark Then Wsp3 = Wsp3 & "AtPark"
                'Only moviing telescope ( no telescope with rates ) is in "slewing" state
                If Me.Slewing Then Wsp3 = Wsp3 & " Slew"
                If Tracking Then Wsp3 = Wsp3 & " Track"
                If Me.Connect = True Then Wsp3 = Wsp3 & " Conn" Else Wsp3 = Wsp3 & " Disconnected"
            Catch ex As Exception
                Wsp3 = "Error"
            End Try
            Return (Wsp3.Trim)
        End Get
    End Property

    ''' <summary>
    ''' The getter needs an existing wrapper and has no catch. The setter shows a failure in a
    ''' message box and carries on.
    ''' </summary>
    Public Property UTCDate() As System.DateTime
        Get
            Return O_Telescope.UTCDate
        End Get
        Set(ByVal value As System.DateTime)
            Try
                O_Telescope.UTCDate = value
            Catch ex As Exception
                My_Msg_Box("Set Telescope Time Error-UTC: " & value, MsgBoxStyle.Information, "")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' With calculated slewing, the getter returns what the last poll stored. Otherwise it asks the
    ''' driver, reporting False while parked or when the read throws. The setter only writes the
    ''' cache.
    ''' </summary>
    Public Property Slewing() As Boolean
        Get
            If My.Settings.Def_Telescope_Calculate_Sleving = False Then
                Try
                    If AtPark Then
                        Local_Slewing = False
                    Else
                        Local_Slewing = O_Telescope.Slewing
                    End If
                Catch ex As Exception
                    Local_Slewing = False
                End Try
            End If
            Return Local_Slewing
        End Get
        Set(ByVal value As Boolean)
            Local_Slewing = value
        End Set
    End Property

    ''' <summary>
    ''' Site properties return values cached at wrapper creation or by Site_Lat_Long_Elevation; they
    ''' do not read settings or the driver on each call.
    ''' </summary>
    Public ReadOnly Property Site_Latitude() As Double
        'E-n S-w
        Get
            Return Local_Site_Lat
        End Get
    End Property

    Public ReadOnly Property Site_Longitude() As Double
        'E-n S-w
        Get
            Return Local_Site_Long
        End Get
    End Property

    Public ReadOnly Property Site_Elevation() As Double
        'meters
        Get
            Return Local_Site_Elevation
        End Get
    End Property

    ''' <summary>
    ''' Builds a signed D:M:S string and converts it with DMSToDegrees. Direction N gives plus and
    ''' any other value gives minus, so degrees 52, minutes 13, seconds 30 north become +52:13:30,
    ''' which is 52.225.
    ''' </summary>
    Public Shared Function Get_Site_Latitude_From_Settings() As Double
        Get_Site_Latitude_From_Settings = 0
        Dim Lat As String = ""
        If My.Settings.Def_Site_Latitude_Direction = "N" Then Lat = "+" Else Lat = "-"
        Lat = Lat & My.Settings.Def_Site_Latitude_Degrees.ToString
        Lat = Lat & ":" & My.Settings.Def_Site_Latitude_Minutes.ToString
        Lat = Lat & ":" & My.Settings.Def_Site_Latitude_Seconds.ToString
        Get_Site_Latitude_From_Settings = ASCOMUtilitiesUtil.DMSToDegrees(Lat)
    End Function

    ''' <summary>
    ''' Same scheme for longitude: E is positive and anything else negative, so 21:0:0 with
    ''' direction W gives -21.
    ''' </summary>
    Public Shared Function Get_Site_Longitude_From_Settings() As Double
        Get_Site_Longitude_From_Settings = 0
        Dim Long1 As String = ""
        If My.Settings.Def_Site_Longitude_Direction = "E" Then Long1 = "+" Else Long1 = "-"
        Long1 = Long1 & My.Settings.Def_Site_Longitude_Degrees.ToString
        Long1 = Long1 & ":" & My.Settings.Def_Site_Longitude_Minutes.ToString
        Long1 = Long1 & ":" & My.Settings.Def_Site_Longitude_Seconds.ToString
        Get_Site_Longitude_From_Settings = ASCOMUtilitiesUtil.DMSToDegrees(Long1)
    End Function

    ''' <summary>
    ''' Elevation is taken from settings as it is, with no sign or unit handling.
    ''' </summary>
    Public Shared Function Get_Site_Elevation_From_Settings() As Double
        Get_Site_Elevation_From_Settings = My.Settings.Def_Site_Elevation
    End Function

    ''' <summary>
    ''' Getter and setter move the site in opposite directions. Reading copies the driver's site
    ''' into the cached fields and returns 0. Writing ignores its value, reloads the site from
    ''' settings and sends it to the wrapper in the order elevation, longitude, latitude. Both need
    ''' an existing wrapper.
    ''' </summary>
    Public Property Site_Lat_Long_Elevation(ByVal ScType As String)
        'Return value Not important 
        Get
            Dim ScopeReturn As Object = 0

            'To chronic problem with System.InvalidCastException led me to this solution
            Local_Site_Lat = O_Telescope.Site_Latitude
            Local_Site_Long = O_Telescope.Site_Longitude
            Local_Site_Elevation = O_Telescope.Site_Elevation

            Return ScopeReturn

        End Get
        Set(value)
            ' The value is not used: the site of the settings is written into the telescope.
            Local_Site_Lat = Get_Site_Latitude_From_Settings()
            Local_Site_Long = Get_Site_Longitude_From_Settings()
            Local_Site_Elevation = Get_Site_Elevation_From_Settings()
            O_Telescope.Site_Info_Set(Local_Site_Elevation, Local_Site_Long, Local_Site_Lat)
        End Set
    End Property

    ''' <summary>
    ''' The _Txt properties format the values from the last poll and do not query the driver.
    ''' </summary>
    Public ReadOnly Property Az_Txt()
        Get
            Return FmtSexa(Local_Az, True)
        End Get
    End Property

    Public ReadOnly Property Alt_Txt()
        Get
            Return FmtSexa(Local_Alt, True)
        End Get
    End Property

    Public ReadOnly Property Ra_Txt()
        Get
            Return FmtSexaHour(Local_Ra, True)
        End Get
    End Property

    Public ReadOnly Property Dec_Txt()
        Get
            Return FmtSexa(Local_Dec, True)
        End Get
    End Property

    Public ReadOnly Property HourAngle_Txt()
        Get
            Return FmtSexa(Local_HourAngle, True)
        End Get
    End Property

    ''' <summary>
    ''' Hour angle in hours from the polled Alt/Az: the Transform turns the position back into
    ''' RA/Dec, and the RA is subtracted from local sidereal time. Wsp_Ra and Wsp_Dec are copies, so
    ''' the RA and Dec the conversion returns leave Local_Ra and Local_Dec untouched. When
    ''' Global_Telescope is Nothing, the getter returns 0 and writes no cache.
    ''' </summary>
    Public ReadOnly Property HourAngle_Calculate() As Double
        Get

            If Global_Telescope IsNot Nothing Then
                Dim Wsp_Ra = Local_Ra, Wsp_Dec = Local_Dec, TelescopeHourAngleInRadians As Double = 0

                AltAz_To_RaDec(degrad(Global_Telescope.Site_Latitude), degrad(Global_Telescope.Site_Longitude), Global_Telescope.Site_Elevation, degrad(Local_Alt), degrad(Local_Az), TelescopeHourAngleInRadians, Wsp_Dec, Wsp_Ra)
                Local_HourAngle = radhr(TelescopeHourAngleInRadians)
                Return Local_HourAngle
            Else
                'Do nothing at Start
            End If
        End Get
    End Property

    Public ReadOnly Property Alt() As Double
        Get
            Return Local_Alt
        End Get
    End Property

    Public ReadOnly Property Az() As Double
        Get
            Return Local_Az
        End Get
    End Property

    Public ReadOnly Property Ra() As Double
        Get
            Return Local_Ra
        End Get
    End Property

    Public ReadOnly Property Dec() As Double
        Get
            Return Local_Dec
        End Get
    End Property

    Public ReadOnly Property HourAngle() As Double
        Get
            Return Local_HourAngle
        End Get
    End Property

    ''' <summary>
    ''' Error states reported by the wrapper and copied on each poll. Only BadAltAz changes how this
    ''' class works, by switching to Alt/Az computed from RA/Dec.
    ''' </summary>
    Enum ErrorInfo
        noError
        UnexpectedError
        BadAltAz
        BadRaDec
        BadSleving
        BadTracking
        BadAtPark
        BadSideOfPier
    End Enum

    ' These two calculate between RA, Dec, and Alt,Az.
    '
    ' These calculations should be performed using these optional parameters
    ' when greater accuracy is required:
    '
    ' - Pressure (millibars or hectoPascals)
    ' - Temperature (Celsius)
    ' - Atmospheric water vapor pressure (millibars or hectoPascals)
    ' - Wavelength of interest (microns).
    '
    ' In most cases, adequate accuracy is obtained just by using site pressure
    ' and a nominal temperature for your region (10C for UK).  If pressure is
    ' not provided, 1010 mb is assumed.  If temperature is not specified, 10C
    ' is assumed.
    '
    ' The default wavelength of 0.55 microns (green light) should be adequate
    ' for most applications.
    '
    Dim transform As ASCOM.Astrometry.Transform.Transform = New ASCOM.Astrometry.Transform.Transform()
    ''' <summary>
    ''' NOVAS instance used for Greenwich sidereal time in AltAz_To_RaDec and LocalSideralTime. The
    ''' Transform above is also shared, and each conversion sets the site on it before use, so no
    ''' site values carry over between calls.
    ''' </summary>
    Dim AstrometryNOVASNOVAS31 As New ASCOM.Astrometry.NOVAS.NOVAS31()

    'In this function I make simple mistake  I couldn'get right true north
    Public Sub AltAz_To_RaDec(ByVal SiteLatitude As Double, ByVal SiteLongitude As Double, ByVal SiteElevation As Double, ByVal TelescopeAltitudeInRadians As Double, ByVal TelescopeAzimuthInRadians As Double, ByRef TelescopeHourAngleInRadians As Double, ByRef TelescopeDecInRadians As Double, ByRef TelescopeRaInRadians As Double)
        Dim TelescopeRaInHours As Double = 0.0
        Dim TelescopeDecInDegrees As Double = 0.0

        ' Radian inputs are turned into degrees for the Transform, which returns topocentric RA in
        ' hours and Dec in degrees.
        transform.SiteLongitude = raddeg(SiteLongitude)
        transform.SiteLatitude = raddeg(SiteLatitude)
        transform.SiteElevation = SiteElevation
        transform.SetAzimuthElevation(raddeg(TelescopeAzimuthInRadians), raddeg(TelescopeAltitudeInRadians))

        TelescopeRaInHours = transform.RATopocentric
        TelescopeDecInDegrees = transform.DECTopocentric

        ' Greenwich apparent sidereal time for the current Julian date, with the low part of the
        ' date and delta T both 0; NOVAS returns it in hours from 0 to 24.
        Dim jd As Double = ASCOMUtilitiesUtil.JulianDate
        Dim GreenwichSiderealTimeInHours As Double = 0.0

        AstrometryNOVASNOVAS31.SiderealTime(jd, 0.0, 0.0, GstType.GreenwichApparentSiderealTime, Method.CIOBased, Accuracy.Full, GreenwichSiderealTimeInHours)
        ' Aha good info to hour stuff 

        Dim SiteLongitudeInDegrees As Double = raddeg(SiteLongitude)
        Dim SiteLongitudeInHours As Double = deghr(SiteLongitudeInDegrees)
        ' Local sidereal time is longitude in hours plus GST, wrapped once into 0 to 24. One step
        ' is enough because GST stays within 0 to 24 and longitude within plus or minus 12 hours.
        ' GST 23.5 at a longitude of 1.5 h gives 25, which becomes 1.0.
        Dim LocalSiderealTime As Double = SiteLongitudeInHours + GreenwichSiderealTimeInHours
        If LocalSiderealTime > 24 Then LocalSiderealTime = LocalSiderealTime - 24
        If LocalSiderealTime < 0 Then LocalSiderealTime = LocalSiderealTime + 24

        ' Hour angle is LST minus RA, then moved into the range -π to π. LST 2 h and RA 22 h give
        ' -20 h, which is -300° or about -5.236 rad; adding 2π gives about 1.047 rad, which is 4
        ' h.
        TelescopeHourAngleInRadians = degrad(hrdeg(LocalSiderealTime - TelescopeRaInHours))

        If TelescopeHourAngleInRadians < 0.0 Then TelescopeHourAngleInRadians += 2 * Math.PI
        If TelescopeHourAngleInRadians > Math.PI Then TelescopeHourAngleInRadians -= 2 * Math.PI

        ' Dec and RA are also returned in radians through the ByRef parameters.
        TelescopeDecInRadians = degrad(TelescopeDecInDegrees)
        TelescopeRaInRadians = degrad(hrdeg(TelescopeRaInHours))
    End Sub

    ''' <summary>
    ''' Each radian input goes through raddeg before reaching the Transform, whose SetTopocentric
    ''' reads RA in hours and Dec in degrees. The topocentric azimuth and elevation come back in
    ''' radians through the ByRef parameters.
    ''' </summary>
    Public Sub RaDec_To_AltAz(ByVal SiteLatitude As Double, ByVal SiteLongitude As Double, ByVal SiteElevation As Double, ByRef TelescopeAltitude As Double, ByRef TelescopeAzimuth As Double, ByVal TelescopeRa As Double, ByVal TelescopeDec As Double)

        transform.SiteLongitude = raddeg(SiteLongitude)
        transform.SiteLatitude = raddeg(SiteLatitude)
        transform.SiteElevation = SiteElevation

        transform.SetTopocentric(raddeg(TelescopeRa), raddeg(TelescopeDec))


        TelescopeAzimuth = degrad(transform.AzimuthTopocentric)
        TelescopeAltitude = degrad(transform.ElevationTopocentric)

    End Sub

    ''' <summary>
    ''' Returns the wrapper's object info as text, or an empty string when the wrapper is missing or
    ''' the read or conversion fails.
    ''' </summary>
    Public ReadOnly Property ObjectInfo() As String
        'This works only for object searching
        'Sky program should get rid off  scope.SlewToObject ("M51") direct link between Sky program and current displayed Sky Object
        Get
            Dim Ret_String = ""

            Try
                Dim oi As Object
                oi = O_Telescope.ObjectInfo
                Ret_String = CStr(oi)
            Catch ex As Exception
            End Try
            Return Ret_String
        End Get
    End Property

    ''' <summary>
    ''' Forwards the RA and Dec rates; a failure is shown with the driver's message rather than
    ''' raised.
    ''' </summary>
    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        Try
            O_Telescope.SetRates(ra, dec)
        Catch ex As Exception
            Dim Wsp_Msg As String = ""
            Wsp_Msg = Wsp_Msg & "There is the problem with Telescope SetRate function" & vbCrLf
            Wsp_Msg = Wsp_Msg & ex.Message
            My_Msg_Box(Wsp_Msg, MsgBoxStyle.Information, "")
        End Try

    End Sub

    ''' <summary>
    ''' Local sidereal time in hours, computed from the clock on each read with the longitude taken
    ''' straight from settings, not from the cached site. It uses the same GST and wrap steps as
    ''' AltAz_To_RaDec.
    ''' </summary>
    Public ReadOnly Property LocalSideralTime() As Double
        Get
            Dim GreenwichSiderealTimeInHours As Double, JulDate1 As Double
            Dim SiteLongitudeInHours As Double, LocalSiderealTime As Double
            JulDate1 = ASCOMUtilitiesUtil.JulianDate  'Get currenty time and return as SiderealTime
            GreenwichSiderealTimeInHours = 0.0

            AstrometryNOVASNOVAS31.SiderealTime(JulDate1, 0.0, 0.0, GstType.GreenwichApparentSiderealTime, Method.CIOBased, Accuracy.Full, GreenwichSiderealTimeInHours)
            SiteLongitudeInHours = deghr(Get_Site_Longitude_From_Settings())
            LocalSiderealTime = SiteLongitudeInHours + GreenwichSiderealTimeInHours
            If LocalSiderealTime > 24 Then LocalSiderealTime = LocalSiderealTime - 24
            If LocalSiderealTime < 0 Then LocalSiderealTime = LocalSiderealTime + 24
            Return LocalSiderealTime
        End Get
    End Property
    ''' <summary>
    ''' Focus motion codes, four values: slow and fast, each inward and outward.
    ''' </summary>
    Enum FocusControl
        SlowIn = 1
        SlowOut = 2
        FastIn = 3
        FastOut = 4
    End Enum


End Class
