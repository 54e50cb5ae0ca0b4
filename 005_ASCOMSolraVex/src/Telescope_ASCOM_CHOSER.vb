' Wraps an ASCOM telescope driver picked through the ASCOM Chooser and keeps its ProgID in the
' application settings. It exposes cached values for position, slewing, tracking, park state and
' site. The constructor creates the driver and connects it, then refreshes the capability flags
' from the driver, then reads the site and the status; the later steps query the driver object, so
' this order matters. Get_Telescope_Status polls the driver into the m_ fields and copies them
' into the m_Old_ snapshot, which restores values when a read fails and helps guess motion when
' Slewing cannot be read. Slew, park and tracking commands go straight to the driver, and most
' driver errors are either caught and shown with My_Msg_Box or ignored.
Imports System.Math

Public Class Telescope_ASCOM_CHOSER

    Dim m_RightAscension As Double = 0
    Dim m_Declination As Double = 0
    Dim m_Altitude As Double = 0
    Dim m_Azimuth As Double = 0
    ''' <summary>
    ''' In ASCOM's PierSide enum, -1 is pierUnknown, so the side stays unknown until the first
    ''' successful read.
    ''' </summary>
    Dim m_SideOfPier As ASCOM.DeviceInterface.PierSide = -1
    Dim m_Slewing As Boolean = False
    Dim m_Tracking As Boolean = False
    Dim m_AtPark As Boolean = False

    Dim m_site_Elevation As Double = 0
    Dim m_site_Longitude As Double = 0
    Dim m_site_Latitude As Double = 0

    Dim m_Connected As Boolean = False


    Dim m_CanGetSideOfPier As Boolean = False
    Dim m_CanSlew As Boolean = False
    Dim m_CanSlewAsync As Boolean = False
    Dim m_CanPark As Boolean = False

    'Old cooordinates
    Dim m_Old_Ra As Double = 0
    ''' <summary>
    ''' These hold the snapshot from the last full status read. Get_Telescope_Status restores from
    ''' them after an unexpected error, and ComparePosition uses the old RA/Dec to infer slewing.
    ''' </summary>
    Dim m_Old_Dec As Double = 0
    Dim m_Old_Alt As Double = 0
    Dim m_Old_Az As Double = 0
    Dim m_Old_AtPark As Boolean = False

    Dim m_Old_Slewing As Boolean = False
    Dim m_Old_Tracking As Boolean = False
    Dim m_Old_SideOfPier As ASCOM.DeviceInterface.PierSide = -1

    ''' <summary>
    ''' Reset to noError at the start of each status read. When several groups fail, the last one to
    ''' fail wins: if both RA/Dec and Tracking fail, the result is BadTracking.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError

    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            Return m_errorInfo
        End Get
    End Property


    ' ASCOM Telescope driver
    Public WithEvents m_Telescope As ASCOM.DriverAccess.Telescope  ' ASCOM Telescope driver

    ' Telescope ID
    Public Property TelescopeID() As String
        Get
            Return My.Settings.Def_Ascom_Choser_Telescope_Type
        End Get
        Set(ByVal Value As String)
            'ASCOM Telescope driver identification (prog_id)
            My.Settings.Def_Ascom_Choser_Telescope_Type = Value
            ' The setting is saved at once, so the chosen driver is remembered on the next run and
            ' the constructor skips the Chooser.
            My.Settings.Save()
        End Set
    End Property


    '===========================================================================
    Public Sub New()
        Try


            ' The Chooser dialog appears only when no ProgID is stored yet.
            If TelescopeID = "" Then
                'Telescope ASCOM choser
                Dim Telescope_Chooser As ASCOM.Utilities.Chooser = New ASCOM.Utilities.Chooser
                Telescope_Chooser.DeviceType = "telescope"
                TelescopeID = Telescope_Chooser.Choose
            End If

            Try
                m_Telescope = New ASCOM.DriverAccess.Telescope(TelescopeID)
            Catch ex As Exception
                ' Rethrowing passes a creation failure to the outer catch, which clears
                ' m_Telescope and shows the message.
                Throw
            End Try

            ' Connecting comes first because the Can* setters and the status read below all query
            ' the driver.
            Connect = True

            '''Side of PIER

            CanPark = True
            ' The assigned True is not used. Each Can* setter reads the real flag from the driver,
            ' so these lines only refresh the capabilities.
            CanSlew = True
            CanSlewAsync = True

            ' The setter probes SideOfPier. If the probe throws, later status polls stop reading
            ' the pier side.
            CanGetSideOfPier = True

            Site_Info_Get()

            Get_Telescope_Status()


        Catch ex As Exception
            ' Clearing the object lets the Connect setter build a new driver from TelescopeID
            ' later.
            m_Telescope = Nothing
            My_Msg_Box("New Telescope - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when RA or Dec differs after rounding to 2 decimals. For example, Dec 45.121
    ''' and 45.124 both round to 45.12 and count as unchanged, while 45.123 and 45.128 round to
    ''' 45.12 and 45.13 and count as moved.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        Dim Digits As Integer = 2
        ComparePosition = Math.Round(Old_Dec, Digits) <> Math.Round(Declination, Digits) Or Math.Round(Old_Ra, Digits) <> Math.Round(RightAscension, Digits)
    End Function

    Sub Get_Telescope_Status()
        '-----------------------------------------------------
        ' reads the telescope status, keeps the last values on error
        '-----------------------------------------------------
        m_errorInfo = ErrorInfo.noError

        ' Each group has its own Try, so one unsupported property does not stop the others. A
        ' group that fails keeps its previous field values.
        Try

            'Ra Dec
            Try
                m_RightAscension = m_Telescope.RightAscension
                m_Declination = m_Telescope.Declination
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadRaDec
            End Try

            'Alt Az
            Try
                m_Altitude = m_Telescope.Altitude
                m_Azimuth = m_Telescope.Azimuth
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadAltAz
            End Try

            'Is Slewing
            Try
                m_Slewing = m_Telescope.Slewing
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadSleving

                ' Slewing cannot be read here, so motion is inferred instead: if RA/Dec changed
                ' since the previous poll, for example Dec 10.00 to 10.05, m_Slewing becomes True.
                If ComparePosition(m_Old_Dec, m_Old_Ra, m_Declination, m_RightAscension) Then
                    m_Slewing = True
                Else
                    m_Slewing = False
                End If
            End Try

            'Is Tracking
            Try
                m_Tracking = m_Telescope.Tracking
            Catch ex As Exception
                m_errorInfo = ErrorInfo.BadTracking
            End Try

            'Side of PIER
            If CanGetSideOfPier Then m_SideOfPier = m_Telescope.SideOfPier

            'At Park
            m_AtPark = m_Telescope.AtPark

            ' Reached only when the SideOfPier and AtPark reads succeed. Those two reads are not
            ' wrapped, so a throw from either jumps to the outer catch and the snapshot is not
            ' updated.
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

            ' Every field is restored from the snapshot, so values read successfully earlier in
            ' this same call are discarded too.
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
            Return m_CanSlew
        End Get
        Set(ByVal value As Boolean)
            ' The assigned value is not used; the flag always comes from the driver's own CanSlew.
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
            ' Reading SideOfPier decides the flag. Any exception marks the capability as missing
            ' and sets the side to unknown.
            Try
                m_SideOfPier = m_Telescope.SideOfPier
                m_CanGetSideOfPier = True
            Catch ex As Exception
                m_SideOfPier = ASCOM.DeviceInterface.PierSide.pierUnknown
                m_CanGetSideOfPier = False
            End Try
        End Set
    End Property

    Public Property Connect() As Boolean
        Get
            ' Returns False when no driver object exists.
            Connect = False
            Try
                If Not m_Telescope Is Nothing Then
                    Connect = m_Telescope.Connected
                    Exit Property
                End If
            Catch ex As Exception
                ' If reading Connected throws, the driver object is dropped, and the next
                ' assignment to Connect creates it again from TelescopeID.
                m_Connected = False
                m_Telescope = Nothing
                Connect = False
            End Try
        End Get
        Set(value As Boolean)
            Try
                If m_Telescope Is Nothing Then
                    Try

                        ' When no driver object exists, it is made again from the stored ID.
                        m_Telescope = New ASCOM.DriverAccess.Telescope(TelescopeID)
                    Catch ex As Exception

                    End Try
                End If

                'Connect/Disconnect
                m_Telescope.Connected = value
                ' Pause_Soft runs before Connected is read back, so m_Connected records the
                ' driver's actual state rather than the requested value.
                Pause_Soft(1000)
                m_Connected = m_Telescope.Connected

            Catch ex As Exception
                ' This is also reached when the driver object could not be recreated, because
                ' setting Connected on Nothing throws.
                m_Connected = False

            End Try
        End Set
    End Property


    ' Right Ascension
    Public ReadOnly Property Position_RightAscension() As Double
        Get
            Return m_RightAscension
        End Get
    End Property

    ' Declination
    Public ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get
    End Property

    ' Azimuth
    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get
    End Property

    ' Altitude
    Public ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get
    End Property

    ' Side of Pier
    Public ReadOnly Property SideOfPier() As ASCOM.DeviceInterface.PierSide
        Get
            Return m_SideOfPier
        End Get
    End Property

    '------------------------------------
    ' Slewing
    Public ReadOnly Property Slewing() As Boolean
        Get
            Return m_Slewing
        End Get
    End Property

    'At Park
    Public ReadOnly Property AtPark() As Boolean
        Get
            Return m_AtPark
        End Get
    End Property

    'Telescope Park
    Public Property Park() As Boolean
        Get
            ' Returns the cached state from the last status read or the last Park assignment; the
            ' driver is not queried here.
            Return m_AtPark
        End Get
        Set(ByVal Value As Boolean)                         ' Parking
            ' When parking, tracking is switched off before Park. When unparking, Unpark runs
            ' before tracking is switched back on. Each step runs only if the driver reports it
            ' can do it.
            If Value Then
                'Need to tun OFF tracking not to move telescope back home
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
                    m_Telescope.Tracking = True                   'We need to tun ON tracking to start moving with the telescope
                    Pause_Soft(1000)
                End If
            End If
            ' Refreshes the cache from the driver, so Park and AtPark show the real result even
            ' when a step was skipped.
            m_AtPark = m_Telescope.AtPark
        End Set
    End Property

    'Telescope Home
    Public Sub FindHome()
        Try
            m_Telescope.FindHome()
        Catch ex As Exception
            My_Msg_Box("There is the problem with telescope driver Find Home function", MsgBoxStyle.Information, "")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------
    ' Slew
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        ' The call returns silently when there is no driver or it is not connected.
        If m_Telescope Is Nothing OrElse Not CBool(m_Telescope.Connected) Then
            Exit Sub
        End If

        Try
            ' execute the sync (or async) meanie
            If Sync Then

                If m_Telescope.AtPark Then Exit Sub ' We can not slew a parked telescope

                ' ASCOM requires tracking to be off for alt-az slews. Note that the driver takes
                ' azimuth first, then altitude.
                m_Telescope.Tracking = False
                m_Telescope.SlewToAltAz(Az, Alt)
                ' SlewToAltAz returns only after the slew ends, so tracking is turned back on
                ' after arrival. The async branch leaves tracking off.
                m_Telescope.Tracking = True

            Else
                ' The async branch also returns silently when the driver cannot do async alt-az
                ' slews.
                If Not m_Telescope.CanSlewAltAzAsync Then Exit Sub
                If m_Telescope.AtPark Then Exit Sub ' We can not slew a parked telescope

                m_Telescope.Tracking = False
                m_Telescope.SlewToAltAzAsync(Az, Alt)
            End If
        Catch ex As Exception
            My_Msg_Box("SlewToAltAz - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), MsgBoxStyle.Information, "")
        End Try
    End Sub
    '-------------------------------------------------------------------------------------
    ' Slew
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)

        If m_Telescope Is Nothing OrElse Not CBool(m_Telescope.Connected) Then
            Exit Sub
        End If

        Try
            ' execute the sync (or async) meanie
            If Sync Then

                If m_Telescope.AtPark Then Exit Sub ' We can not slew a parked telescope

                ' Equatorial slews need tracking on, so it is set before and after the slew in
                ' both branches.
                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinates(Ra, Dec)
                m_Telescope.Tracking = True

            Else
                If Not m_Telescope.CanSlewAsync Then Exit Sub
                If m_Telescope.AtPark Then Exit Sub ' We can not slew a parked telescope

                m_Telescope.Tracking = True
                m_Telescope.SlewToCoordinatesAsync(Ra, Dec)
                m_Telescope.Tracking = True
            End If

        Catch ex As Exception
            My_Msg_Box("SlewToRaDec - Problem with ASCOM telescope driver:" & vbNewLine & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message), MsgBoxStyle.Information, "")
        End Try
    End Sub

    'Tracking ON-OFF
    Public Property Tracking As Boolean
        Get
            Try
                ' If the driver throws, the property returns the Boolean default, False.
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

    'UTC time 
    Public Property UTCDate As Date
        Get
            ' There is no Try here, so driver exceptions reach the caller, unlike in the setter.
            UTCDate = m_Telescope.UTCDate
        End Get
        Set(value As Date)
            Try
                m_Telescope.UTCDate = value
            Catch ex As Exception
                My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & value, MsgBoxStyle.Information, "")
            End Try
        End Set
    End Property

    ' Telescope site elevation
    Public Sub Site_Info_Get()
        Try

            ' Errors are ignored and the cached values keep their previous contents, which start
            ' at 0. Because the reads run in order, a failure on latitude still leaves the new
            ' elevation stored.
            m_site_Elevation = m_Telescope.SiteElevation
            m_site_Latitude = m_Telescope.SiteLatitude
            m_site_Longitude = m_Telescope.SiteLongitude
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The parameters are elevation, longitude, latitude, which differs from the order they are
    ''' written to the driver. Callers must pass them in the declared order.
    ''' </summary>
    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)

        ' Telescope site elevation
        Try

            m_Telescope.SiteElevation = Site_Elevation
            m_Telescope.SiteLatitude = Site_Latitude
            m_Telescope.SiteLongitude = Site_Longitude
        Catch ex As Exception
        End Try

    End Sub

    ' Telescope site elevation
    Public ReadOnly Property Site_Elevation()
        Get
            ' These site properties have no declared type, so they return Object holding a Double.
            Return m_site_Elevation
        End Get
    End Property

    ' Telescope site Latitude
    Public ReadOnly Property Site_Latitude()
        Get
            Return m_site_Latitude
        End Get
    End Property

    ' Telescope site Longitude
    Public ReadOnly Property Site_Longitude()
        Get
            Return m_site_Longitude
        End Get
    End Property

    'Setup Method
    Public Sub SetupDialog()
        'Telescope ASCOM choser
        Dim Telescope_Chooser As ASCOM.Utilities.Chooser = New ASCOM.Utilities.Chooser
        Telescope_Chooser.DeviceType = "telescope"
        ' Passing the current ID preselects it in the dialog.
        Dim Chosen_ID As String = Telescope_Chooser.Choose(TelescopeID)
        ' Cancelling keeps the old ID. The existing m_Telescope is not replaced; the new ID takes
        ' effect only when a driver object is created again.
        If Chosen_ID <> "" Then TelescopeID = Chosen_ID
    End Sub

    Public ReadOnly Property ObjectInfo() As String
        Get
            Return ""
        End Get
    End Property

    Public Sub SetRates(ra As Double, dec As Double)                            'Move telescope with input controller

        ' The rates go straight to the driver with no Try. In ASCOM, RightAscensionRate is in
        ' seconds of RA per sidereal second and DeclinationRate in arcseconds per SI second.
        m_Telescope.RightAscensionRate = ra
        m_Telescope.DeclinationRate = dec
    End Sub


End Class
