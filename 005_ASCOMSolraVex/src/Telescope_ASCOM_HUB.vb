' Wraps an ASCOM telescope driver created from the "HUB.Telescope" ProgID and caches its position,
' motion state, pier side and site data in private fields, so callers read snapshots instead of
' querying the driver each time. The constructor creates and connects the driver, asks it for its
' capabilities and fills the site and status caches. After that, Get_Telescope_Status must be
' called to refresh the cache; the read-only Position_ and state properties only return what the
' last poll stored. Command members for park, slew, tracking, rates, time and site pass straight
' through to the driver. Several of them catch driver exceptions and either show a message box or
' swallow the error.
Option Strict Off
Option Explicit On
Imports System.Math
Imports ASCOM.Utilities

Partial Public Class Telescope_ASCOM_HUB

    ''' <summary>
    ''' Result of the most recent Get_Telescope_Status. When several reads fail in one poll, it
    ''' holds the code of the last one that failed, because each handler overwrites it.
    ''' </summary>
    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property

    ''' <summary>
    ''' Cached values that change only in Get_Telescope_Status, except that the CanGetSideOfPier
    ''' setter also writes the pier side and Park also writes the park state.
    ''' </summary>
    Private m_RightAscension As Double = 0.0
    Private m_Declination As Double = 0.0
    Private m_Altitude As Double = 0.0
    Private m_Azimuth As Double = 0.0

    Private m_SideOfPier As ASCOM.DeviceInterface.PierSide = ASCOM.DeviceInterface.PierSide.pierUnknown
    Private m_Slewing As Boolean = False
    Private m_Tracking As Boolean = False
    Private m_AtPark As Boolean = False

    ''' <summary>
    ''' Filled by Site_Info_Get. Site_Info_Set writes to the driver and leaves these untouched.
    ''' </summary>
    Private m_site_Elevation As Double = 0.0
    Private m_site_Longitude As Double = 0.0
    Private m_site_Latitude As Double = 0.0

    ''' <summary>
    ''' Holds the connection state the driver reported back in the Connect setter. The Connect
    ''' getter asks the driver directly instead of reading this field.
    ''' </summary>
    Private m_Connected As Boolean = False

    ''' <summary>
    ''' Each capability flag is set by its property setter, which ignores the assigned value and
    ''' stores what the driver reports.
    ''' </summary>
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False

    ' Old values
    Private m_Old_Ra As Double = 0.0
    ''' <summary>
    ''' Snapshot of the last poll that completed. It is used to detect movement when the driver's
    ''' Slewing read fails, and to restore every field when a poll aborts.
    ''' </summary>
    Private m_Old_Dec As Double = 0.0
    Private m_Old_Alt As Double = 0.0
    Private m_Old_Az As Double = 0.0
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As ASCOM.DeviceInterface.PierSide = ASCOM.DeviceInterface.PierSide.pierUnknown

    Public Sub New()
        MyBase.New()

        Try

            ' ASCOM Telescope
            Try
                ' A failure here is swallowed and leaves m_Telescope as Nothing. The Connect
                ' setter then tries to create the driver again.
                m_Telescope = New ASCOM.DriverAccess.Telescope("HUB.Telescope")
            Catch ex As Exception
            End Try

            ' Runs the Connect setter, which creates the driver if needed, connects it and reads
            ' the state back.
            Connect = True

            ' These setters ignore True and read the real flags from the driver. With no driver,
            ' the first one throws a NullReferenceException into the outer handler below, so the
            ' caches are not filled.
            CanPark = True
            CanSlew = True
            CanSlewAsync = True
            CanGetSideOfPier = True

            ' Site data first, then status, so both caches hold driver values before the
            ' constructor returns.
            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception
            ' Drops the driver so that later Connect calls start from a fresh instance.
            m_Telescope = Nothing
            Dome_TopLevel_Command.My_Msg_Box("New Telescope - Problem with ASCOM telescope driver:" & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), vbInformation, "")
        End Try
    End Sub


    'Compare position of telescope, 2 digits after ,
    Private Function ComparePosition(Old_Dec, Old_Ra, Declination, RightAscension)
        ' Positions count as different when either coordinate changes after rounding to two
        ' decimals. For example, Dec 5.001 against 5.004 gives 5.00 and 5.00, which is no change
        ' unless RA differs. The untyped parameters are converted implicitly because Option Strict
        ' is Off.
        Dim precision As Integer = 2

        ComparePosition = (Math.Round(Old_Dec, precision) <> Math.Round(Declination, precision)) Or (Math.Round(Old_Ra, precision) <> Math.Round(RightAscension, precision))

    End Function


#Region "Telescope Status"

    Public Sub Get_Telescope_Status()

        ' Reset at the start of each poll, so the code reflects only this poll's failures.
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            Try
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
                'Work-around for ASCOM SkySharp Telescope driver bugs, Slewing stops at once and not continue any longer. 
                If (ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension)) Then
                    ' Relies on RA/Dec having been read just above. For example, Dec 10.004 at the
                    ' last poll and 10.006 now round to 10.00 and 10.01, so the mount counts as
                    ' slewing. If the RA/Dec read also failed, the fields still equal the snapshot
                    ' and the result is False.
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

            ' Read only if the CanGetSideOfPier probe succeeded; otherwise the last value stays.
            ' This read sits outside the inner Try blocks, so a failure jumps to the outer
            ' handler.
            If CanGetSideOfPier Then
                m_SideOfPier = m_Telescope.SideOfPier
            End If

            m_AtPark = m_Telescope.AtPark

            ' The snapshot is taken only when every read above completed, so the outer handler
            ' always restores a complete poll.
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier

        Catch ex As Exception
            ' This is reached only by failures outside the inner Try blocks: SideOfPier or
            ' AtPark. Every field goes back to the last snapshot, so a failed poll reports the
            ' previous poll's values.
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError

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

    Public Property CanSlew() As Boolean
        Get
            CanSlew = m_CanSlew
        End Get
        Set(ByVal Value As Boolean)
            ' The assigned value is discarded; the flag always comes from the driver. CanSlewAsync
            ' and CanPark below behave the same way.
            m_CanSlew = m_Telescope.CanSlew
        End Set
    End Property

    Public Property CanSlewAsync() As Boolean
        Get
            CanSlewAsync = m_CanSlewAsync
        End Get
        Set(ByVal Value As Boolean)
            m_CanSlewAsync = m_Telescope.CanSlewAsync
        End Set
    End Property

    Public Property CanPark() As Boolean
        Get
            CanPark = m_CanPark
        End Get
        Set(ByVal Value As Boolean)
            m_CanPark = m_Telescope.CanPark
        End Set
    End Property

    Public Property CanGetSideOfPier() As Boolean
        Get
            CanGetSideOfPier = m_CanGetSideOfPier
        End Get
        Set(ByVal Value As Boolean)
            ' Capability is probed by actually reading SideOfPier. Success also refreshes the
            ' cached pier side, and failure resets it to pierUnknown.
            Try
                m_SideOfPier = m_Telescope.SideOfPier
                m_CanGetSideOfPier = True
            Catch ex As Exception
                m_SideOfPier = ASCOM.DeviceInterface.PierSide.pierUnknown
                m_CanGetSideOfPier = False
            End Try
        End Set
    End Property


    Property Connect() As Boolean
        Get
            Try
                If m_Telescope IsNot Nothing Then
                    ' With no driver, the getter returns the default False.
                    Connect = m_Telescope.Connected
                End If

            Catch ex As Exception
                ' A failed read drops the driver as a side effect of the getter, so the next
                ' Connect set creates a new one.
                m_Connected = False
                m_Telescope = Nothing
                Connect = False
            End Try

        End Get
        Set(ByVal Value As Boolean)
            Try
                If m_Telescope Is Nothing Then
                    Try
                        m_Telescope = New ASCOM.DriverAccess.Telescope("HUB.Telescope")
                    Catch ex As Exception
                    End Try
                End If

                ' If driver creation failed, this throws a NullReferenceException, and the handler
                ' records the state as not connected.
                m_Telescope.Connected() = Value
                Pause_Soft(1000)
                ' Reads the state back after the pause, so m_Connected holds what the driver
                ' accepted, not the requested Value.
                m_Connected = m_Telescope.Connected
            Catch ex As Exception
                m_Connected = False
            End Try
        End Set
    End Property

    ReadOnly Property Position_RightAscension() As Double
        Get
            Return m_RightAscension
        End Get
    End Property

    ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get
    End Property

    ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get
    End Property

    ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get
    End Property

    ReadOnly Property SideOfPier() As ASCOM.DeviceInterface.PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property

    ReadOnly Property Slewing() As Boolean
        Get
            Return m_Slewing
        End Get
    End Property

    ReadOnly Property AtPark() As Boolean
        Get
            Return m_AtPark
        End Get
    End Property
#End Region

#Region "Telescope Command"
    Public Property Park() As Boolean
        Get
            ' Returns the cached flag, which the setter below and each poll update.
            Return m_AtPark
        End Get
        Set(ByVal Value As Boolean)

            ' Parking turns tracking off and then parks; unparking does the reverse. Each step is
            ' skipped when the driver lacks that capability. Driver exceptions are not caught here
            ' and reach the caller.
            If Value Then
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
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
            End If
            ' The park state is re-read from the driver, so it stays correct even if a capability
            ' check skipped the command.
            m_AtPark = m_Telescope.AtPark
        End Set
    End Property

    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            My_Msg_Box("There is the problem with telescope driver Find Home function", vbInformation, "")
        End Try
    End Sub

    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        ' Without a connected driver, the call returns with no message.
        If m_Telescope Is Nothing OrElse m_Telescope.Connected = False Then
            Exit Sub
        End If

        Try
            If Sync Then

                If m_Telescope.AtPark Then
                    Exit Sub
                End If

                ' Tracking is off for the synchronous alt-az slew and turned back on after it
                ' returns, so the mount holds the new position on the sky.
                m_Telescope.Tracking = False

                m_Telescope.SlewToAltAz(Az, Alt)

                m_Telescope.Tracking = True

            Else
                ' The async path exits silently when the driver cannot slew alt-az asynchronously.
                ' It asks the driver each time rather than using a cached flag.
                If Not m_Telescope.CanSlewAltAzAsync Then Exit Sub
                If m_Telescope.AtPark Then
                    Exit Sub
                End If
                m_Telescope.Tracking = False

                ' Azimuth comes first here too. The async call returns at once, so tracking
                ' stays off while the mount may still be moving.
                m_Telescope.SlewToAltAzAsync(Az, Alt)
            End If

        Catch ex As Exception
            My_Msg_Box("SlewToAltAz - Problem with ASCOM telescope driver:" & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), vbInformation, "")
        End Try
    End Sub

    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        If m_Telescope Is Nothing OrElse Not m_Telescope.Connected Then
            Exit Sub
        End If

        Try
            If Sync Then
                ' Check if parking, not slew if parking
                If m_Telescope.AtPark Then
                    Exit Sub
                End If

                ' Tracking is switched on both before and after the slew. The ASCOM interface
                ' expects tracking on for RA/Dec slews.
                m_Telescope.Tracking = True

                m_Telescope.SlewToCoordinates(Ra, Dec)

                m_Telescope.Tracking = True

            Else
                ' Asks the driver directly rather than the cached m_CanSlewAsync, so the result
                ' does not depend on the constructor having succeeded.
                If Not m_Telescope.CanSlewAsync Then Exit Sub
                ' Check if parking, not slew if parking
                If m_Telescope.AtPark Then
                    Exit Sub
                End If


                m_Telescope.Tracking = True

                m_Telescope.SlewToCoordinatesAsync(Ra, Dec)

                m_Telescope.Tracking = True
            End If

        Catch ex As Exception
            My_Msg_Box("SlewToRaDec - Problem with ASCOM telescope driver:" & vbCrLf & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), vbInformation, "")
        End Try
    End Sub

    Property Tracking() As Boolean
        Get
            Try
                ' On a driver error, the getter returns the default False.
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
#End Region

#Region "Site Time"
    Property UTCDate() As Date
        Get
            ' Unguarded, so a missing driver or a driver error throws to the caller.
            UTCDate = m_Telescope.UTCDate
        End Get
        Set(ByVal Value As Date)
            Try
                m_Telescope.UTCDate = Value
            Catch ex As Exception
                My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & Value, vbInformation, "")
            End Try
        End Set
    End Property


    Public Sub Site_Info_Get()
        Try
            ' Each value is converted and stored in turn, so a failure midway leaves the earlier
            ' fields updated and the rest at their previous values.
            m_site_Elevation = CDbl(m_Telescope.SiteElevation)
            m_site_Latitude = CDbl(m_Telescope.SiteLatitude)
            m_site_Longitude = CDbl(m_Telescope.SiteLongitude)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The parameters are untyped and converted with CDbl. Note the argument order: elevation,
    ''' longitude, latitude. The cached site fields are not updated, so call Site_Info_Get
    ''' afterwards to read back what the driver accepted.
    ''' </summary>
    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)
        Try
            m_Telescope.SiteElevation = CDbl(Site_Elevation)
            m_Telescope.SiteLatitude = CDbl(Site_Latitude)
            m_Telescope.SiteLongitude = CDbl(Site_Longitude)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns the cached value as an Object, set only by Site_Info_Get.
    ''' </summary>
    ReadOnly Property Site_Elevation()
        Get
            Site_Elevation = m_site_Elevation
        End Get
    End Property


    ReadOnly Property Site_Latitude()
        Get
            Site_Latitude = m_site_Latitude
        End Get
    End Property


    ReadOnly Property Site_Longitude()
        Get
            Site_Longitude = m_site_Longitude
        End Get
    End Property
#End Region

#Region "Dialog"

    Public Sub SetupDialog()
        m_Telescope.SetupDialog()
    End Sub
#End Region

#Region "Telescope Object Info"
    ReadOnly Property ObjectInfo() As String
        Get
            ' Always returns an empty string.
            Return ""
        End Get
    End Property
#End Region

#Region "Rates"
    ''' <summary>
    ''' Unguarded, so driver errors and a missing driver reach the caller. The RA rate is set before
    ''' the Dec rate.
    ''' </summary>
    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub
#End Region

End Class
