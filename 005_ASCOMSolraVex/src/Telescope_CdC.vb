' Mirrors a telescope's state by sending text commands to a CdC socket interface on localhost and
' caching the replies in fields that the properties expose. Each command opens a fresh connection,
' discards one line, sends the command and returns one reply line, or an empty string on any
' failure. Get_Telescope_Status polls RA/Dec and infers slewing by comparing the new position with
' the previous poll. It then copies the current values into the m_Old_ fields, which are restored
' whenever a poll throws. Site data travels as one LAT:/LON:/ALT:/OBS: string, read by the
' constructor and rewritten by Site_Info_Set.
#Region "Imports"

Imports System.Math
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
#End Region

Public Class Telescope_CdC
    Dim m_RightAscension As Double = 0
    Dim m_Declination As Double = 0
    Dim m_Altitude As Double = 0
    Dim m_Azimuth As Double = 0
    Dim m_SideOfPier As ASCOM.DeviceInterface.PierSide
    Dim m_Slewing As Boolean = False
    Dim m_AtPark As Boolean = False
    Dim m_site_Elevation As Double = 0
    Dim m_site_Longitude As Double = 0
    Dim m_site_Latitude As Double = 0
    Dim m_site_Name As String = ""

    Dim m_Connected As Boolean = False
    Dim m_CanGetSideOfPier As Boolean = False
    Dim m_CanSlew As Boolean = False
    Dim m_CanSlewAsync As Boolean = False
    Dim m_CanPark As Boolean = False
    Dim m_Tracking As Boolean = False

    ''' <summary>
    ''' Snapshot of the last completed poll: it is the baseline for slew detection and the fallback
    ''' restored by both status methods when a poll throws.
    ''' </summary>
    Dim m_Old_Ra As Double = 0
    Dim m_Old_Dec As Double = 0
    Dim m_Old_Alt As Double = 0
    Dim m_Old_Az As Double = 0
    Dim m_Old_AtPark As Boolean = False
    Dim m_Old_Slewing As Boolean = False
    Dim m_Old_Tracking As Boolean = False
    Dim m_Old_SideOfPier As ASCOM.DeviceInterface.PierSide = PierSide.pierUnknown

    ''' <summary>
    ''' Read from settings once per instance; every command below goes to this port.
    ''' </summary>
    Dim m_CdC_Port As Long = My.Settings.Def_Telescope_IP_Port_For_CdC

    Dim m_errorInfo As Class_Telescope.ErrorInfo

    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return (m_errorInfo)
        End Get
    End Property

    ''' <summary>
    ''' Send a command to CdC socket interface, get result and return it
    ''' </summary>
    Private Function Cdc_Command(ByVal Port As Long, ByVal Command As String, ByVal Parameter As String) As String
        ' Stays empty if any step throws, so callers parsing the reply fail and land in their own
        ' Catch blocks.
        Dim result As String = ""
        Dim TCP As Object
        Try
            TCP = CreateObject("Socket.TCP")
            TCP.Host = "localhost:" & CStr(Port).Trim
            TCP.open()
            ' The first line after connecting is read and ignored, so the getline below returns
            ' the line that answers the command.
            Dim line As Object = TCP.getline

            ' A command without a parameter is sent bare, e.g. "GETOBS"; with one, a single space
            ' joins them, e.g. "SETOBS LAT:...".
            If Parameter <> "" Then
                Command = Command + " " + Parameter
            End If
            TCP.sendline(Command)

            result = TCP.getline

            TCP.Close()
            TCP = Nothing

        Catch ex As Exception
        Finally
            ' On the normal path TCP is already Nothing, so this runs only after an exception;
            ' errors from this second Close are swallowed.
            If TCP IsNot Nothing Then
                Try
                    TCP.Close()
                Catch
                End Try
                TCP = Nothing
            End If
        End Try
        Return result
    End Function
    Private Property CdC_Site_Info() As String
        Get
            Return Cdc_Command(m_CdC_Port, "GETOBS", "")
        End Get
        Set(ByVal SiteInfo As String)
            Cdc_Command(m_CdC_Port, "SETOBS", SiteInfo)
        End Set
    End Property

    Public Sub CdC_Get_Telescope_Status()
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            Dim Result As String = ""
            Dim Ra As Double = 0
            Dim Dec As Double = 0

            Dim Ra_string As String
            Dim Dec_string As String

            ' The reply is split at its first space. For "12:30:00 +45:00:00" (18 chars), SepIndex
            ' is 8, RA is chars 0–7 and Dec is the 9 chars from index 9. An empty reply gives
            ' SepIndex -1, and Substring throws.
            Result = Cdc_Command(m_CdC_Port, "GETSCOPERADEC", "")
            Dim SepIndex As Integer = Result.IndexOf(" ")

            Ra_string = Result.Substring(0, SepIndex)
            Dec_string = Result.Substring(SepIndex + 1, Result.Length - 1 - SepIndex)
            Ra = Astro32.HMS_To_Hours(Ra_string)
            Dec = Astro32.DMS_To_Degrees(Dec_string)

            m_RightAscension = Ra
            m_Declination = Dec
            ' The reply carries no pier or park data, so each successful poll resets them.
            m_SideOfPier = PierSide.pierUnknown
            m_AtPark = False

            m_Connected = True
            m_errorInfo = Class_Telescope.ErrorInfo.BadAltAz

        Catch ex As Exception
            ' On any failure the last snapshot is restored and the instance is marked
            ' disconnected.
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            m_Connected = False
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

    ''' <summary>
    ''' Connect is set before any command is sent. If Site_Info_Get throws, e.g. on an empty GETOBS
    ''' reply, the first status poll is skipped and the error is swallowed.
    ''' </summary>
    Public Sub New()

        m_errorInfo = Class_Telescope.ErrorInfo.noError

        Try
            Connect = True

            CanPark = False
            CanSlew = False
            CanSlewAsync = False
            CanGetSideOfPier = False

            Site_Info_Get()

            Get_Telescope_Status()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Parameters and result are untyped. Values are compared after rounding to 2 decimals: 12.344
    ''' vs 12.3449 both give 12.34 (no change), while 12.344 vs 12.346 give 12.34 vs 12.35
    ''' (changed).
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim Digits = 2
        Return (Round(Old_Dec, Digits) <> Round(Declination, Digits)) Or (Round(Old_Ra, Digits) <> Round(RightAscension, Digits))
    End Function
    Public Sub Get_Telescope_Status()
        Try
            CdC_Get_Telescope_Status()

            ' Any change since the last poll counts as slewing. The first poll compares against
            ' the initial 0/0 snapshot, so it reports slewing unless the scope is at RA 0, Dec 0.
            ' A failed poll restores the snapshot, so the position matches it and Slewing becomes
            ' False.
            If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                m_Slewing = True
            Else
                m_Slewing = False
            End If

            m_AtPark = AtPark

            ' The snapshot is refreshed only after the comparison, so the next poll compares
            ' against this one.
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier
        Catch ex As Exception
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
        End Try
    End Sub
    Public Property CanSlew As Boolean
        Set(value As Boolean)
            m_CanSlew = value
        End Set
        Get
            Return m_CanSlew
        End Get
    End Property
    Public Property CanSlewAsync As Boolean
        Set(value As Boolean)
            m_CanSlewAsync = value
        End Set
        Get
            Return m_CanSlewAsync
        End Get
    End Property
    Public Property CanPark As Boolean
        Set(value As Boolean)
            m_CanPark = value
        End Set
        Get
            Return m_CanPark
        End Get
    End Property
    Public Property CanGetSideOfPier As Boolean
        Set(value As Boolean)
            m_CanGetSideOfPier = value
        End Set
        Get
            Return m_CanGetSideOfPier
        End Get
    End Property
    Public Property Connect As Boolean
        Set(value As Boolean)
            m_Connected = value
        End Set
        Get
            Return m_Connected
        End Get
    End Property
    ReadOnly Property Position_RightAscension As Double
        Get
            Return m_RightAscension
        End Get
    End Property
    ReadOnly Property Position_Declination As Double
        Get
            Return m_Declination
        End Get
    End Property
    ReadOnly Property Position_Azimuth As Double
        Get
            Return m_Azimuth
        End Get
    End Property
    ReadOnly Property Position_Altitude As Double
        Get
            Return m_Altitude
        End Get
    End Property
    ReadOnly Property SideOfPier As ASCOM.DeviceInterface.PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property

    ReadOnly Property Slewing As Boolean
        Get
            Return m_Slewing
        End Get
    End Property

    ReadOnly Property AtPark As Boolean
        Get
            Return m_AtPark
        End Get
    End Property
    ''' <summary>
    ''' Only changes the cached flag; no command is sent.
    ''' </summary>
    Public Property Park
        Set(value)
            m_AtPark = value
        End Set
        Get
            Return m_AtPark
        End Get
    End Property
    Public Sub FindHome()

    End Sub

    ''' <summary>
    ''' Both slew methods always throw; the constructor sets the CanSlew flags to False to match.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, Sync As Boolean)
        Throw New ASCOM.PropertyNotImplementedException("Can't slew to AltAz")
    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, Sync As Boolean)
        Throw New ASCOM.PropertyNotImplementedException("Can't slew to RaDec")
    End Sub

    Public Property Tracking As Boolean
        Set(value As Boolean)
            m_Tracking = value
        End Set
        Get
            Return m_Tracking
        End Get
    End Property

    Public Property UTCDate As Date
        Set(value As Date)
            ' Ignore the request, use the computer clock always
        End Set
        Get
            Return My.Computer.Clock.GmtTime
        End Get
    End Property
    ''' <summary>
    ''' Parses the GETOBS reply using the positions of its four markers, assuming they appear in
    ''' LAT, LON, ALT, OBS order. A missing marker gives index -1, and Substring then throws to the
    ''' caller.
    ''' </summary>
    Public Sub Site_Info_Get()
        Dim SitePos As String
        Dim Site_Latitude_String As String
        Dim Site_Longitude_String As String
        Dim Site_Elevation_String As String
        Dim LatIdx, LongIdx, AltIdx, ObsIdx As Integer

        ' Get the site info in CdC format
        SitePos = CdC_Site_Info

        ' Find each position indicator
        LatIdx = SitePos.IndexOf("LAT:")
        LongIdx = SitePos.IndexOf("LON:")
        AltIdx = SitePos.IndexOf("ALT:")
        ObsIdx = SitePos.IndexOf("OBS:")

        ' Get data for latitude / longitude / elevation
        Site_Latitude_String = SitePos.Substring(LatIdx + 4, LongIdx - LatIdx - 4)
        Site_Longitude_String = SitePos.Substring(LongIdx + 4, AltIdx - LongIdx - 4)
        ' The length is one less than the gap, which drops the trailing "m" that Site_Info_Set
        ' writes after the elevation.
        Site_Elevation_String = SitePos.Substring(AltIdx + 4, ObsIdx - AltIdx - 5)

        ' Get Observatory name
        m_site_Name = SitePos.Substring(ObsIdx + 4, SitePos.Length - ObsIdx - 4)

        ' Convert from String to double
        m_site_Latitude = Astro32.ASCOMUtilitiesUtil.DMSToDegrees(Site_Latitude_String) ' Convert to real latitude
        ' The sign is flipped on reading, and Site_Info_Set flips it again on writing, so a round
        ' trip keeps the value.
        m_site_Longitude = -1 * Astro32.ASCOMUtilitiesUtil.DMSToDegrees(Site_Longitude_String) ' Convert to ASCOM longitude
        ' CInt rounds the elevation to a whole number.
        m_site_Elevation = CInt(Dome_TopLevel_Command.My_CDbl(Site_Elevation_String, "TempDecimal", "TempGroup"))
    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, ByVal Site_Latitude As Double)
        Dim Site_Pos As String

        ' Re-reads the site so the OBS: field keeps the current name. The cached latitude,
        ' longitude and elevation keep these pre-write values until Site_Info_Get runs again.
        Site_Info_Get() ' Get current site name

        Site_Pos = ""
        Site_Pos = Site_Pos + "LAT:" + Astro32.ASCOMUtilitiesUtil.DegreesToDMS(Site_Latitude, "d", "m", "s")
        Site_Pos = Site_Pos + "LON:" + Astro32.ASCOMUtilitiesUtil.DegreesToDMS(-1 * Site_Longitude, "d", "m", "s")
        ' The elevation is written with an "m" suffix, which Site_Info_Get strips on reading.
        Site_Pos = Site_Pos + "ALT:" + CStr(Site_Elevation).Trim() + "m"
        Site_Pos = Site_Pos + "OBS:" + m_site_Name

        CdC_Site_Info = Site_Pos
    End Sub

    Public ReadOnly Property Site_Elevation
        Get
            Return m_site_Elevation
        End Get
    End Property
    Public ReadOnly Property Site_Latitude
        Get
            Return m_site_Latitude
        End Get
    End Property
    ReadOnly Property Site_Longitude
        Get
            Return m_site_Longitude
        End Get
    End Property
    Public Sub SetupDialog()
    End Sub
End Class
