' Wraps a telescope behind one set of members in two ways: Telescope_TheSky6 drives a TheSky6
' scripted telescope over COM, and Telescope_FileSystem reads a telescope status from a text file
' with INI-style keys. Each keeps cached position and state fields plus a parallel set of m_Old_*
' fields. A status refresh fills the cache and, when it succeeds, copies it into the m_Old_*
' fields; when it fails or the telescope is disconnected, it restores the cache from them, so
' readers get the last good values. Each constructor sets the capability flags, reads site
' information and runs a first status refresh, so the cached values are filled before any property
' is read.
Imports ASCOM.DeviceInterface
Imports ASCOM.Utilities
Imports System.Runtime.InteropServices
Public Class Telescope_TheSky6
    ' == GLOBAL TELESCOPE VARIABLES ==
    Dim m_Telescope As TheSky6Library.TheSkyRASCOMTele

    ''' <summary>
    ''' Cached values that Get_Telescope_Status fills. The Position_* properties return these
    ''' without querying the telescope.
    ''' </summary>
    Dim m_RightAscension As Double = 0
    Dim m_Declination As Double = 0
    Dim m_Altitude As Double = 0
    Dim m_Azimuth As Double = 0

    ''' <summary>
    ''' Starts as pierUnknown and is only ever set back to pierUnknown in this class, which matches
    ''' CanGetSideOfPier being set False in New.
    ''' </summary>
    Dim m_SideOfPier As PierSide = PierSide.pierUnknown
    Dim m_Slewing As Boolean = False

    ''' <summary>
    ''' Changed only by the Park setter. Get_Telescope_Status does not read park state from the
    ''' telescope.
    ''' </summary>
    Dim m_AtPark As Boolean = False
    Dim m_site_Elevation As Double = 0
    Dim m_site_Longitude As Double = 0
    Dim m_site_Latitude As Double = 0

    Dim m_Connected As Boolean = False

    Dim m_CanGetSideOfPier As Boolean = False

    Dim m_CanSlew As Boolean = False ' Can't slew synchronously
    Dim m_CanSlewAsync As Boolean = False ' Can't slew asynchronously
    Dim m_CanPark As Boolean = False
    Dim m_Tracking As Boolean = False

    ' Variables to store position for async slew
    Dim m_Old_Ra As Double = 0
    ''' <summary>
    ''' Last good snapshot. It is written after a connected refresh and copied back into the cache
    ''' when the telescope is disconnected or the refresh throws.
    ''' </summary>
    Dim m_Old_Dec As Double = 0
    Dim m_Old_Alt As Double = 0
    Dim m_Old_Az As Double = 0
    Dim m_Old_AtPark As Boolean = False
    Dim m_Old_Slewing As Boolean = False
    Dim m_Old_Tracking As Boolean = False
    Dim m_Old_SideOfPier As PierSide = PierSide.pierUnknown

    ''' <summary>
    ''' Reset to noError at the start of each Get_Telescope_Status and set to UnexpectedError only
    ''' by that method's outer Catch.
    ''' </summary>
    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ErrorInfo = m_errorInfo
        End Get
    End Property

    Sub New()

        m_Telescope = New TheSky6Library.TheSkyRASCOMTele
        m_Telescope.Connect()
        m_Telescope.Connect() 'twice because the first one after TSX startup fails with a message from TSX
        '-4999 TSX copy/paste error Ascom device Telescope.connect, "There is a problem with the internet link."
        '(-XX99 is connection in progress response for TSX which has not completed even though ASCOM connect works)
        'The 2nd word can be replaced by other actions
        'The first pair of digits in front of 99 is how much longer Ascom waits but waiting for the connection to complete again.

        CanPark = True
        CanSlew = True
        CanSlewAsync = True
        ' Goes through the Tracking property setter, so it sends SetTracking to the telescope as
        ' well as setting the field.
        Tracking = True
        CanGetSideOfPier = False
        ' Site values are read once here; the Site_* properties return these cached copies.
        Site_Info_Get()
        Get_Telescope_Status()

    End Sub

    ''' <summary>
    ''' Parameters are untyped, so they arrive as Object. Both values are rounded to 4 places before
    ''' comparing: old Dec 10.12341 and new 10.12344 both give 10.1234 and count as equal, while a
    ''' new 10.12346 gives 10.1235 and counts as different. Or evaluates both sides.
    ''' </summary>
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        ' Return True if the positions differ and False if they compare equal
        Dim Digits = 4 ' All ASCOM positions are double precision and are never equal even when they represent the same thing.
        ' We therefore have to compare position to some number of decimal places.  Initially set to 4 decimal places.
        Return Math.Round(Old_Dec, Digits) <> Math.Round(Declination, Digits) Or _
            Math.Round(Old_Ra, Digits) <> Math.Round(RightAscension, Digits)

    End Function

    ' TELESCOPE COM INTERFACE
    Public Sub Get_Telescope_Status()

        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            ' The Connect getter queries IsConnected on every call, so this is a live check. If
            ' that query throws, the getter returns False and the cache is restored below.
            If Connect = True Then
                Try


                    ' RA and Dec come from two separate GetRaDec calls, each followed by a
                    ' Pause_Soft wait, so the two values may be sampled at slightly different
                    ' moments.
                    m_Telescope.GetRaDec()
                    m_RightAscension = m_Telescope.dRA
                    Pause_Soft(10)
                    m_Telescope.GetRaDec()
                    m_Declination = m_Telescope.dDec

                    Pause_Soft(10)
                Catch ex As Exception
                End Try
                ' Alt/Az are read in their own Try, so a failed RA/Dec read does not block them. A
                ' failure in either block silently keeps the earlier cached value, and that value
                ' is still copied into the snapshot below.
                Try

                    m_Telescope.GetAzAlt()
                    m_Altitude = m_Telescope.dAlt
                    Pause_Soft(10)
                    m_Telescope.GetAzAlt()
                    m_Azimuth = m_Telescope.dAz
                Catch ex As Exception
                End Try
                m_SideOfPier = PierSide.pierUnknown

                ' Slewing and Tracking are read from the telescope here, not from the cache. The
                ' Slewing value is kept with tracking off, since the mount can move then.
                m_Slewing = Slewing
                m_Tracking = Tracking

                ' Snapshot taken only on the connected path, so restored values come from the last
                ' refresh that reached the telescope.
                m_Old_Dec = m_Declination
                m_Old_Ra = m_RightAscension
                m_Old_Alt = m_Altitude
                m_Old_Az = m_Azimuth
                m_Old_AtPark = m_AtPark
                m_Old_Slewing = m_Slewing
                m_Old_Tracking = m_Tracking
                m_Old_SideOfPier = m_SideOfPier

            Else

                ' When disconnected, the cache is rolled back to the snapshot, which undoes any
                ' field changes made since the snapshot was last taken.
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
            ' An exception anywhere in the refresh also marks the driver disconnected, restores
            ' the snapshot and records UnexpectedError.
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

    ''' <summary>
    ''' The four Can* flags are plain stored values set in New. The slew and park members do not
    ''' consult them.
    ''' </summary>
    Public Property CanSlew() As Boolean
        Get
            CanSlew = m_CanSlew
        End Get
        Set(ByVal value As Boolean)
            m_CanSlew = value
        End Set
    End Property

    Public Property CanSlewAsync() As Boolean
        Get
            CanSlewAsync = m_CanSlewAsync
        End Get
        Set(ByVal value As Boolean)
            m_CanSlewAsync = value
        End Set
    End Property

    Public Property CanPark() As Boolean
        Get
            CanPark = m_CanPark
        End Get
        Set(ByVal value As Boolean)
            m_CanPark = value
        End Set

    End Property

    Public Property CanGetSideOfPier() As Boolean
        Get
            CanGetSideOfPier = m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            m_CanGetSideOfPier = value
        End Set
    End Property

    ''' <summary>
    ''' Any nonzero IsConnected result counts as connected. If the query throws, the getter returns
    ''' False and leaves m_Connected unchanged.
    ''' </summary>
    Public Property Connect() As Boolean
        Get
            Dim Result As Integer
            Try
                Result = m_Telescope.IsConnected
                If Result = 0 Then
                    m_Connected = False
                Else : m_Connected = True
                End If

                Connect = m_Connected
            Catch
                Connect = False
            End Try
        End Get
        Set(ByVal value As Boolean)

            ' Connects, then sets m_Connected by reading the getter, so the stored flag reflects
            ' what the telescope reports, not the value requested.
            If value = True Then
                Try
                    m_Telescope.Connect() ' Make sure that the TheSky is connected first if not then connect.
                    m_Connected = Connect
                Catch ex As Exception
                    m_Connected = False
                    Tracking = False
                End Try

            Else
                ' The Tracking setter swallows its own exceptions, so turning tracking off after
                ' the Disconnect call cannot throw here.
                Try
                    m_Telescope.Disconnect()
                    m_Connected = False
                    Tracking = False
                Catch ex As Exception
                    m_Connected = False
                    Tracking = False
                End Try
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns the cached value from the last Get_Telescope_Status; call that method first to get a
    ''' fresh position.
    ''' </summary>
    Public ReadOnly Property Position_RightAscension() As Double
        Get
            Position_RightAscension = m_RightAscension
        End Get

    End Property

    Public ReadOnly Property Position_Declination() As Double
        Get
            Position_Declination = m_Declination
        End Get
    End Property

    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Position_Azimuth = m_Azimuth
        End Get
    End Property

    Public ReadOnly Property Position_Altitude() As Double
        Get
            Position_Altitude = m_Altitude
        End Get
    End Property

    Public ReadOnly Property SideOfPier() As PierSide
        Get

            SideOfPier = m_SideOfPier
        End Get
    End Property

    ''' <summary>
    ''' A zero IsSlewComplete result means the slew is not finished, so Slewing is True. If the
    ''' query throws, the previous value is kept. A disconnected telescope always reports False.
    ''' </summary>
    Public ReadOnly Property Slewing() As Boolean
        Get
            Try
                m_Slewing = m_Telescope.IsSlewComplete = 0
            Catch

            End Try
            If Connect = False Then m_Slewing = False
            Slewing = m_Slewing
        End Get
    End Property


    Public ReadOnly Property AtPark() As Boolean
        Get
            AtPark = m_AtPark
        End Get
    End Property

    ''' <summary>
    ''' Setting True while already parked does nothing. Otherwise tracking is stopped before Park is
    ''' called, and m_AtPark becomes True only after Park returns, so an exception leaves the flag
    ''' False and reaches the caller.
    ''' </summary>
    Public Property Park() As Boolean
        Get
            Park = m_AtPark
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                If m_AtPark = True Then Exit Property
                Tracking = False
                m_Telescope.Park()
                m_AtPark = True
            End If

            ' The flag is cleared before the unpark Connect call, so it reads False even if that
            ' call throws.
            If value = False Then
                m_AtPark = False
                m_Telescope.Connect() 'unpark
                Tracking = True
            End If

        End Set
    End Property
    ''' <summary>
    ''' Errors are shown through My_Msg_Box and are not rethrown, so callers cannot detect a failed
    ''' FindHome.
    ''' </summary>
    Public Sub FindHome()

        Try
            m_Telescope.FindHome()


        Catch ex As Exception
            My_Msg_Box("There is the problem with telescope driver Find Home function" & vbNewLine & ex.Message, vbInformation, "")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the stored m_Connected flag rather than a live check, and does nothing when parked.
    ''' Sync only selects the Asynchronous mode. Tracking is turned off for the call and back on
    ''' when it returns, which in async mode is right after the slew starts. Az is passed before
    ''' Alt.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)

        If m_Connected = False Then Exit Sub
        If Sync = True Then

            If AtPark = True Then Exit Sub
            m_Telescope.Asynchronous = False
            Tracking = False

            m_Telescope.SlewToAzAlt(Az, Alt, "")
            Tracking = True


        Else

            If AtPark = True Then Exit Sub
            m_Telescope.Asynchronous = True
            Tracking = False
            m_Telescope.SlewToAzAlt(Az, Alt, "")
            Tracking = True


        End If

    End Sub
    ''' <summary>
    ''' Same gating and tracking sequence as Slew_To_AltAz: the stored m_Connected flag and the park
    ''' state both block the slew.
    ''' </summary>
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)

        If m_Connected = False Then Exit Sub
        If Sync = True Then


            If AtPark = True Then Exit Sub
            m_Telescope.Asynchronous = False
            Tracking = False
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True


        Else

            If AtPark = True Then Exit Sub
            m_Telescope.Asynchronous = True
            Tracking = False
            m_Telescope.SlewToRaDec(Ra, Dec, "")
            Tracking = True


        End If

    End Sub

    ''' <summary>
    ''' The getter returns False when the telescope is disconnected or the query throws. The setter
    ''' stores the requested value before calling SetTracking, so m_Tracking keeps the request even
    ''' if that call fails silently.
    ''' </summary>
    Public Property Tracking() As Boolean
        Get
            Try
                m_Tracking = m_Telescope.IsTracking = 0
                If Connect = False Then m_Tracking = False
                Return m_Tracking
            Catch
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                m_Tracking = value
                Dim TrackingFlag As Long
                If value Then
                    TrackingFlag = 1
                Else
                    TrackingFlag = 0
                End If
                m_Telescope.SetTracking(TrackingFlag, 1, 0, 0)
            Catch
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Get passes the telescope's value straight through without catching errors; Set reports
    ''' failures in a message box.
    ''' </summary>
    Public Property UTCDate() As Date
        Get
            UTCDate = m_Telescope.UTCDate
        End Get

        Set(ByVal value As Date)
            Try

                m_Telescope.UTCDate = value

            Catch ex As Exception
                My_Msg_Box("Set ASCOM Telescope Time Error-UTC: " & value & vbCrLf & ex.Message, vbInformation, "")
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Longitude is negated on read here and again on write in Site_Info_Set, so a round trip keeps
    ''' the sign: a StarChart value of 75 is cached as -75, and Site_Info_Set with -75 writes 75
    ''' back.
    ''' </summary>
    Public Sub Site_Info_Get()
        ' Get site info
        Dim The_SkyX_Object_Site_Info As New TheSky6Library.StarChart
        m_site_Latitude = CDbl(The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_Latitude))
        m_site_Longitude = -1 * CDbl(The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_Longitude))
        m_site_Elevation = CDbl(The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters))
        ' Drops the reference to the StarChart object once the three values are copied.
        The_SkyX_Object_Site_Info = Nothing

    End Sub
    ''' <summary>
    ''' Parameters are untyped Objects written directly to the StarChart. The cached m_site_* fields
    ''' are not updated, so the Site_* properties keep the old values until Site_Info_Get runs
    ''' again.
    ''' </summary>
    Public Sub Site_Info_Set(ByVal Site_Elevation, ByVal Site_Longitude, ByVal Site_Latitude)
        Dim The_SkyX_Object_Site_Info As New TheSky6Library.StarChart
        ' Set Site longitude, latitude, elevation
        The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_Latitude) = Site_Latitude
        The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_Longitude) = -1 * Site_Longitude
        The_SkyX_Object_Site_Info(TheSky6Library.SkDocumentProperty.skDocProp_ElevationInMeters) = Site_Elevation

        The_SkyX_Object_Site_Info = Nothing
    End Sub
    Public ReadOnly Property Site_Elevation()
        Get
            Site_Elevation = m_site_Elevation
        End Get
    End Property
    Public ReadOnly Property Site_Latitude()
        Get

            Site_Latitude = m_site_Latitude
        End Get
    End Property
    Public ReadOnly Property Site_Longitude()
        Get
            Site_Longitude = m_site_Longitude
        End Get
    End Property
    Public Sub SetupDialog()

        m_Telescope.SetupDialog()
    End Sub
    ''' <summary>
    ''' Returns the NAME1 property of a new ObjectInformation object as text, with an empty string
    ''' as the starting value.
    ''' </summary>
    Public ReadOnly Property ObjectInfo() As String
        Get
            ObjectInfo = ""

            Dim The_SkyX_Object As New TheSky6Library.ObjectInformation

            If The_SkyX_Object Is Nothing Then
                Exit Property
            End If

            ObjectInfo = The_SkyX_Object(TheSky6Library.SkObjectInformationProperty.skObjInfoProp_NAME1).ToString

            The_SkyX_Object = Nothing
        End Get
    End Property

    ''' <summary>
    ''' Calls SetTracking with 1 first, as the Tracking setter does when turning tracking on, and
    ''' passes ra and dec as the last two arguments. m_Tracking is not updated.
    ''' </summary>
    Public Sub SetRates(ByVal ra As Double, ByVal dec As Double)
        m_Telescope.SetTracking(1, 0, ra, dec)
    End Sub

End Class


''' <summary>
''' Exposes the same members as Telescope_TheSky6 but takes its state from a status file. Its slew
''' methods throw, and its site, home and setup members do nothing.
''' </summary>
Public Class Telescope_FileSystem

    ''' <summary>
    ''' Default path under App_Root_Directory; the constructor replaces it with the file name it is
    ''' given.
    ''' </summary>
    Dim m_Telescope_StatusFileName As String = App_Root_Directory & "\CurrentTelescopeStatus.txt"

    Dim m_RightAscension As Double = 0
    Dim m_Declination As Double = 0
    Dim m_Altitude As Double = 0
    Dim m_Azimuth As Double = 0

    ''' <summary>
    ''' Has no initializer, so it holds the enum's zero value until the first successful file read.
    ''' </summary>
    Dim m_SideOfPier As PierSide
    Dim m_Slewing As Boolean = False

    Dim m_AtPark As Boolean = False
    Dim m_site_Elevation As Double = 0
    Dim m_site_Longitude As Double = 0
    Dim m_site_Latitude As Double = 0
    Dim m_site_Name As String = ""

    Dim m_Connected As Boolean = False
    Dim m_CanGetSideOfPier As Boolean = False

    Dim m_CanSlew As Boolean = False ' Can't slew synchronously
    Dim m_CanSlewAsync As Boolean = False ' Can't slew asynchronously
    Dim m_CanPark As Boolean = False
    Dim m_Tracking As Boolean = False

    ' Variables to store position for async slew
    Dim m_Old_Ra As Double = 0
    Dim m_Old_Dec As Double = 0
    Dim m_Old_Alt As Double = 0
    Dim m_Old_Az As Double = 0
    Dim m_Old_AtPark As Boolean = False
    Dim m_Old_Slewing As Boolean = False
    Dim m_Old_Tracking As Boolean = False
    Dim m_Old_SideOfPier As PierSide = PierSide.pierUnknown

    Dim m_errorInfo As Class_Telescope.ErrorInfo = Class_Telescope.ErrorInfo.noError
    Public ReadOnly Property ErrorInfo() As Class_Telescope.ErrorInfo
        Get
            ErrorInfo = m_errorInfo
        End Get
    End Property
    ''' <summary>
    ''' Reads every key from the "Telescope" section through m_Weather.ReadINI. Slewing and AtPark
    ''' are converted implicitly from text to Boolean, so those entries must be text that VB can
    ''' convert, such as "True" or a number. Any failed read or conversion jumps to the Catch, which
    ''' restores every field from the snapshot, including values already assigned in this pass.
    ''' </summary>
    Public Sub FileSystem_Get_Telescope_Status()
        ' Use file system to read the Telescope status
        m_errorInfo = Class_Telescope.ErrorInfo.noError
        Try
            m_RightAscension = My_CDbl(m_Weather.ReadINI("Telescope", "Ra", m_Telescope_StatusFileName), "TempDecimal", "TempGroup")
            m_Declination = My_CDbl(m_Weather.ReadINI("Telescope", "Dec", m_Telescope_StatusFileName), "TempDecimal", "TempGroup")
            m_Altitude = My_CDbl(m_Weather.ReadINI("Telescope", "Alt", m_Telescope_StatusFileName), "TempDecimal", "TempGroup")
            m_Azimuth = My_CDbl(m_Weather.ReadINI("Telescope", "Az", m_Telescope_StatusFileName), "TempDecimal", "TempGroup")

            m_SideOfPier = CInt(m_Weather.ReadINI("Telescope", "SideOfPier", m_Telescope_StatusFileName))
            m_Slewing = m_Weather.ReadINI("Telescope", "Slewing", m_Telescope_StatusFileName)

            m_AtPark = m_Weather.ReadINI("Telescope", "AtPark", m_Telescope_StatusFileName)
            ' Set only after every key converts, and never set False here on failure.
            m_Connected = True

            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            m_Old_Alt = m_Altitude
            m_Old_Az = m_Azimuth
            m_Old_AtPark = m_AtPark
            m_Old_Slewing = m_Slewing

            m_Old_SideOfPier = m_SideOfPier
        Catch ex As Exception

            m_Declination = m_Old_Dec
            m_RightAscension = m_Old_Ra
            m_Altitude = m_Old_Alt
            m_Azimuth = m_Old_Az
            m_AtPark = m_Old_AtPark
            m_Slewing = m_Old_Slewing
            m_SideOfPier = m_Old_SideOfPier

            m_errorInfo = Class_Telescope.ErrorInfo.UnexpectedError
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' A failure in any step exits silently, and the later steps do not run. The first refresh
    ''' compares the file position with the initial 0,0, so a nonzero RA in the file, for example
    ''' 5.5, makes Slewing True right after construction.
    ''' </summary>
    Sub New(ByVal FileName)

        Try
            m_Telescope_StatusFileName = CStr(FileName)

            Connect = True
            CanPark = False
            CanSlew = False
            CanSlewAsync = False
            CanGetSideOfPier = False
            Site_Info_Get()
            Get_Telescope_Status()

        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Function ComparePosition(ByVal Old_Dec, ByVal Old_Ra, ByVal Declination, ByVal RightAscension)
        ' Return True if the positions differ and False if they compare equal
        Dim Digits = 4 ' All ASCOM positions are double precision and are never equal even when they represent the same thing.
        ' We therefore have to compare position to some number of decimal places.  Initially set to 4 decimal places.
        Return Math.Round(Old_Dec, Digits) <> Math.Round(Declination, Digits) Or _
            Math.Round(Old_Ra, Digits) <> Math.Round(RightAscension, Digits)

    End Function
    ''' <summary>
    ''' Saves the current RA/Dec, reads the file, then sets m_Slewing from whether the position
    ''' moved at 4 decimal places, which overrides the Slewing key just read. For example, RA
    ''' 12.34561 then 12.34564 counts as not slewing, while 12.34561 then 12.3458 counts as slewing.
    ''' If the file read fails, it restores the m_Old values set here, the position compares equal,
    ''' and Slewing becomes False.
    ''' </summary>
    Public Sub Get_Telescope_Status()

        Try
            m_Old_Dec = m_Declination
            m_Old_Ra = m_RightAscension
            Dim Prev_Dec As Double = m_Declination
            Dim Prev_Ra As Double = m_RightAscension

            FileSystem_Get_Telescope_Status()


            If ComparePosition(Prev_Dec, Prev_Ra, m_Declination, m_RightAscension) Then
                m_Slewing = True
            Else
                m_Slewing = False 'not slewing
            End If

            m_AtPark = AtPark

        Catch
            ' Unlike the snapshot restore in FileSystem_Get_Telescope_Status, this path resets the
            ' position to 0,0 and the pier side to unknown.
            m_RightAscension = 0
            m_Declination = 0

            m_SideOfPier = PierSide.pierUnknown
            m_Slewing = False

            m_AtPark = False

        End Try
    End Sub

    Public Property CanSlew() As Boolean
        Get
            CanSlew = m_CanSlew
        End Get
        Set(ByVal value As Boolean)
            m_CanSlew = value
        End Set
    End Property

    Public Property CanSlewAsync() As Boolean
        Get
            CanSlewAsync = m_CanSlewAsync
        End Get
        Set(ByVal value As Boolean)
            m_CanSlewAsync = value
        End Set
    End Property

    Public Property CanPark() As Boolean
        Get
            CanPark = m_CanPark
        End Get
        Set(ByVal value As Boolean)
            m_CanPark = value
        End Set

    End Property

    Public Property CanGetSideOfPier() As Boolean
        Get
            CanGetSideOfPier = m_CanGetSideOfPier
        End Get
        Set(ByVal value As Boolean)
            m_CanGetSideOfPier = value
        End Set
    End Property

    ''' <summary>
    ''' A stored flag only: the constructor sets it True, as does every successful file read.
    ''' </summary>
    Public Property Connect() As Boolean
        Get
            Connect = m_Connected
        End Get
        Set(ByVal value As Boolean)
            m_Connected = value
        End Set
    End Property

    Public ReadOnly Property Position_RightAscension() As Double
        Get
            Position_RightAscension = m_RightAscension
        End Get

    End Property

    Public ReadOnly Property Position_Declination() As Double
        Get
            Position_Declination = m_Declination
        End Get
    End Property

    Public ReadOnly Property Position_Azimuth() As Double
        Get
            Position_Azimuth = m_Azimuth
        End Get
    End Property

    Public ReadOnly Property Position_Altitude() As Double
        Get
            Position_Altitude = m_Altitude
        End Get
    End Property

    Public ReadOnly Property SideOfPier() As PierSide
        Get
            SideOfPier = m_SideOfPier
        End Get
    End Property

    ''' <summary>
    ''' Returns the value computed by the last Get_Telescope_Status from position movement.
    ''' </summary>
    Public ReadOnly Property Slewing() As Boolean
        Get
            Slewing = m_Slewing
        End Get
    End Property

    Public ReadOnly Property AtPark() As Boolean
        Get
            AtPark = m_AtPark
        End Get
    End Property

    ''' <summary>
    ''' The value is untyped and converted with CBool, and nothing is sent anywhere. The next
    ''' successful file read overwrites it with the file's AtPark entry.
    ''' </summary>
    Public Property Park()

        Get
            Park = m_AtPark
        End Get
        Set(ByVal value)
            m_AtPark = CBool(value)
        End Set

    End Property
    Public Sub FindHome()

    End Sub
    ''' <summary>
    ''' Throws for every call, in line with CanSlew and CanSlewAsync being set False in New.
    ''' </summary>
    Public Sub Slew_To_AltAz(ByVal Alt As Double, ByVal Az As Double, ByVal Sync As Boolean)
        Throw New PropertyNotImplementedException("Can't slew to AltAz")

    End Sub
    Public Sub Slew_To_RaDec(ByVal Ra As Double, ByVal Dec As Double, ByVal Sync As Boolean)
        Throw New PropertyNotImplementedException("Can't slew to RaDec")

    End Sub

    ''' <summary>
    ''' A stored value only; the file read does not touch it.
    ''' </summary>
    Public Property Tracking() As Boolean

        Get
            Tracking = m_Tracking
        End Get

        Set(ByVal value As Boolean)
            m_Tracking = value
        End Set
    End Property
    ''' <summary>
    ''' Returns this computer's clock in GMT; the setter ignores its value.
    ''' </summary>
    Public Property UTCDate() As Date
        Get
            UTCDate = My.Computer.Clock.GmtTime
        End Get

        Set(ByVal value As Date)
        End Set
    End Property

    ''' <summary>
    ''' Empty, so the Site_* properties keep returning their 0 defaults.
    ''' </summary>
    Public Sub Site_Info_Get()

    End Sub

    Public Sub Site_Info_Set(ByVal Site_Elevation As Double, ByVal Site_Longitude As Double, ByVal Site_Latitude As Double)

    End Sub
    Public ReadOnly Property Site_Elevation()
        Get
            Site_Elevation = m_site_Elevation
        End Get
    End Property
    Public ReadOnly Property Site_Latitude()
        Get
            Site_Latitude = m_site_Latitude
        End Get
    End Property
    Public ReadOnly Property Site_Longitude()
        Get
            Site_Longitude = m_site_Longitude
        End Get
    End Property

    Public Sub SetupDialog()

    End Sub

End Class
