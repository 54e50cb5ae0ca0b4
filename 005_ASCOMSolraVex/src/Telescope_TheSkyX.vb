' Wraps TheSkyX's telescope COM object, created late-bound, behind properties an ASCOM-style
' driver can read. The constructor creates and connects the object, sets the capability flags,
' reads the site from TheSkyX's star chart document and takes a first status snapshot.
' Get_Telescope_Status is the refresh path. It polls RA/Dec, Alt/Az, pier side, slewing and
' tracking into fields that the Position_* and related getters return without touching the mount,
' and copies them into the m_Old_* fields so a disconnected or failed read gives back the last
' good values. Slew, park and tracking calls go straight to the COM object, with tracking switched
' off around each slew.
Option Explicit On

Imports System.Runtime.InteropServices
Imports TheSky6Library
Public Class Telescope_TheSkyX

    ''' <summary>
    ''' TheSkyX telescope ActiveX
    ''' </summary>
    Private m_Telescope As Object

    ''' <summary>
    ''' Telescope RA, decimal hours, J2000
    ''' </summary>
    Private m_RightAscension As Double = 0.0#

    ''' <summary>
    ''' Telescope Declination, decimal degrees, J2000
    ''' </summary>
    Private m_Declination As Double = 0.0#

    ''' <summary>
    ''' Telescope Altitude, decimal degrees above horizon
    ''' </summary>
    Private m_Altitude As Double = 0.0#

    ''' <summary>
    ''' Telescope Azimuth, decimal degrees +N measured E around horizon
    ''' </summary>
    Private m_Azimuth As Double = 0.0#

    ''' <summary>
    ''' Mount orientation
    ''' </summary>
    Private m_SideOfPier As ASCOM.DeviceInterface.PierSide = ASCOM.DeviceInterface.PierSide.pierUnknown

    ''' <summary>
    ''' Telescope Slewing status
    ''' </summary>
    Private m_Slewing As Boolean = False

    ''' <summary>
    ''' Telescope At Park status
    ''' </summary>
    Private m_AtPark As Boolean = False

    ''' <summary>
    ''' ASCOM site elevation
    ''' </summary>
    Private m_site_Elevation As Double = 0.0#

    ''' <summary>
    ''' ASCOM site longitude
    ''' </summary>
    Private m_site_Longitude As Double = 0.0#

    ''' <summary>
    ''' ASCOM site latitude
    ''' </summary>
    Private m_site_Latitude As Double = 0.0#

    ''' <summary>
    ''' Telescope ASCOM connect status
    ''' </summary>
    Private m_Connected As Boolean = False

    ''' <summary>
    ''' The m_Old_* fields below hold the last complete status read. PierSide is pierUnknown
    ''' until the first read.
    ''' </summary>
    Private m_CanGetSideOfPier As Boolean = False

    ''' <summary>
    ''' Capability flags that start False; the constructor sets them True only after its second
    ''' Connect call returns without throwing.
    ''' </summary>
    Private m_CanSlew As Boolean = False

    Private m_CanSlewAsync As Boolean = False

    Private m_CanPark As Boolean = False

    ''' <summary>
    ''' Cached tracking state, written by both the Tracking getter and setter.
    ''' </summary>
    Private m_Tracking As Boolean = False

    ''' <summary>
    ''' The snapshot is written only at the end of a connected read in Get_Telescope_Status, and
    ''' copied back into the live fields when the mount reports disconnected or that read throws.
    ''' </summary>
    Private m_Old_Ra As Double = 0.0#
    Private m_Old_Dec As Double = 0.0#
    Private m_Old_Alt As Double = 0.0#
    Private m_Old_Az As Double = 0.0#
    Private m_Old_AtPark As Boolean = False
    Private m_Old_Slewing As Boolean = False
    Private m_Old_Tracking As Boolean = False
    Private m_Old_SideOfPier As ASCOM.DeviceInterface.PierSide = ASCOM.DeviceInterface.PierSide.pierUnknown

    ''' <summary>
    ''' Error Info
    ''' </summary>
    Private m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError

    ''' <summary>
    ''' Error info 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ' Reset to noError at the start of each Get_Telescope_Status and set to
            ' UnexpectedError only by that method's outer Catch.
            Return m_errorInfo
        End Get
    End Property

    ''' <summary>
    ''' Creates the ASCOM and TheSkyx telescope objects
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Create the TheSkx driver ASCOM
        Try
            ' If CreateObject fails, the error is swallowed and m_Telescope stays Nothing, so the
            ' Connect call in the next Try throws and the message box is shown.
            m_Telescope = CreateObject("TheSkyX.Sky6RASCOMTele")
            ' The Connect getter asks the mount through IsConnected, so the setter runs only when
            ' it reports not connected.
            If Not Connect Then
                Connect = True
            End If
        Catch ex As Exception

        End Try


        Try
            ' Connect is called again unconditionally; the flags, site and status below are set
            ' only if this does not throw.
            m_Telescope.Connect()

            CanPark = True
            CanSlew = True
            CanSlewAsync = True
            ' This goes through the Tracking setter, which sends SetTracking(1, 1, 0, 0), so the
            ' mount starts tracking on construction.
            Tracking = True
            CanGetSideOfPier = True

            ' Site_Info_Get has no Try of its own, so a failure there also skips the first status
            ' read.
            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception

            My_Msg_Box("There is the problem with TheSkX object creation" & vbCrLf & ex.Message, vbInformation, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when either coordinate differs after rounding to 4 decimals. For example, Dec
    ''' 45.00004 against 45.00001 both round to 45.0, and if RA matches too the result is False. The
    ''' parameters and the result have no declared type, so they are Object.
    ''' </summary>
    Private Function ComparePosition( _
    ByVal Old_Dec, _
    ByVal Old_Ra, _
    ByVal Declination, _
    ByVal RightAscension)

        Return Math.Round(Old_Dec, 4) <> Math.Round(Declination, 4) Or Math.Round(Old_Ra, 4) <> Math.Round(RightAscension, 4)

    End Function

    ''' <summary>
    ''' Connects to ASCOM telescope and reads position and time and status
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Get_Telescope_Status()

        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            ' Each read of Connect queries IsConnected afresh; a zero result takes the Else
            ' branch, which restores the snapshot and leaves ErrorInfo as noError.
            If Connect Then

                ' New values
                Try
                    ' GetRaDec is called once before each of dRA and dDec, with Pause_Soft(10)
                    ' between, so RA and Dec come from separate reads. A failure here is
                    ' swallowed: the field keeps its value from the previous call, and that value
                    ' still goes into the snapshot below.
                    m_Telescope.GetRaDec()
                    m_RightAscension = m_Telescope.dRA
                    Pause_Soft(10)

                    m_Telescope.GetRaDec()
                    m_Declination = m_Telescope.dDec
                    Pause_Soft(10)
                Catch ex As Exception

                End Try
                Try
                    ' Alt/Az follow the same pattern, with its own swallowed failure, so an Alt/Az
                    ' error does not stop the RA/Dec values from being kept.
                    m_Telescope.GetAzAlt()
                    m_Altitude = m_Telescope.dAlt
                    Pause_Soft(10)

                    m_Telescope.GetAzAlt()
                    m_Azimuth = m_Telescope.dAz

                Catch ex As Exception

                End Try
                m_SideOfPier = ASCOM.DeviceInterface.PierSide.pierUnknown
                ' The command result is cast to PierSide. If the call throws, the outer Catch
                ' puts back the last good snapshot and sets UnexpectedError, so pierUnknown is never
                ' left behind.
                m_SideOfPier = m_Telescope.DoCommand(11, "")

                ' The Slewing and Tracking getters each query the mount again and update their
                ' own fields. The Slewing value is kept with tracking off, since the mount can move then.
                m_Slewing = Slewing

                ' The Tracking getter already stores its result in m_Tracking. If IsTracking
                ' throws, the cached value stays; if Connect reports disconnected, it becomes
                ' False.
                m_Tracking = Tracking

                ' Reached only after DoCommand succeeds. m_AtPark is never read from the mount;
                ' only the Park setter changes it.
                m_Old_Dec = m_Declination
                m_Old_Ra = m_RightAscension
                m_Old_Alt = m_Altitude
                m_Old_Az = m_Azimuth
                m_Old_AtPark = m_AtPark
                m_Old_Slewing = m_Slewing
                m_Old_Tracking = m_Tracking
                m_Old_SideOfPier = m_SideOfPier

            Else
                m_Declination = m_Old_Dec
                m_RightAscension = m_Old_Ra
                m_Altitude = m_Old_Alt
                m_Azimuth = m_Old_Az
                m_AtPark = m_Old_AtPark
                m_Slewing = m_Old_Slewing
                m_Tracking = m_Old_Tracking
                m_SideOfPier = m_Old_SideOfPier
            End If
        Catch ex As Exception
            ' Reached when DoCommand(11) or its cast to PierSide throws, since the other reads
            ' catch their own errors. m_Connected is cleared here, but the next Connect read
            ' overwrites it from IsConnected.
            m_Connected = False
            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_Tracking = m_Old_Tracking
            m_SideOfPier = m_Old_SideOfPier
            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
        End Try
    End Sub

    Public Property CanSlew() As Boolean
        Get
            Return m_CanSlew
        End Get
        Set(ByVal value As Boolean)
            m_CanSlew = value
        End Set
    End Property

    Public Property CanSlewAsync() As Boolean
        Get
            Return m_CanSlewAsync
        End Get
        Set(ByVal value As Boolean)
            m_CanSlewAsync = value
        End Set
    End Property


    Public Property CanPark() As Boolean
        Get
            Return m_CanPark
        End Get
        Set(ByVal value As Boolean)
            m_CanPark = value
        End Set
    End Property

    ''' <summary>
    ''' False (default) if no pier side is returned from GetSideOfPier
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CanGetSideOfPier() As Boolean
        Get
            Return m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            m_CanGetSideOfPier = value
        End Set
    End Property


    Public Property Connect() As Boolean
        Get
            Try
                ' A zero result means disconnected and any nonzero value means connected. If the
                ' COM call throws, the getter returns False but leaves m_Connected unchanged.
                Dim Connected = m_Telescope.IsConnected
                If Connected = 0 Then
                    m_Connected = False
                Else
                    m_Connected = True
                End If
                Connect = m_Connected

            Catch ex As Exception
                Connect = False
            End Try
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Try
                    m_Telescope.Connect()
                    ' Re-reads IsConnected through the getter instead of assuming that Connect()
                    ' succeeded.
                    m_Connected = Connect
                Catch ex As Exception
                    m_Connected = False
                    ' Runs the Tracking setter, which sets m_Tracking to False before it calls
                    ' SetTracking and swallows that call's failure.
                    Tracking = False

                End Try
            Else
                Try
                    m_Telescope.Disconnect()
                    m_Connected = False
                    ' Tracking is turned off after Disconnect. If SetTracking then fails, the
                    ' setter still leaves m_Tracking False.
                    Tracking = False

                Catch ex As Exception
                    m_Connected = False
                    Tracking = False
                    My_Msg_Box("Error", vbInformation, "")


                End Try
            End If


        End Set
    End Property


    ''' <summary>
    ''' The Position_* getters return values cached by the last Get_Telescope_Status and never query
    ''' the mount.
    ''' </summary>
    Public ReadOnly Property Position_RightAscension() As Double

        Get
            Return m_RightAscension

        End Get


    End Property

    ''' <summary>
    '''  Telescope declination
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Position_Declination() As Double
        Get
            Return m_Declination
        End Get

    End Property

    ''' <summary>
    ''' Telescope azimuth
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Return m_Azimuth
        End Get

    End Property


    ''' <summary>
    ''' Telescope altitude above horizon
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Position_Altitude() As Double
        Get
            Return m_Altitude
        End Get

    End Property

    ''' <summary>
    ''' Cached value, pierUnknown until a Get_Telescope_Status read reaches DoCommand(11).
    ''' </summary>
    Public ReadOnly Property SideOfPier() As DeviceInterface.PierSide
        Get
            Return m_SideOfPier
        End Get

    End Property

    Public ReadOnly Property Slewing() As Boolean
        Get
            Try
                ' Parsed as m_Slewing = (IsSlewComplete = 0): a result of 0 gives True and 1 gives
                ' False. If the call throws, the previous cached value stays.
                m_Slewing = m_Telescope.IsSlewComplete = 0
            Catch ex As Exception
            End Try


            'TheSkyX returns inverted values
            If Not Connect Then
                ' Whatever IsSlewComplete returned, a disconnected mount reports not slewing.
                m_Slewing = False
            End If

            Return m_Slewing
        End Get

    End Property


    Public ReadOnly Property AtPark() As Boolean
        Get
            ' Reflects only the Park setter, not the mount.
            Return m_AtPark

        End Get

    End Property


    Public Property Park() As Boolean
        Get
            Return m_AtPark
        End Get
        Set(ByVal value As Boolean)
            ' Parking is skipped if already flagged. Otherwise tracking is stopped, then Park is
            ' sent. There is no Try here, so if Park throws, the exception reaches the caller and
            ' m_AtPark stays False.
            If (value) Then
                If m_AtPark Then
                    Exit Property
                End If
                Tracking = False
                m_Telescope.Park()
                m_AtPark = True
            End If
            If Not (value) Then
                ' Unparking clears the flag, calls Connect on the mount and restarts tracking; no
                ' separate unpark command is sent.
                m_AtPark = False
                m_Telescope.Connect()
                Tracking = True
            End If
        End Set
    End Property


    Public Sub FindHome()
        Try
            ' Errors are shown in a message box and not passed on to the caller.
            m_Telescope.FindHome()
        Catch ex As Exception
            My_Msg_Box("There is the problem with telescope driver Find Home function" & vbCrLf & ex.Message, vbInformation, "")
        End Try
    End Sub


    Public Sub Slew_To_AltAz( _
    ByVal Alt As Double, _
    ByVal Az As Double, _
    ByVal Sync As Boolean)
        ' Checks the cached m_Connected, so this depends on the last Connect read or set rather
        ' than a fresh IsConnected query.
        If Not m_Connected Then
            Exit Sub
        End If

        ' Sync only chooses whether TheSkyX's slew blocks (Asynchronous False) or returns at once.
        ' In the async case, tracking is turned back on while the slew is still under way.
        If Sync Then

            If AtPark Then
                Exit Sub
            End If
            m_Telescope.Asynchronous = False
            Tracking = False
            ' The COM call takes Az before Alt, the reverse of this method's parameters. With no
            ' Try, an exception here reaches the caller and leaves tracking off.
            m_Telescope.SlewToAzAlt(Az, Alt, "")

            Tracking = True
        Else
            If AtPark Then
                Exit Sub
            End If
            m_Telescope.Asynchronous = True
            Tracking = False
            m_Telescope.SlewToAzAlt(Az, Alt, "")
            Tracking = True
        End If

    End Sub

    Public Sub Slew_To_RaDec( _
   ByVal Ra As Double, _
   ByVal Dec As Double, _
   ByVal Sync As Boolean)
        If Not m_Connected Then
            Exit Sub
        End If

        If Sync Then
            If AtPark Then Exit Sub
            m_Telescope.Asynchronous = False
            Tracking = False
            ' The RA/Dec slew follows the same order as Slew_To_AltAz; if SlewToRaDec throws,
            ' Tracking = True is not reached.
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True
        Else
            If AtPark Then Exit Sub
            m_Telescope.Asynchronous = True
            Tracking = False
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True

        End If


    End Sub

    ''' <summary>
    ''' Tracking status
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Tracking() As Boolean
        Get
            Try
                ' Parsed as m_Tracking = (IsTracking = 0): a result of 0 gives True and any other
                ' value gives False.
                m_Tracking = m_Telescope.IsTracking = 0
            Catch ex As Exception
            End Try


            'TheSkyX returns inverted values
            If Not Connect Then
                m_Tracking = False
            End If

            Return m_Tracking
        End Get
        Set(ByVal value As Boolean)
            Try
                ' The cache is updated before the command, so it changes even when SetTracking
                ' throws and the error is swallowed.
                m_Tracking = value
                Dim Trc As Long
                If value Then
                    Trc = 1
                Else
                    Trc = 0
                End If
                ' The second argument is 1 with zero rates, whereas SetRates passes 0 there with
                ' explicit rates.
                m_Telescope.SetTracking(Trc, 1, 0, 0)

            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property UTCDate() As DateTime

        Get

            ' No Try here, so a COM failure reaches the caller; the late-bound result is converted
            ' to DateTime.
            Return m_Telescope.UTCDate

        End Get

        Set(ByVal value As DateTime)
            Try

                m_Telescope.UTCDate = value

            Catch ex As Exception
                My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & value & vbCrLf & ex.Message, vbInformation, "")
            End Try
        End Set

    End Property


    Public Sub Site_Info_Get()

        ' A new StarChart6 is made on each call, and the values are cached in the m_site_* fields.
        ' Longitude is negated, so a chart value of 75 is stored as -75.
        Dim SkyChart As THESKYXADAPTORLib.StarChart6
        SkyChart = New THESKYXADAPTORLib.StarChart6
        m_site_Latitude = SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_Latitude)
        m_site_Longitude = (-1) * SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_Longitude)
        m_site_Elevation = SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_ElevationInMeters)
        SkyChart = Nothing

    End Sub

    Public Sub Site_Info_Set( _
    ByVal Site_Elevation, _
    ByVal Site_Longitude, _
    ByVal Site_Latitude)

        Dim SkyChart As THESKYXADAPTORLib.StarChart6
        SkyChart = New THESKYXADAPTORLib.StarChart6

        SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_Latitude) = Site_Latitude
        ' Negated again on write, so a longitude from Site_Longitude written back here gives the
        ' chart its original value. This method does not refresh the m_site_* cache.
        SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_Longitude) = (-1) * Site_Longitude
        SkyChart.DocumentProperty(SkDocumentProperty.skDocProp_ElevationInMeters) = Site_Elevation
        SkyChart = Nothing

    End Sub

    ''' <summary>
    ''' The Site_* getters return the values cached by the last Site_Info_Get, boxed as Object.
    ''' </summary>
    Public ReadOnly Property Site_Elevation() As Object
        Get
            Return m_site_Elevation
        End Get

    End Property

    Public ReadOnly Property Site_Latitude() As Object
        Get
            Return m_site_Latitude
        End Get

    End Property

    Public ReadOnly Property Site_Longitude() As Object
        Get
            Return m_site_Longitude
        End Get

    End Property

    Public Sub SetupDialog()

        ' No Try, so errors from the driver's dialog reach the caller.
        m_Telescope.SetupDialog()

    End Sub

    Public ReadOnly Property ObjectInfo() As String
        Get
            Dim RetVal As String = ""
            Dim sky6ObjectInformation As THESKYXADAPTORLib.ObjectInformation6

            ' Returns the NAME1 property as a string, or "" if the object is Nothing. A failure in
            ' Property reaches the caller.
            sky6ObjectInformation = New THESKYXADAPTORLib.ObjectInformation6
            If sky6ObjectInformation Is Nothing Then

            Else
                RetVal = sky6ObjectInformation.Property(SkObjectInformationProperty.skObjInfoProp_NAME1).ToString
                sky6ObjectInformation = Nothing
            End If

            ObjectInfo = RetVal
        End Get

    End Property

    Public Sub SetRates( _
    ByVal ra As Double, _
    ByVal dec As Double)

        ' Turns tracking on with the caller's RA/Dec rates passed through unchanged; m_Tracking is
        ' not updated here.
        m_Telescope.SetTracking(1, 0, ra, dec)

    End Sub


End Class
