''' <summary>
''' Converts between angle units and sexagesimal text, and between horizon and equatorial
''' coordinates for a telescope site. The public coordinate routines take and return radians and
''' convert to the degrees and hours that the ASCOM Transform and NOVAS objects expect. Both
''' coordinate routines use the one module-level Transform instance and rewrite its site latitude,
''' longitude and elevation on every call, so their results do not depend on call order. The text
''' helpers format degrees or hours as truncated d/m/s or h/m/s strings, and parse them back either
''' through Util or by splitting on unit markers.
''' </summary>
Module Astro32
    Public Const PI As Double = 3.141592653589793
    ''' <summary>
    ''' Shared Util instance that supplies the current Julian date for the sidereal time step and
    ''' does the HMS/DMS string parsing below.
    ''' </summary>
    Public ASCOMUtilitiesUtil As New ASCOM.Utilities.Util
    Private transform As New ASCOM.Astrometry.Transform.Transform
    Private AstrometryNOVASNOVAS31 As New ASCOM.Astrometry.NOVAS.NOVAS31

    Function degrad(ByVal d As Double) As Double
        degrad = d * PI / 180.0
    End Function

    Function raddeg(ByVal r As Double) As Double
        raddeg = r * 180.0 / PI
    End Function
    ''' <summary>
    ''' One hour of right ascension is 15 degrees, so 2 h gives 30.
    ''' </summary>
    Function hrdeg(ByVal h As Double)
        hrdeg = h * 15.0
    End Function
    Function deghr(ByVal d As Double) As Double
        deghr = d / 15.0
    End Function
    ''' <summary>
    ''' Chains the two conversions, so 1 h becomes 15° and then about 0.2618 rad.
    ''' </summary>
    Function hrrad(ByVal h As Double) As Double
        hrrad = degrad(hrdeg(h))
    End Function
    Function radhr(ByVal r As Double) As Double
        radhr = deghr(raddeg(r))
    End Function

    ''' <summary>
    ''' Each field is truncated rather than rounded. For example, -12.515625 gives d=12 and "012";
    ''' the fraction 0.515625*60 = 30.9375 gives "30"; 0.9375*60 = 56.25 gives "56"; so the result
    ''' is "-012°30'56''".
    ''' </summary>
    Function FmtSexa(ByVal n As Double, ShowPlus As Boolean)
        Dim SexaStr As String
    Dim sign As String = "+"
    Dim d As Integer
    Dim DegText, MinText, SecText As String

    If n < 0.0 Then
        n = -n
        sign = "-"
    End If
    d = CInt(Fix(n))
    DegText = Format(d, "000")
    n = (n - CDbl(d)) * 60.0
    d = CInt(Fix(n))
    MinText = Format(d, "00")
    n = (n - CDbl(d)) * 60.0
    d = CInt(Fix(n))
    SecText = Format(d, "00")
    SexaStr = DegText & "°" & MinText & "'" & SecText & "''" 'degr. min. sec. for Alt/Az
        ' A negative value always carries "-". A "+" is added only when ShowPlus is True, and zero
        ' counts as positive.
        If ShowPlus Or sign = "-" Then SexaStr = sign & SexaStr
    FmtSexa = SexaStr
End Function
''' <summary>
''' Works the same way as FmtSexa but pads the whole part to two digits. For example, 5.515625 with
''' ShowPlus True gives "+05h30m56s".
''' </summary>
Function FmtSexaHour(ByVal n As Double, ShowPlus As Boolean)
    Dim SexaStr As String
    Dim sign As String = "+"
    Dim d As Integer
    Dim HourText, MinText, SecText As String

    If n < 0.0 Then
        n = -n
        sign = "-"
    End If
    d = CInt(Fix(n))
    HourText = Format(d, "00")
    n = (n - CDbl(d)) * 60.0
    d = CInt(Fix(n))
    MinText = Format(d, "00")
    n = (n - CDbl(d)) * 60.0
    d = CInt(Fix(n))
    SecText = Format(d, "00")
    SexaStr = HourText & "h" & MinText & "m" & SecText & "s" 'h m s for Ra
    If ShowPlus Or sign = "-" Then SexaStr = sign & SexaStr
    FmtSexaHour = SexaStr
End Function
Sub aa_AltAz_To_RaDec(SiteLatitude As Double, SiteLongitude As Double, SiteElevation As Double, TelescopeAltitudeInRadians As Double, TelescopeAzimuthInRadians As Double, ByRef TelescopeHourAngleInRadians As Double, ByRef TelescopeDecInRadians As Double, ByRef TelescopeRaInRadians As Double)
    Dim Az, El As Double
    Az = raddeg(TelescopeAzimuthInRadians)
    El = raddeg(TelescopeAltitudeInRadians)
    ' Folds exactly 360° to 0 before the value is handed to Transform.
    If Az = 360.0 Then Az = 0
    Try
            Dim TransformTelescopeRa As Double = 0.0
            Dim TransformTelescopeDec As Double = 0.0

            transform.SiteLongitude = raddeg(SiteLongitude)
        transform.SiteLatitude = raddeg(SiteLatitude)
        transform.SiteElevation = SiteElevation
        ' Transform takes site and horizon values in degrees. It returns RATopocentric in hours
        ' and DECTopocentric in degrees, and the ends of the routine convert these back to
        ' radians.
        transform.SetAzimuthElevation(Az, El)
        TransformTelescopeRa = transform.RATopocentric
        TransformTelescopeDec = transform.DECTopocentric

        Dim TransformJulianDate As Double = ASCOMUtilitiesUtil.JulianDate
        Dim StellarTime As Double = 0.0

        ' StellarTime receives apparent Greenwich sidereal time in hours for the current Julian
        ' date, with a zero low part and zero delta T.
        AstrometryNOVASNOVAS31.SiderealTime(TransformJulianDate, 0.0, 0.0, ASCOM.Astrometry.GstType.GreenwichApparentSiderealTime, ASCOM.Astrometry.Method.CIOBased, ASCOM.Astrometry.Accuracy.Full, StellarTime)

        Dim SiteLongDegrees As Double = raddeg(SiteLongitude)
        Dim SiteLongHours As Double = deghr(SiteLongDegrees)

        Dim LocalSiderealTime As Double = SiteLongHours + StellarTime 'Could be 24 too big, then

        ' For example, a site longitude of +15° adds 1 h; with a sidereal time of 23.5 h the sum
        ' is 24.5, which this step wraps to 0.5.
        If (LocalSiderealTime > 24.0) Then
            LocalSiderealTime = LocalSiderealTime - 24.0
        ElseIf (LocalSiderealTime < 0.0) Then
            LocalSiderealTime = LocalSiderealTime + 24.0
        End If

        Dim TelescopeHourAngleInHours As Double = LocalSiderealTime - TransformTelescopeRa
        TelescopeHourAngleInRadians = degrad(hrdeg(TelescopeHourAngleInHours))

        ' These two steps bring the hour angle into (-π, π]. For example, LST 0.5 h and RA 23.5 h
        ' give -23 h, which is about -6.021 rad; adding 2π gives about 0.262 rad (+1 h). A 20 h
        ' angle (5.236 rad) becomes -1.047 rad.
        If (TelescopeHourAngleInRadians < 0.0) Then
            TelescopeHourAngleInRadians = TelescopeHourAngleInRadians + 2 * PI
        End If
        If (TelescopeHourAngleInRadians > PI) Then
            TelescopeHourAngleInRadians = TelescopeHourAngleInRadians - 2 * PI
        End If

        TelescopeDecInRadians = degrad(TransformTelescopeDec)
        TelescopeRaInRadians = hrrad(TransformTelescopeRa)

    Catch ex As Exception
        ' On any exception a retry/cancel message is shown and the routine returns. ByRef outputs
        ' that were assigned before the failure keep their new values, and the rest keep the
        ' caller's values.
        My_Message_Window("Problem with Alt/Az to Ra/Dec conversion" & vbCrLf & "Alt:" & El & "| Az:" & Az, vbRetryCancel, "Astro32 Error")
    End Try
End Sub
Sub aa_RaDec_To_AltAz(SiteLatitude As Double, SiteLongitude As Double, SiteElevation As Double, ByRef TelescopeAltitude As Double, ByRef TelescopeAzimuth As Double, TelescopeRa As Double, TelescopeDec As Double)
    transform.SiteLongitude = raddeg(SiteLongitude)
    transform.SiteLatitude = raddeg(SiteLatitude)
    transform.SiteElevation = SiteElevation
    ' The input RA is converted to hours and Dec to degrees for Transform. There is no Try here,
    ' so any Transform exception reaches the caller.
    transform.SetTopocentric(radhr(TelescopeRa), raddeg(TelescopeDec))
    TelescopeAzimuth = degrad(transform.AzimuthTopocentric)
    TelescopeAltitude = degrad(transform.ElevationTopocentric)
End Sub
Function HMS_To_Hours(ByVal HMS As String) As Double
    ' Parsing and any format errors are left entirely to Util.HMSToHours; DMSToDegrees below is
    ' used the same way.
    HMS_To_Hours = ASCOMUtilitiesUtil.HMSToHours(HMS)
End Function
Function DMS_To_Degrees(ByVal DMS As String) As Double
    DMS_To_Degrees = ASCOMUtilitiesUtil.DMSToDegrees(DMS)
End Function
Sub Degrees_To_DD_MM_SS_Sign(ByVal DegreeMinutesSeconds As String, ByRef Degree As Double, ByRef Minutes As Double, ByRef Seconds As Double, ByRef Sign As String)
    Dim p As Integer = 0

    'Get sign
    If DegreeMinutesSeconds(0) = "-" Then
        Sign = "-"
        DegreeMinutesSeconds = DegreeMinutesSeconds.Remove(0, 1)
    Else
        Sign = "+"
    End If
    If DegreeMinutesSeconds(0) = "+" Then
        Sign = "+"
        DegreeMinutesSeconds = DegreeMinutesSeconds.Remove(0, 1)
    End If

    'Get Degree
    p = 0
    ' Each field is the text before its marker (°, then ', then a double quote), and the text up
    ' to and including the marker is removed. For example, "+045°10'20" followed by a double quote
    ' yields Sign "+", 45, 10 and 20. If a marker is missing, IndexOf returns -1 and Substring
    ' throws.
    p = DegreeMinutesSeconds.IndexOf("°")
    Degree = My_CDbl(DegreeMinutesSeconds.Substring(0, p), "TempDecimal", "TempGroup")
    DegreeMinutesSeconds = DegreeMinutesSeconds.Remove(0, p + 1)

    'Get Minutes
    p = DegreeMinutesSeconds.IndexOf("'")
    Minutes = My_CDbl(DegreeMinutesSeconds.Substring(0, p), "TempDecimal", "TempGroup")
    DegreeMinutesSeconds = DegreeMinutesSeconds.Remove(0, p + 1)

    'Get Seconds
    p = DegreeMinutesSeconds.IndexOf(Chr(34))
    Seconds = My_CDbl(DegreeMinutesSeconds.Substring(0, p), "TempDecimal", "TempGroup")
    DegreeMinutesSeconds = DegreeMinutesSeconds.Remove(0, p + 1)
End Sub
End Module
