Imports ASCOM.DeviceInterface
Imports ASCOM.SolraVex.Class_Telescope

Public Class Telescope_ASCOM
    Private m_Telescope As Object = Nothing
    Private m_RightAscension As Double = 0
    Private m_Declination As Double = 0
    Private m_Altitude As Double = 0
    Private m_Azimuth As Double = 0
    Private m_SideOfPier As PierSide = -1
    Private m_Slewing As Boolean = False
    Private m_Tracking As Boolean = False
    Private m_AtPark As Boolean = False
    Private m_site_Elevation As Double = 0
    Private m_site_Longitude As Double = 0
    Private m_site_Latitude As Double = 0
    Private m_Connected As Boolean = False
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False
    Private m_Old_Ra As Double = 0
    Private m_Old_Dec As Double = 0
    Private m_Old_Alt As Double = 0
    Private m_Old_Az As Double = 0
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As PierSide = -1
    Private m_errorInfo As ErrorInfo = ErrorInfo.noError
    '
    ' Gets the error info
    '
    ReadOnly Property ErrorInfo() As ErrorInfo
        Get
            ' Set only by Get_Telescope_Status.
            Return m_errorInfo
        End Get
    End Property
    '
    ' Constructor
    '
    Public Sub New()
        ' Constructor
        Try
            ' Create the telesope object
            m_Telescope = GetObject("", "Hub.Telescope")
            ' Set various booleans
            Connect = True
            ' Each of these setters ignores the value given and asks the driver, so assigning True
            ' only refreshes the flag.
            CanPark = True
            CanSlew = True
            CanSlewAsync = True
            CanGetSideOfPier = True
            ' Get cany extra details
            Site_Info_Get()
            Get_Telescope_Status()
        Catch ex As Exception
            ' Clear object
            m_Telescope = Nothing
            MsgBox("Thre is the problem with ASCOM telescope driver:" & vbCrLf & _
                   If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try
    End Sub
    '
    ' Compare two ra/dec . 
    '
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        ' Both coordinates are rounded to 2 places, so 45.123 against 45.128 (45.12 against 45.13)
        ' counts as a change, but 10.001 against 10.004 does not.
        Dim N_DECPLACES As Integer = 2
        Return Math.Round(Old_Dec, N_DECPLACES) <> Math.Round(Declination, N_DECPLACES) Or _
               Math.Round(Old_Ra, N_DECPLACES) <> Math.Round(RightAscension, N_DECPLACES)
    End Function
    '
    ' Gets current telescope information into global variables
    ' This should be called before the values are used to make
    ' sure you get the latest information.
    '
    Public Sub Get_Telescope_Status()
        ' Reset each pass, so this reports only the last failure of the latest pass; a later
        ' failed reading overwrites an earlier one.
        m_errorInfo = ErrorInfo.noError
        ' Get current RA/Dec
        Try
            Try
                m_RightAscension = m_Telescope.RightAscension
                m_Declination = CDbl(m_Telescope.Declination)
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadRaDec
            End Try
            ' Get Altitude/Azimuth
            Try
                m_Altitude = CDbl(m_Telescope.Altitude)
                m_Azimuth = CDbl(m_Telescope.Azimuth)
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadAltAz
            End Try
            ' Get slewing status
            Try
                m_Slewing = m_Telescope.Slewing
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadSleving
                ' The Page ASCOM driver does not implementing the property slewing. Let's try to identify if is slewing
                ' on the basis of changed coordinates
                If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                    m_Slewing = True
                Else
                    m_Slewing = False
                End If
            End Try
            ' Get Tracking status
            Try
                m_Tracking = m_Telescope.Tracking
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadTracking
            End Try
            ' Get Side of pier. Only Ececk if implemented
            If CanGetSideOfPier Then
                m_SideOfPier = m_Telescope.SideOfPier
            End If
            ' Get park status
            m_AtPark = m_Telescope.AtPark

            ' Store old values
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier
        Catch ex As Exception
            m_errorInfo = ErrorInfo.UnexpectedError
            ' Recover Old values
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
        End Try
    End Sub
    ' Can telescope slew? It is used for Ready to slew lamp methods.
    Public Property CanSlew() As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlew = m_Telescope.CanSlew
        End Set
    End Property
    ' Can telescope slew using AsyncSlewtoAltAz  ( called it is used. CanSlew=True ) It is used for Ready to slew lamp methods.
    Public Property CanSlewAsync() As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlewAsync = m_Telescope.CanSlewAsync
        End Set
    End Property
    ' Can telescope be parked?
    Public Property CanPark() As Boolean
        Get
            Return m_CanPark
        End Get
        Set(ByVal Value As Boolean)
            m_CanPark = m_Telescope.CanPark
        End Set
    End Property
    ' Can telescope give us the pier position? It is used for Ready to slew lamp methods.
    Public Property CanGetSideOfPier() As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get
        Set(ByVal Value As Boolean)
            ' Probes by reading the pier side; if the read fails, the side becomes -1 (unknown in
            ' ASCOM) and later status passes skip this read.
            Try
                m_SideOfPier = m_Telescope.SideOfPier
                m_CanGetSideOfPier = True
            Catch ex As Exception
                m_SideOfPier = -1
                m_CanGetSideOfPier = False
            End Try
        End Set
    End Property
    ' Is telescope connected?
    Public Property Connect() As Boolean
        Get
            Connect = False
            Try
                ' Returns the driver's live state, not m_Connected.
                If Not (m_Telescope Is Nothing) Then
                    Connect = m_Telescope.Connected
                End If
            Catch ex As Exception
                m_Connected = False
                ' Drops the driver object, so every later read returns False without calling it.
                m_Telescope = Nothing
                Connect = False
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                ' m_Connected keeps what the driver reports back, which may differ from the value
                ' requested.
                m_Telescope.Connected = Value
                m_Connected = m_Telescope.Connected
            Catch ex As Exception
                m_Connected = False
            End Try
        End Set
    End Property
    ' Right Ascension
    ReadOnly Property Position_RightAscension() As Double
        Get
            Return m_RightAscension
        End Get
    End Property
    ' Declination
    ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get
    End Property
    '
    ' Azimuth
    ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get
    End Property
    ' Altitude
    ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get
    End Property
    ' SideOfPier. With Paramount MX if this does not alwas return the correc value
    ReadOnly Property SideOfPier() As PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property
    ' Telescope slewing. This is not always very precise during slew to a GOTO target position or dome slewing
    ReadOnly Property Slewing() As Boolean
        Get
            Return m_Slewing
        End Get
    End Property
    ' Telescope At Park
    ReadOnly Property AtPark() As Boolean
        Get
            Return m_AtPark
        End Get
    End Property
    ' Param MX read/write At Park
    Public Property Park() As Boolean
        Get
            Return m_AtPark
        End Get
        Set(ByVal value As Boolean)
            ' Parking stops tracking first and unparking restarts it afterwards, each with a
            ' one-second pause.
            If value = True Then
                ' This help 10-Micron GM1000 Mount
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = False
                    ' 
                    ' Wait a second to start slew
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
                If m_Telescope.CanPark() Then
                    m_Telescope.Park()
                    ' This help 10-Micron GM1000 Mount
                    ' 
                    ' Wait a second to start slew
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
            Else
                If m_Telescope.CanUnpark() Then
                    m_Telescope.Unpark()
                    ' This help 10-Micron GM1000 Mount
                    ' 
                    ' Wait a second to start slew
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = True
                    ' This help 10-Micron GM1000 Mount
                    ' 
                    ' Wait a second to start slew
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
            End If
            ' Read back from the driver rather than assumed from the request, since the park may
            ' not have finished or may not be supported.
            m_AtPark = m_Telescope.AtPark
        End Set
    End Property
    ' ASCOM Telescope Find home method
    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            MsgBox("There is the problem with telescope driver Find Home function")
        End Try
    End Sub
    ' Alt/Az
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        If m_Telescope Is Nothing OrElse Not (m_Telescope.Connected) Then
            Exit Sub
        End If
        Try
            ' Sync means a blocking slew here, not an ASCOM sync.
            If Sync Then
                ' If is At Park, don't' do anything
                If (m_Telescope.AtPark) Then
                    Exit Sub
                End If
                '
                ' Set Tracking Mode to avoid Bisque MX to hang
                m_Telescope.Tracking = False
                ' ASCOM takes azimuth first, then altitude.
                m_Telescope.SlewToAltAz(Az, Alt)
                m_Telescope.Tracking = True
            Else
                ' Without async alt/az support the request is dropped silently.
                If Not (m_Telescope.CanSlewAltAzAsync) Then
                    Exit Sub
                End If
                If (m_Telescope.AtPark) Then
                    Exit Sub
                End If
                '
                ' Set Tracking Mode to avoid Bisque MX to hang
                m_Telescope.Tracking = False
                m_Telescope.SlewToAltAzAsync(Az, Alt)
            End If
        Catch ex As Exception
            MsgBox("Thre is the problem with ASCOM telescope driver:" & vbCrLf & _
                   If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try
    End Sub
    ' Right Ascension / Declination
    '
    ' NOTE: you should convert from Topocentric RA to Astrometric RA to fix a bug in 10-Micron GM2000  ASCOM driver
    '
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        If m_Telescope Is Nothing OrElse Not (m_Telescope.Connected) Then
            Exit Sub
        End If
        Try
            If Sync Then
                ' If is At Park, don't' do anything
                If (m_Telescope.AtPark) Then
                    Exit Sub
                End If
                ' ASCOM requires tracking on for a coordinate slew.
                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinates(Ra, Dec)
                m_Telescope.Tracking = True
            Else
                If Not (m_Telescope.CanSlewAsync) Then
                    Exit Sub
                End If
                If (m_Telescope.AtPark) Then
                    Exit Sub
                End If
                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinatesAsync(Ra, Dec)
                m_Telescope.Tracking = True
            End If
        Catch ex As Exception
            MsgBox("Thre is the problem with ASCOM telescope driver:" & vbCrLf & _
                   If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try
    End Sub
    ' Tracking
    Public Property Tracking() As Boolean
        Get
            Tracking = False
            ' Failures are swallowed, so False can mean either not tracking or an unreadable
            ' state.
            Try
                Tracking = m_Telescope.Tracking
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal Value As Boolean)
            Try
                m_Telescope.Tracking = Value
            Catch ex As Exception
            End Try
        End Set
    End Property
    ' UTC Date
    Public Property UTCDate() As Date
        Get
            ' Not guarded: a driver error reaches the caller.
            Return m_Telescope.UTCDate
        End Get
        Set(value As Date)
            Try
                m_Telescope.UTCDate = value
            Catch ex As Exception
                MsgBox("Set ASCOM Telescope Time Error-UTC: " & value)
            End Try
        End Set
    End Property
    ' Get Site Info
    Public Sub Site_Info_Get()
        Try
            ' Read in order elevation, latitude, longitude; a failure keeps the new values already
            ' read and the old ones for the rest.
            m_site_Elevation = CDbl(m_Telescope.SiteElevation)
            m_site_Latitude = CDbl(m_Telescope.SiteLatitude)
            m_site_Longitude = CDbl(m_Telescope.SiteLongitude)
        Catch ex As Exception
        End Try
    End Sub
    ' Set Site Info
    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)
        Try
            ' Parameters are untyped; latitude is written before longitude despite the argument
            ' order, and a failure leaves the later values unwritten.
            m_Telescope.SiteElevation = Site_Elevation
            m_Telescope.SiteLatitude = Site_Latitude
            m_Telescope.SiteLongitude = Site_Longitude
        Catch ex As Exception
        End Try
    End Sub
    ' SiteElevation
    ReadOnly Property Site_Elevation()
        Get
            Return (m_site_Elevation)
        End Get
    End Property
    ' SiteLatitude
    ReadOnly Property Site_Latitude()
        Get
            Return (m_site_Latitude)
        End Get
    End Property
    ' SiteLongitude
    ReadOnly Property Site_Longitude()
        Get
            Return (m_site_Longitude)
        End Get
    End Property
    Public Sub SetupDialog()
        m_Telescope.SetupDialog()
    End Sub
    ' Object Info
    ReadOnly Property ObjectInfo() As String
        Get
            Return ("")
        End Get
    End Property
    ' Set Rates
    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub
End Class
