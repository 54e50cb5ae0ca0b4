' Wraps the ASCOM telescope driver opened as "ASCOM.DeviceHub.Telescope" and keeps its position
' and state in fields that the read-only properties return. Get_Telescope_Status is the poll: it
' reads each value from the driver, records read failures in ErrorInfo and copies the results into
' the m_Old_ fields, which the outer handler restores on an unexpected failure. Setting Connect to
' True creates the driver if needed, connects it and fills the slew capability flags; setting it
' False disconnects and drops the driver object. Park, slew and tracking calls go straight to the
' driver, guarded by its Can* flags, with one-second Pause_Soft waits after state changes.
Imports ASCOM.DeviceInterface
Imports ASCOM.DriverAccess

Public Class Telescope_ASCOM_DEVICE_HUB

    ''' <summary>
    ''' Stays Nothing if driver creation fails; disconnecting through Connect sets it back to
    ''' Nothing, and Connect True creates a new instance.
    ''' </summary>
    Private m_Telescope As ASCOM.DriverAccess.Telescope


    Private m_RightAscension As Double = 0
    Private m_Declination As Double = 0
    Private m_Altitude As Double = 0
    Private m_Azimuth As Double = 0
    ''' <summary>
    ''' -1 is the ASCOM PierSide value for an unknown side; it is kept until a successful
    ''' side-of-pier read.
    ''' </summary>
    Private m_SideOfPier As DeviceInterface.PierSide = -1
    Private m_Slewing As Boolean = False
    Private m_Tracking As Boolean = False
    Private m_AtPark As Boolean = False
    Private m_site_Elevation As Double = 0
    Private m_site_Longitude As Double = 0
    Private m_site_Latitude As Double = 0
    Private m_Connected As Boolean = False
    ''' <summary>
    ''' Changed only by the CanGetSideOfPier setter, which probes the driver; Get_Telescope_Status
    ''' reads the pier side only while this is True.
    ''' </summary>
    Private m_CanGetSideOfPier As Boolean = False
    ''' <summary>
    ''' These four flags get driver values when Connect is set True and the connection succeeds.
    ''' </summary>
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanSlewAltAz As Boolean = False
    Private m_CanSlewAltAzAsync As Boolean = False
    Private m_CanPark As Boolean = False

    'Last good values, used when the telescope cannot be read
    Private m_Old_Ra As Double = 0
    Private m_Old_Dec As Double = 0
    Private m_Old_Alt As Double = 0
    Private m_Old_Az As Double = 0
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As DeviceInterface.PierSide = -1

    'To be able to tell the user why communication has been lost
    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError

    Public ReadOnly Property ErrorInfo As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property

    ''' <summary>
    ''' Creation errors are swallowed by the inner Try, leaving m_Telescope Nothing; Site_Info_Get
    ''' then fails silently and the site fields stay 0.
    ''' </summary>
    Public Sub New()
        Try
            Try
                m_Telescope = New DriverAccess.Telescope("ASCOM.DeviceHub.Telescope")
            Catch ex As Exception
            End Try
            Site_Info_Get()
        Catch ex As Exception
            m_Telescope = Nothing
            My_Msg_Box("New Ascom Device Hub Telescope - Problem with telescope driver:" & ControlChars.NewLine & ex.InnerException.Message, Microsoft.VisualBasic.MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' True when either coordinate differs after rounding to 2 decimals, e.g. Dec 45.123 vs 45.127
    ''' gives 45.12 vs 45.13, so True; RA 10.001 vs 10.004 rounds to 10.00 on both sides, so that
    ''' pair alone gives False.
    ''' </summary>
    Private Function ComparePosition(Old_Dec, Old_Ra, Declination, RightAscension)
        Dim digits As Integer = 2
        Return Math.Round(Old_Dec, digits) <> Math.Round(Declination, digits) Or
        Math.Round(Old_Ra, digits) <> Math.Round(RightAscension, digits)
    End Function


    ''' <summary>
    ''' Returns with nothing changed, ErrorInfo included, when there is no driver or it is not
    ''' connected.
    ''' </summary>
    Public Sub Get_Telescope_Status()
        ' ------------------------------------------------------------------------------
        ' Read telescope status and possition (Ra Dec, Alt Az, @ Side of Pier, Parked..)
        ' ------------------------------------------------------------------------------

        If (m_Telescope Is Nothing) Then Exit Sub

        Try

            If (Not m_Telescope.Connected) Then Exit Sub

            ' Cleared at the start of each poll; each failing group below overwrites it, so the
            ' last failure wins, e.g. failed RA/Dec and Tracking reads leave BadTracking.
            m_errorInfo = Class_Telescope.ErrorInfo.noError

            Try
                ' If RightAscension throws, Declination is not read either and both keep their
                ' values from the previous poll.
                m_RightAscension = m_Telescope.RightAscension
                m_Declination = m_Telescope.Declination

            Catch ex As Exception
                m_errorInfo = Class_Telescope.ErrorInfo.BadRaDec
            End Try

            Try
                m_Altitude = m_Telescope.Altitude
                m_Azimuth = m_Telescope.Azimuth
            Catch ex As Exception
                m_errorInfo = Class_Telescope.ErrorInfo.BadAltAz
            End Try


            Try
                m_Slewing = m_Telescope.Slewing
            Catch ex As Exception
                m_errorInfo = Class_Telescope.ErrorInfo.BadSleving

                ' Slewing is inferred from movement since the last completed poll: the m_Old_
                ' values are only updated at the end of a poll, so a Dec change from 45.12 to
                ' 45.20 counts as slewing.
                If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                    m_Slewing = True
                Else
                    m_Slewing = False
                End If
            End Try



            Try
                m_Tracking = m_Telescope.Tracking
            Catch ex As Exception
                m_errorInfo = Class_Telescope.ErrorInfo.BadTracking
            End Try


            ' Not wrapped in its own Try, so a failure here goes to the outer handler and rolls
            ' every value back.
            If (CanGetSideOfPier) Then m_SideOfPier = m_Telescope.SideOfPier

            '------------------------------------------------------------------------
            'Check if the telescope is parked and make the telescope status parked
            '------------------------------------------------------------------------

            m_AtPark = m_Telescope.AtPark

            'Store the old values to be able to restore them after a communication problem
            m_Old_Dec = m_Declination
            ' Reached only when every step above completed; values whose inner read failed still
            ' carry their earlier contents into this snapshot.
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier

        Catch ex As Exception
            ' Only failures outside the inner Try blocks reach here (Connected, SideOfPier,
            ' AtPark).
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
            'In case of communication problem make position the old one and invalidate Telescope again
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

#Region "Get and Set"


    ''' <summary>
    ''' Unlike the three setters below, this one stores the value passed in.
    ''' </summary>
    Public Property CanSlew As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(value As Boolean)
            m_CanSlew = value
        End Set
    End Property
    Public Property CanSlewAsync As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(value As Boolean)
            ' The assigned value is ignored; the setter copies the driver's capability, so any
            ' assignment refreshes the flag. The next two setters work the same way.
            m_CanSlewAsync = m_Telescope.CanSlewAsync
        End Set
    End Property
    Public Property CanSlewAltAz As Boolean
        Get
            Return m_CanSlewAltAz
        End Get
        Set(value As Boolean)
            m_CanSlewAltAz = m_Telescope.CanSlewAltAz
        End Set
    End Property
    Public Property CanSlewAltAzAsync As Boolean
        Get
            Return m_CanSlewAltAzAsync
        End Get
        Set(value As Boolean)
            m_CanSlewAltAzAsync = m_Telescope.CanSlewAltAzAsync
        End Set
    End Property
    Public Property CanPark As Boolean
        Get
            ' Queried from the driver on every read, so a value set through the setter is replaced
            ' on the next read.
            m_CanPark = m_Telescope.CanPark
            Return m_CanPark
        End Get
        Set(value As Boolean)
            m_CanPark = value
        End Set
    End Property
    Public Property CanGetSideOfPier As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get
        Set(value As Boolean)
            ' The value passed is ignored; the setter probes by reading SideOfPier. Success caches
            ' the side and enables pier reads in Get_Telescope_Status, failure resets the side to
            ' unknown (-1).
            Try
                m_SideOfPier = m_Telescope.SideOfPier
                m_CanGetSideOfPier = True
            Catch ex As Exception
                m_SideOfPier = -1
                m_CanGetSideOfPier = False
            End Try
        End Set
    End Property
    Public Property Connect As Boolean
        Get
            Try
                ' When m_Telescope is Nothing the If is skipped and the getter returns the Boolean
                ' default, False.
                If (Not m_Telescope Is Nothing) Then
                    Return (m_Telescope.Connected)
                End If
            Catch ex As Exception
                m_Connected = False
                Return False
            End Try

        End Get
        Set(value As Boolean)

            'Connection
            If (value) = True Then
                Try
                    If (m_Telescope Is Nothing) Then
                        Try
                            m_Telescope = New DriverAccess.Telescope("ASCOM.DeviceHub.Telescope")
                        Catch ex As Exception
                        End Try
                    End If
                    ' If creation above failed, m_Telescope is Nothing, this throws, and the
                    ' handler leaves m_Connected False.
                    m_Telescope.Connected = value
                    ' The one-second pause comes before the capability flags are read from the
                    ' newly connected driver.
                    Pause_Soft(1000)
                    m_Connected = value
                    If (m_Connected) Then
                        m_CanSlew = m_Telescope.CanSlew
                        m_CanSlewAsync = m_Telescope.CanSlewAsync
                        m_CanSlewAltAz = m_Telescope.CanSlewAltAz
                        m_CanSlewAltAzAsync = m_Telescope.CanSlewAltAzAsync
                    End If
                Catch ex As Exception
                    m_Connected = False
                End Try

            End If
            'Disconection
            If (value) = False Then
                Try
                    ' The flag is cleared before the driver call, so it reads False even if
                    ' disconnecting throws; in that case m_Telescope is not set to Nothing.
                    m_Connected = value
                    m_Telescope.Connected = value
                    Pause_Soft(1000)
                    m_Telescope = Nothing
                Catch ex As Exception
                End Try
            End If

        End Set
    End Property

    Public ReadOnly Property Position_RightAscension As Double
        Get
            Return m_RightAscension
        End Get
    End Property
    Public ReadOnly Property Position_Declination As Double
        Get
            Return m_Declination
        End Get
    End Property
    Public ReadOnly Property Position_Azimuth As Double
        Get
            Return m_Azimuth
        End Get
    End Property
    Public ReadOnly Property Position_Altitude As Double
        Get
            Return m_Altitude
        End Get
    End Property
    Public ReadOnly Property SideOfPier As DeviceInterface.PierSide
        Get
            Return m_SideOfPier
        End Get

    End Property
    Public ReadOnly Property Slewing As Boolean
        Get
            Return m_Slewing
        End Get
    End Property
    Public ReadOnly Property AtPark As Boolean
        Get
            Return m_AtPark
        End Get
    End Property
    Public Property Park As Boolean
        Get
            Return m_AtPark
        End Get
        Set(value As Boolean)
            ' Parking turns tracking off before Park; unparking runs in reverse, Unpark then
            ' tracking on, with a one-second pause after each step. There is no Try, so driver
            ' errors reach the caller.
            If value = True Then
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = False
                    Pause_Soft(1000)
                End If
                If m_Telescope.CanPark Then
                    m_Telescope.Park()
                    Pause_Soft(1000)
                End If
            Else
                If m_Telescope.CanUnpark Then
                    m_Telescope.Unpark()
                    Pause_Soft(1000)
                End If
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = True
                    Pause_Soft(1000)
                End If
            End If
            ' Re-read from the driver so Park and AtPark reflect the mount's reported state rather
            ' than the requested one.
            m_AtPark = m_Telescope.AtPark
        End Set
    End Property
    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            ' Errors are shown in a message box and not passed to the caller.
            My_Msg_Box("There is the problem with telescope driver Find Home function", Microsoft.VisualBasic.MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns without notice when the driver is missing or disconnected, lacks the needed
    ''' capability, or is parked.
    ''' </summary>
    Public Sub Slew_To_AltAz(Alt As Double, Az As Double, Sync As Boolean)
        If m_Telescope Is Nothing OrElse Not m_Telescope.Connected Then Exit Sub
        If Not m_Telescope.CanSlewAltAz Then Exit Sub
        Try
            If Sync Then
                If m_Telescope.AtPark Then Exit Sub
                ' Tracking is turned off before an alt-az slew and turned back on afterwards. In
                ' the async branch it is left off, since the slew is still running on return.
                If m_Telescope.CanSetTracking Then m_Telescope.Tracking = False
                ' The ASCOM call takes azimuth first, so the arguments are swapped relative to
                ' this method's signature; the synchronous call returns once the slew finishes,
                ' after which tracking is turned back on.
                m_Telescope.SlewToAltAz(Az, Alt)
                If m_Telescope.CanSetTracking Then m_Telescope.Tracking = True
            Else
                If Not m_Telescope.CanSlewAltAzAsync Then Exit Sub
                If m_Telescope.AtPark Then Exit Sub
                If m_Telescope.CanSetTracking Then m_Telescope.Tracking = False
                m_Telescope.SlewToAltAzAsync(Az, Alt)
            End If
        Catch ex As Exception
            My_Msg_Box("SlewToAltAz - Problem with ASCOM HUB telescope driver:" & ControlChars.NewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), Microsoft.VisualBasic.MsgBoxStyle.Information, "")
        End Try
    End Sub
    ''' <summary>
    ''' Ra is in hours and Dec in degrees as the ASCOM interface defines; tracking is turned on
    ''' before the slew, the reverse of the alt-az path.
    ''' </summary>
    Public Sub Slew_To_RaDec(Ra As Double, Dec As Double, Sync As Boolean)
        If m_Telescope Is Nothing OrElse Not m_Telescope.Connected Then Exit Sub
        If Not m_Telescope.CanSlew Then Exit Sub
        Try
            If Sync Then
                If m_Telescope.AtPark Then Exit Sub
                If m_Telescope.CanSetTracking Then m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinates(Ra, Dec)
            Else
                If m_Telescope.AtPark Then Exit Sub
                If Not m_Telescope.CanSlewAsync Then Exit Sub
                If m_Telescope.CanSetTracking Then m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinatesAsync(Ra, Dec)
            End If
        Catch ex As Exception
            My_Msg_Box("SlewToRaDec - Problem with ASCOM telescope driver:" & ControlChars.NewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), Microsoft.VisualBasic.MsgBoxStyle.Information, "")
        End Try
    End Sub

    Public Property Tracking As Boolean
        Get
            Try
                ' Reads the driver live rather than the m_Tracking field filled by polling; any
                ' failure reads as False.
                Return m_Telescope.Tracking
            Catch ex As Exception
                Return False
            End Try

        End Get
        Set(value As Boolean)
            Try
                ' Failures are ignored, so a refused change only shows up on the next read.
                m_Telescope.Tracking = value
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public Property UTCDate As DateTime
        Get
            ' No Try here, so a driver failure reaches the caller.
            Return m_Telescope.UTCDate
        End Get
        Set(value As DateTime)
            Try
                m_Telescope.UTCDate = value
            Catch ex As Exception
                ' The message includes the UTC value that the driver rejected.
                My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & value, Microsoft.VisualBasic.MsgBoxStyle.Information, "")
            End Try

        End Set
    End Property
    Public Sub Site_Info_Get()

        Try
            m_site_Elevation = m_Telescope.SiteElevation
            m_site_Latitude = m_Telescope.SiteLatitude
            m_site_Longitude = m_Telescope.SiteLongitude
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Parameters are untyped and converted with CDbl; the cached m_site_ fields are not updated,
    ''' so call Site_Info_Get afterwards. Elevation, latitude and longitude are written in that
    ''' order, so if latitude is rejected, elevation stays written and longitude is skipped,
    ''' silently.
    ''' </summary>
    Public Sub Site_Info_Set(Site_Elevation, Site_Longitude, Site_Latitude)
        Try
            m_Telescope.SiteElevation = CDbl(Site_Elevation)
            m_Telescope.SiteLatitude = CDbl(Site_Latitude)
            m_Telescope.SiteLongitude = CDbl(Site_Longitude)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Declared without a type, so these three properties return Object wrapping the cached Double.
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
        m_Telescope.SetupDialog()
    End Sub
    Public ReadOnly Property ObjectInfo As String
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Passed straight to the driver's rate properties with no guard; failures reach the caller.
    ''' </summary>
    Public Sub SetRates(ra As Double, dec As Double)
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub
#End Region

End Class
