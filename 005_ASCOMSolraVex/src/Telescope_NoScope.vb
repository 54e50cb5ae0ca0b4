' Stands in for a telescope when no mount is attached: state lives in private fields that callers
' read through properties, and the constructor sets every capability flag to False.
' Get_Telescope_Status sets a fixed idle state: zero position, unknown pier side, not slewing, not
' parked, no error. Both slew requests throw PropertyNotImplementedException, so callers should
' check CanSlew first or catch the exception. Park and AtPark read the same field, and UTCDate
' reports the local machine's clock.
Imports ASCOM.DeviceInterface
Imports System.Math
Imports Arduino_SD_Dome_DLL
Imports DomeMapPoint_DLL
Imports System.Data.OleDb
Imports System.IO.File
Imports ZedGraph

Public Class Telescope_NoScope
    Dim m_RightAscension As Double = 0.0#
    Dim m_Declination As Double = 0.0#
    Dim m_Altitude As Double = 0.0#
    Dim m_Azimuth As Double = 0.0#
    Dim m_SideOfPier As PierSide
    Dim m_Slewing As Boolean = False
    Dim m_AtPark As Boolean = False
    Dim m_site_Elevation As Double = 0.0#
    Dim m_site_Longitude As Double = 0.0#
    Dim m_site_Latitude As Double = 0.0#
    Dim m_site_Name As String = ""
    Dim m_Connected As Boolean = False
    Dim m_CanGetSideOfPier As Boolean = False
    Dim m_CanSlew As Boolean = False
    Dim m_CanSlewAsync As Boolean = False
    Dim m_CanPark As Boolean = False
    Dim m_Tracking As Boolean = False
    ''' <summary>
    ''' Starts as noError; Get_Telescope_Status is the only code here that writes it, and it resets
    ''' it to noError.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property
    ''' <summary>
    ''' Starts disconnected with all capabilities off, then reads site info and resets the status.
    ''' Any exception from these calls is swallowed, so construction always completes.
    ''' </summary>
    Public Sub New()
        Try
            Connect = False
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
    ''' Rounds both declinations and both right ascensions to four decimals and returns True if
    ''' either pair differs. Example: 10.00001 against 10.00004 both round to 10.0000, giving False;
    ''' 10.00004 against 10.00006 become 10.0000 and 10.0001, giving True.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec As Object, ByVal Old_Ra As Object, ByVal Declination As Object, ByVal RightAscension As Object) As Object
        Dim Decimal_Digits As Integer = 4
        ' Compare to nearest 4 decimal places, gives a precision of ~ 1 arc second
        Old_Dec = Math.Round(Old_Dec, Decimal_Digits)
        Declination = Math.Round(Declination, Decimal_Digits)
        ' Sets the result from the declination test; the right ascension test is ORed into it
        ' below, so a change in either coordinate counts.
        ComparePosition = (Old_Dec <> Declination)
        Old_Ra = Math.Round(Old_Ra, Decimal_Digits)
        RightAscension = Math.Round(RightAscension, Decimal_Digits)
        ComparePosition = ComparePosition Or (Old_Ra <> RightAscension)
    End Function
    ''' <summary>
    ''' Only resets fields and reads nothing from hardware, so the position properties read zero
    ''' after this call.
    ''' </summary>
    Public Sub Get_Telescope_Status()
        ' Reset the telescope status to its defaults
        m_errorInfo = Class_Telescope.ErrorInfo.noError

        m_RightAscension = 0.0#
        m_Declination = 0.0#
        m_Altitude = 0.0#
        m_Azimuth = 0.0#
        ' Without this the field would keep its default of 0, which reads as pierEast.
        m_SideOfPier = PierSide.pierUnknown
        m_Slewing = False
        m_AtPark = False
    End Sub


    Public Property CanSlew() As Boolean
        Get
            Return m_CanSlew
        End Get

        Set(ByVal Value As Boolean)
            m_CanSlew = Value
        End Set
    End Property
    '
    Public Property CanSlewAsync() As Boolean
        Get
            Return m_CanSlewAsync
        End Get

        Set(ByVal Value As Boolean)
            m_CanSlewAsync = Value
        End Set
    End Property

    Public Property CanPark() As Boolean
        Get
            Return m_CanPark
        End Get

        Set(ByVal Value As Boolean)
            m_CanPark = Value
        End Set
    End Property

    Public Property CanGetSideOfPier() As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get

        Set(ByVal Value As Boolean)
            m_CanGetSideOfPier = Value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the flag; setting it opens no device and changes no other state.
    ''' </summary>
    Public Property Connect() As Boolean
        Get
            Return m_Connected
        End Get

        Set(ByVal Value As Boolean)
            m_Connected = Value
        End Set
    End Property


    Public ReadOnly Property Position_RightAscension() As Double
        Get
            Return m_RightAscension
        End Get
    End Property

    Public ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get
    End Property

    ' Azimuth, in degrees
    '
    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get
    End Property

    ' Altitude, in degrees
    '
    Public ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get
    End Property

    Public ReadOnly Property SideOfPier() As PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property

    Public ReadOnly Property Slewing() As Boolean
        Get
            Return m_Slewing
        End Get
    End Property

    Public ReadOnly Property AtPark() As Boolean 'AtPark Telescope?
        Get
            Return m_AtPark
        End Get
    End Property
    ''' <summary>
    ''' Shares m_AtPark with AtPark, so assigning True here makes AtPark return True at once, with
    ''' no motion involved.
    ''' </summary>
    Public Property Park
        Get
            Park = m_AtPark
        End Get
        Set(value)
            m_AtPark = value
        End Set
    End Property

    Sub FindHome()
    End Sub


    '
    ' SUB SlewToAltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean) 
    '
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        ' Always throws, whatever Sync is; CanSlew and CanSlewAsync stay False unless a caller
        ' sets them.
        Throw New PropertyNotImplementedException("Can't slew to AltAz")
    End Sub

    '
    ' SUB SlewToRaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean) 
    '
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Throw New PropertyNotImplementedException("Can't slew to RaDec")
    End Sub

    ''' <summary>
    ''' Stored flag only; changing it moves nothing and leaves the position values unchanged.
    ''' </summary>
    Public Property Tracking() As Boolean
        Get
            Return m_Tracking
        End Get

        Set(ByVal Value As Boolean)
            m_Tracking = Value
        End Set
    End Property

    Public Property UTCDate() As Date
        Get
            ' Returns the machine's clock time in UTC. The setter ignores any value it is given.
            Return My.Computer.Clock.GmtTime
        End Get
        Set(ByVal Value As Date)
        End Set
    End Property

    Public Sub Site_Info_Get()
    End Sub


    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, ByVal Site_Latitude As Double)
    End Sub


    ''' <summary>
    ''' Returns m_site_Elevation, which nothing in this class assigns after its initial 0. Latitude
    ''' and longitude below likewise stay at 0, and Site_Info_Set leaves all three unchanged.
    ''' </summary>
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

    Public ReadOnly Property Site_Longitude
        Get
            Return m_site_Longitude
        End Get
    End Property

    Public Sub SetupDialog()
    End Sub


End Class
