' Wraps the ASCOM POTH telescope driver and caches its position, motion and park state in fields,
' so callers read the last polled values rather than querying the driver each time.
' Get_Telescope_Status does the polling. It copies each driver property into the cache, records a
' failure code in ErrorInfo, and keeps a snapshot of the last completed poll to restore if a poll
' breaks. The constructor connects, reads the capabilities and the site, then polls once. Slews,
' park and tracking commands go straight to the driver, and most of them show a message box or
' swallow driver errors instead of throwing.
Partial Public Class Telescope_ASCOM_POTH

    Private m_RightAscension As Double = 0.0
    Private m_Declination As Double = 0.0
    Private m_Altitude As Double = 0.0
    Private m_Azimuth As Double = 0.0
    ''' <summary>
    ''' -1 is the ASCOM pierUnknown value, which stays in place until a side-of-pier read succeeds.
    ''' </summary>
    Private m_SideOfPier As ASCOM.DeviceInterface.PierSide = -1
    Private m_Slewing As Boolean = False
    Private m_Tracking As Boolean = False
    Private m_AtPark As Boolean = False
    Private m_site_Elevation As Double = 0.0
    Private m_site_Longitude As Double = 0.0
    Private m_site_Latitude As Double = 0.0
    Private m_Connected As Boolean = False
    Private m_CanGetSideOfPier As Boolean = False
    Private m_CanSlew As Boolean = False
    Private m_CanSlewAsync As Boolean = False
    Private m_CanPark As Boolean = False
    ''' <summary>
    ''' The m_Old_* fields hold a snapshot of the last poll that ran to the end. ComparePosition
    ''' compares against it, and the outer Catch of Get_Telescope_Status restores it.
    ''' </summary>
    Private m_Old_Ra As Double = 0.0
    Private m_Old_Dec As Double = 0.0
    Private m_Old_Alt As Double = 0.0
    Private m_Old_Az As Double = 0.0
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As ASCOM.DeviceInterface.PierSide = -1
    ''' <summary>
    ''' Reset to noError at the start of each connected poll, so it only describes the latest poll.
    ''' </summary>
    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property
    Public Sub New()
        Try
            ' A failed creation is swallowed here. The Connect setter below tries again, so a
            ' missing driver ends up in that setter's Catch.
            Try
                m_Telescope = New ASCOM.DriverAccess.Telescope("POTH.Telescope")
            Catch ex As Exception

            End Try

            ' Connecting comes first so that the capability and site reads below query a connected
            ' driver. If m_Telescope is still Nothing, the Can* setters throw and the outer Catch
            ' reports the problem.
            Connect = True
            ' These setters ignore the True they are given and reload each flag from the driver.
            CanPark = True
            CanSlew = True
            CanSlewAsync = True
            CanGetSideOfPier = True

            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception
            m_Telescope = Nothing
            Dome_TopLevel_Command.My_Msg_Box("New Telescope - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException, ex).Message, MsgBoxStyle.Information, "")

        End Try
    End Sub

    ''' <summary>
    ''' Returns True when either coordinate differs after rounding to two decimals. For example, Dec
    ''' 10.123 against 10.127 rounds to 10.12 against 10.13, giving True, while 10.121 against
    ''' 10.124 both round to 10.12, giving False.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim Digits As Integer
        Digits = 2
        Return Math.Round(Old_Dec, Digits) <> Math.Round(Declination, Digits) Or Math.Round(Old_Ra, Digits) <> Math.Round(RightAscension, Digits)
    End Function
    Public Sub Get_Telescope_Status()
        If CObj(m_Telescope) Is Nothing Then Exit Sub
        Try
            If Not m_Telescope.Connected Then Exit Sub
            m_errorInfo = Class_Telescope.ErrorInfo.noError
            ' Each property group has its own Try, so one failing read does not stop the rest.
            ' Each Catch overwrites m_errorInfo, so after several failures only the last code
            ' remains, such as BadTracking replacing BadRaDec.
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
                ' When the driver cannot report Slewing, motion is inferred from whether RA/Dec
                ' changed since the last completed poll.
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

            ' The side-of-pier and AtPark reads have no inner Try, so a failure here falls to the
            ' outer Catch.
            If CanGetSideOfPier Then
                m_SideOfPier = m_Telescope.SideOfPier
            End If

            m_AtPark = m_Telescope.AtPark

            ' The snapshot is taken only when the poll reaches this point.
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing
            m_Old_Tracking = m_Tracking
            m_Old_SideOfPier = m_SideOfPier

        Catch ex As Exception
            ' Restores the whole snapshot and drops the driver, so later polls and slews exit
            ' early until Connect is set again.
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            m_Telescope = Nothing
        End Try
    End Sub
    Public Property CanSlew() As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(ByVal value As Boolean)

            m_CanSlew = m_Telescope.CanSlew

        End Set
    End Property
    Public Property CanSlewAsync() As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(ByVal value As Boolean)
            m_CanSlewAsync = m_Telescope.CanSlewAsync
        End Set
    End Property
    Public Property CanPark() As Boolean
        Get
            Return m_CanPark
        End Get
        Set(ByVal value As Boolean)
            m_CanPark = m_Telescope.CanPark
        End Set
    End Property
    Public Property CanGetSideOfPier() As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            ' Support is decided by probing: a successful read means the driver supports side of
            ' pier, and a failure resets the cached side to pierUnknown.
            Try
                m_SideOfPier = m_Telescope.SideOfPier
                m_CanGetSideOfPier = True
            Catch ex As Exception
                m_SideOfPier = -1
                m_CanGetSideOfPier = False
            End Try
        End Set
    End Property
    Public Property Connect() As Boolean
        Get

            ' When m_Telescope is Nothing, neither branch assigns Connect, so the getter returns
            ' False.
            Try
                If CObj(m_Telescope) IsNot Nothing Then
                    Connect = m_Telescope.Connected
                    Exit Property
                End If

            Catch ex As Exception
                m_Connected = False
                ' A failing Connected read drops the driver, so the next Connect assignment
                ' creates it again.
                m_Telescope = Nothing
                Connect = False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                If CObj(m_Telescope) Is Nothing Then
                    Try
                        m_Telescope = New ASCOM.DriverAccess.Telescope("POTH.Telescope")
                    Catch ex As Exception

                    End Try
                End If
                ' If creation failed, m_Telescope is still Nothing, this line throws, and the
                ' Catch records the telescope as not connected.
                m_Telescope.Connected = value
                Dome_TopLevel_Command.Pause_Soft(1000)
                m_Connected = value
            Catch ex As Exception
                m_Connected = False

            End Try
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
    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth

        End Get
    End Property
    Public ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude

        End Get
    End Property
    Public ReadOnly Property SideOfPier() As ASCOM.DeviceInterface.PierSide
        Get
            Return m_SideOfPier

        End Get
    End Property
    Public ReadOnly Property Slewing() As Boolean
        Get
            Return m_Slewing

        End Get
    End Property
    Public ReadOnly Property AtPark() As Boolean
        Get
            Return m_AtPark

        End Get
    End Property
    Public Property Park() As Boolean
        Get
            Return m_AtPark
        End Get
        Set(ByVal value As Boolean)
            ' Parking turns tracking off first, and unparking turns tracking back on afterwards.
            ' Each step runs only when the driver reports that capability. There is no Try, so
            ' driver errors reach the caller.
            If value Then
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = False
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
                If m_Telescope.CanPark Then
                    m_Telescope.Park()
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
            Else
                'UnPark
                If m_Telescope.CanUnpark Then
                    m_Telescope.Unpark()

                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If
                If m_Telescope.CanSetTracking Then
                    m_Telescope.Tracking = True
                    Dome_TopLevel_Command.Pause_Soft(1000)
                End If

            End If
            ' Refreshed here so that Park and AtPark reflect the driver without waiting for the
            ' next poll.
            m_AtPark = m_Telescope.AtPark
        End Set
    End Property
    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            Dome_TopLevel_Command.My_Msg_Box("There is the problem with telescope driver Find Home function", MsgBoxStyle.Information, "")
        End Try
    End Sub
    ''' <summary>
    ''' The ASCOM SlewToAltAz calls take azimuth first, which is why Az and Alt appear in swapped
    ''' order below. When Sync is True, the call blocks until the slew ends.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        If CObj(m_Telescope) Is Nothing Then Exit Sub
        If Not m_Telescope.Connected Then Exit Sub
        Try

            If Sync Then
                If m_Telescope.AtPark Then Exit Sub
                ' ASCOM alt-az slews require tracking off. After the blocking slew, tracking is
                ' turned back on.
                m_Telescope.Tracking = False
                m_Telescope.SlewToAltAz(Az, Alt)
                m_Telescope.Tracking = True

            Else
                ' Only the asynchronous path checks a capability flag. An unsupported synchronous
                ' slew is left to the Catch.
                If Not m_Telescope.CanSlewAltAzAsync Then Exit Sub
                If m_Telescope.AtPark Then Exit Sub
                m_Telescope.Tracking = False
                m_Telescope.SlewToAltAzAsync(Az, Alt)
                ' The async slew is still running here, so tracking stays off.

            End If
        Catch ex As Exception
            Dome_TopLevel_Command.My_Msg_Box("SlewToAltAz - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException, ex).Message, MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' Per the ASCOM standard, Ra is in hours and Dec in degrees. Coordinate slews require tracking
    ''' on, so tracking is enabled before each slew call.
    ''' </summary>
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        If CObj(m_Telescope) Is Nothing Then Exit Sub
        If Not m_Telescope.Connected Then Exit Sub
        Try
            If Sync Then
                If m_Telescope.AtPark Then Exit Sub
                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinates(Ra, Dec)
                m_Telescope.Tracking = True

            Else
                If Not m_Telescope.CanSlewAsync Then Exit Sub
                If m_Telescope.AtPark Then Exit Sub
                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinatesAsync(Ra, Dec)
                m_Telescope.Tracking = True
            End If
        Catch ex As Exception
            Dome_TopLevel_Command.My_Msg_Box("SlewToRaDec - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException, ex).Message, MsgBoxStyle.Information, "")
        End Try
    End Sub

    Public Property Tracking() As Boolean
        Get
            Try
                Return m_Telescope.Tracking
            Catch ex As Exception

            End Try

        End Get
        Set(ByVal value As Boolean)
            Try
                m_Telescope.Tracking = value
            Catch ex As Exception

            End Try

        End Set
    End Property

    ''' <summary>
    ''' The getter has no Try, so a driver failure throws to the caller.
    ''' </summary>
    Public Property UTCDate() As Date
        Get
            Return m_Telescope.UTCDate
        End Get
        Set(ByVal Mydate As Date)
            Try
                m_Telescope.UTCDate = Mydate
            Catch ex As Exception
                Dome_TopLevel_Command.My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & Mydate, MsgBoxStyle.Information, "")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Caches the site values that the Site_* properties return. On failure, the values read before
    ''' the exception stay as they are.
    ''' </summary>
    Public Sub Site_Info_Get()
        Try
            m_site_Elevation = m_Telescope.SiteElevation
            m_site_Latitude = m_Telescope.SiteLatitude
            m_site_Longitude = m_Telescope.SiteLongitude
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The parameters are untyped and converted on assignment. Note the order: elevation,
    ''' longitude, latitude. The first rejected value stops the remaining assignments, and the
    ''' cached Site_* values are not refreshed until Site_Info_Get runs.
    ''' </summary>
    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)


        Try
            m_Telescope.SiteElevation = Site_Elevation
            m_Telescope.SiteLatitude = Site_Latitude
            m_Telescope.SiteLongitude = Site_Longitude
        Catch ex As Exception

        End Try
    End Sub
    Public ReadOnly Property Site_Elevation()
        Get
            Return m_site_Elevation
        End Get
    End Property
    Public ReadOnly Property Site_Latitude()
        Get
            Return m_site_Latitude
        End Get

    End Property

    Public ReadOnly Property Site_Longitude()
        Get
            Return m_site_Longitude
        End Get

    End Property

    Public Sub SetupDialog()
        m_Telescope.SetupDialog()
    End Sub
    Public ReadOnly Property ObjectInfo() As String
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' In ASCOM, these rates are offsets added to the telescope's sidereal tracking.
    ''' </summary>
    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub
End Class
