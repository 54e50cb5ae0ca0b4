' Routines of the dome geometry and the map points, moved here from the older module copy (myDome.vb, kept out of the build).
Partial Module Dome_TopLevel_Command

#Region "Dome Math and Geometry section"
    ''' <summary>
    ''' The parameter has no type, so any numeric argument is converted to Double by Math.Sin; cos
    ''' and sqr below follow the same pattern, and sqr of a negative number gives NaN.
    ''' </summary>
    Private Function sin(ByVal a) As Double
        Dim r As Double
        r = Math.Sin(a)
        Return r
    End Function

    Private Function cos(ByVal a) As Double
        Dim r As Double
        r = Math.Cos(a)
        Return r
    End Function
    Private Function sqr(ByVal a) As Double
        Dim r As Double
        r = Math.Sqrt(a)
        Return r
    End Function
#End Region

    ''' <summary>
    ''' Gives the signed step count from oldAz to Az along the shorter way round. Example: with a
    ''' counter of 1000 for a full turn, oldAz 990 and Az 10 give r = -980, which the wrap below
    ''' turns into -980 + 1000 + 1 = 21.
    ''' </summary>
    Public Function DAz(ByVal oldAz, ByVal Az) As Integer
        Dim r As Integer

        If oldAz = Az Then
            r = 0
        Else
            Dim DomeAzCounterFor360 As Integer = My.Settings.Def_DomeAzCounterFor360

            r = Az - oldAz  ' It's positive when rotation is CW,and negative when rotation is CCW
            ' The wrap adds or removes counter + 1, so the counter is treated as having counter +
            ' 1 positions per turn; a difference of exactly half the counter is wrapped too.
            If r <= -DomeAzCounterFor360 / 2 Then r = r + DomeAzCounterFor360 + 1
            If r >= DomeAzCounterFor360 / 2 Then r = r - DomeAzCounterFor360 - 1
        End If
        Return r
    End Function


    ''' <summary>
    ''' Returns the dome azimuth in radians. The scope's altitude and azimuth are in degrees, its
    ''' hour angle in hours and its declination in degrees; either the dome geometry or, when
    ''' enabled, the map points supply the result.
    ''' </summary>
    Public Function TelescopeToDomePosition(ByVal ScopeAlt As Double,
                                       ByVal ScopeAz As Double,
                                       ByVal ScopeHourAngle As Double,
                                       ByVal ScopeDec As Double,
                                       ByVal ScopePierSide As DeviceInterface.PierSide,
                                       ByVal ScopePartOfTheSky As Class_Telescope.PartsOfTheSky) As Double
        Dim DomeAz As Double
        ' Session NOW Variables
        Dim SiteLatitude As Double = Astro32.degrad(Global_Telescope.Site_Latitude)
        Dim SiteLongitude As Double = Astro32.degrad(Global_Telescope.Site_Longitude)
        Dim SiteElevation As Double = Global_Telescope.Site_Elevation

        ' Setting Variables 
        ' Telescope distance to rotation center
        Dim Xdome_0 As Double = My.Settings.Def_Scope_X0
        Dim Ydome_0 As Double = My.Settings.Def_Scope_Y0
        Dim Zdome_0 As Double = My.Settings.Def_Scope_Z0

        ' Dec Axis from center to telescope direction

        Dim rDecAxis As Double = My.Settings.Def_Gem_Axis   ' 1.5

        'Dome Radius
        Dim Rdome As Double = My.Settings.Def_DomeRadius  ' '2

        ' our working variables 
        Dim Dome_A As Double = 0
        Dim Dome_h As Double = 0

        ' Get Scope Acceptable Parameters part Of The Sky
        Dim ScopePartOfTheScopr As Class_Telescope.PartsOfTheSky = Class_Telescope.PartsOfTheSky.PartUnknown

        ' next two lines as handle variables, for remember old values 
        Dim schedulerPierSide As DeviceInterface.PierSide = ScopePierSide

        ' Hours become degrees and then radians; both values go with the altitude and jAz into
        ' aa_AltAz_To_RaDec before CalcDomeAzAlt uses them.
        Dim HourAngle As Double = Astro32.degrad(Astro32.hrdeg(ScopeHourAngle))
        Dim Dec As Double = Astro32.degrad(ScopeDec)

        ' get rid of rotation
        '   always rotate CW, rotate = number of rotation around 

        Dim rotation As Integer = 0

        ScopePartOfTheScopr = ScopePartOfTheSky

        Dim jAz As Double = ScopeAz

        ' Convert AAPartA (-180...-90) to AAPartD 90..180

        If ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartB Or _
            ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartD Then
            ' Parts B and D mirror the azimuth about the north-south line: 180 - (az - 180) = 360
            ' - az, so 200 becomes 160.
            jAz = 180 - (ScopeAz - 180)
        End If


        If ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartB Or _
           ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartD Then
            ' The scope's Y offset is mirrored for the same parts, so the geometry is worked on
            ' the mirrored side.
            Ydome_0 = -1 * Ydome_0
        End If

        Astro32.aa_AltAz_To_RaDec(SiteLatitude, SiteLongitude, SiteElevation, Astro32.degrad(ScopeAlt), Astro32.degrad(jAz), HourAngle, Dec, rotation)

        CalcDomeAzAlt(schedulerPierSide, ScopePartOfTheScopr, HourAngle, Dec, SiteLatitude, Xdome_0, Ydome_0, Zdome_0, rDecAxis, Rdome, Dome_A, Dome_h)

        If ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartB Or _
                 ScopePartOfTheScopr = Class_Telescope.PartsOfTheSky.PartD Then
            ' The mirroring is undone on the result: pi - A + pi = 2pi - A, so pi/2 becomes 3pi/2.
            Dome_A = pi - Dome_A + pi
        End If

        ' Correct dome if GEM Flip
        If My.Settings.Def_MapPoint_UseMapPoint Then
            Dim findAzStarValue As Double = -1.0
            Dim findAltStarValue As Double = -1.0

            ' As in the Map Point window, any side of pier other than pierEast counts as flipped.
            ' The lookup returns its azimuth in degrees, and -1 when no map point covers the
            ' position.
            Points.CalculatePosition(ScopePierSide <> DeviceInterface.PierSide.pierEast, ScopeAz, ScopeAlt, My.Settings.Def_MapPoint_Accuracy, My.Settings.Def_MapPoint_Radius, findAzStarValue, findAltStarValue)

            If CStr(findAzStarValue)(0) = "n" Or _
               findAzStarValue = -1.0 Then
                MapPointsIndicator = "St."
                DomeAz = Dome_A ' default 
            Else

                MapPointsIndicator = "Map."
                ' Map points are stored in degrees, while Dome_A is already in radians.
                DomeAz = Astro32.degrad(findAzStarValue)
            End If

        Else
            'Default:
            MapPointsIndicator = "St."
            DomeAz = Dome_A
        End If

        ' Adds half a turn with no wrap back into 0..2pi, so callers can receive values up to
        ' about 3pi.
        If DomeInOpisitPosition Then
            DomeAz = DomeAz + pi
        End If

        Return DomeAz
    End Function


    Public Sub CalcDomeAzAlt(ByVal ScopePierSide As DeviceInterface.PierSide, ByVal PartsOfTheSky As Class_Telescope.PartsOfTheSky, _
        ByVal HA As Double, ByVal Dec As Double, ByVal phi As Double, _
    ByVal Xdome0 As Double, ByVal Ydome0 As Double, ByVal Zdome0 As Double, _
    ByVal rDecAxis As Double, ByVal Rdome As Double, _
    ByRef dome_A As Double, ByRef dome_h As Double)


        Dim Xdome, Ydome, Zdome As Double
        Dim L1, L2, L3 As Double
        Dim DD, ht As Double
        Select Case PartsOfTheSky
            ' 
            ' North

            Case Class_Telescope.PartsOfTheSky.PartA ' PierEast '  Doesn't Change 0,1,0
            Case Class_Telescope.PartsOfTheSky.PartB ' PierEast flip sign, -1,1,-1
            Case Class_Telescope.PartsOfTheSky.PartC ' PierEast '  Doesn't Change 0,1,0
            Case Class_Telescope.PartsOfTheSky.PartD ' PierEast  flip sign 0,1,0
        End Select

        ' The dec-axis arm of length rDecAxis is turned by the hour angle and the colatitude (phi
        ' - pi/2) and added to the mount's offset from the dome centre.
        Xdome = Xdome0 + rDecAxis * cos(phi - pi / 2) * sin(HA - pi)
        Ydome = Ydome0 + rDecAxis * cos(HA - pi)
        ' The Y sign flips on pierWest in parts A and C and on pierEast in parts B and D.
        Select Case PartsOfTheSky
            ' 
            ' North

            Case Class_Telescope.PartsOfTheSky.PartA ' PierEast '  Doesn't Change 0,1,0
                If ScopePierSide = DeviceInterface.PierSide.pierWest Then
                    Ydome = -1 * Ydome
                End If

            Case Class_Telescope.PartsOfTheSky.PartB ' PierEast flip sign, -1,1,-1
                If ScopePierSide = DeviceInterface.PierSide.pierEast Then
                    Ydome = -1 * Ydome
                End If
            Case Class_Telescope.PartsOfTheSky.PartC ' PierEast '  Doesn't Change 0,1,0
                If ScopePierSide = DeviceInterface.PierSide.pierWest Then
                    Ydome = -1 * Ydome
                End If
            Case Class_Telescope.PartsOfTheSky.PartD ' PierEast  flip sign 0,1,0
                If ScopePierSide = DeviceInterface.PierSide.pierEast Then
                    Ydome = -1 * Ydome
                End If
        End Select
        Zdome = Zdome0 - rDecAxis * sin(phi - pi / 2) * sin(HA - pi)

        ' L1..L3 are the pointing direction rotated into the dome frame; it has unit length, since
        ' it is a rotation of a unit vector.
        L1 = cos(phi - pi / 2) * cos(Dec) * cos(-HA) + sin(phi - pi / 2) * sin(Dec)
        L2 = cos(Dec) * sin(-HA)

        L3 = -sin(phi - pi / 2) * cos(Dec) * cos(-HA) + cos(phi - pi / 2) * sin(Dec)
        ' DD is the positive root of |P + DD*L| = Rdome, the distance along the pointing ray from
        ' the scope point P to the dome sphere. Example: with P at the centre, DD = Rdome. A point
        ' outside the sphere can make the root's argument negative and the result NaN.
        DD = (-(Xdome * L1 + Ydome * L2 + Zdome * L3) + sqr((Xdome * L1 + Ydome * L2 + Zdome * L3) ^ 2 + (L1 ^ 2 + L2 ^ 2 + L3 ^ 2) * (Rdome ^ 2 - Xdome ^ 2 - Ydome ^ 2 - Zdome ^ 2))) / (L1 ^ 2 + L2 ^ 2 + L3 ^ 2)

        Dim uLx, uLy, uLz As Double
        ' scope.ex, ey, ez 
        uLx = Xdome + L1 * DD
        uLy = Ydome + L2 * DD
        uLz = Zdome + L3 * DD


        ' Atn2 lies in (-pi/2, 3pi/2], so after negating and adding pi the azimuth lies in (-pi/2,
        ' 3pi/2].
        dome_A = -Atn2(uLy, uLx) ' in radians

        dome_A = pi + dome_A
        If dome_A > 2 * pi Then dome_A = dome_A - pi
        ' The hit point's height over the sphere radius is the sine of the dome altitude.
        ht = uLz / Rdome

        dome_h = Asin(ht)
    End Sub
    ''' <summary>
    ''' Arcsine via atan(x / sqrt(1 - x^2)). The values +1 and -1 are answered directly because they
    ''' would divide by zero, and |x| &gt; 1 gives NaN.
    ''' </summary>
    Private Function Asin(ByVal ang As Double) As Double
        If ang = 1 Or ang = -1 Then
            Return pi / 2 * Math.Sign(ang)
        End If
        Return Math.Atan(ang / sqr(-ang * ang + 1))


    End Function

    ''' <summary>
    ''' Two-argument arctangent with range (-pi/2, 3pi/2]; for example Atn2(1, -1) = atan(-1) + pi =
    ''' 3pi/4. A zero denominator gives +pi/2, -pi/2 or 0 depending on the sign of num, and a NaN
    ''' denominator matches no branch, so the function returns 0.
    ''' </summary>
    Private Function Atn2(ByVal num As Double, ByVal denom As Double) As Double
        If denom = 0 Then
            Return pi / 2 * Math.Sign(num)

        ElseIf denom > 0 Then
            Return Math.Atan(num / denom)

        ElseIf denom < 0 Then

            Return Math.Atan(num / denom) + pi
        End If

    End Function


    ''' <summary>
    ''' The file is placed in the parent folder of the application's folder, not beside the
    ''' executable.
    ''' </summary>
    Public def_RegFileName As Object =
               My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\MiveVia_Reg_Info.txt"

#Region "Redefine My Settings to Mine "

    Public Sub RestoreMyDefaultsSettings()
        ' Every setting goes back to its default value, including the card type and the map-point
        ' options read elsewhere.
        My.Settings.Reset()
    End Sub

#End Region

#Region "Dome Points Calculating Section"

    ''' <summary>
    ''' Points is created on first use and then reloaded in place. The order of calls matters: Load
    ''' reads the file named in the settings, the old mesh is released, the new mesh is built with
    ''' the point counts as they stand after Load, and only then are the points handed to the DLL.
    ''' </summary>
    Public Sub Map_Point_LoadPoints()
        If Points Is Nothing Then Points = New Class_DomeMapPoints

        Dim aa As String = My.Settings.Def_MapPoint_FileName
        Points.Load(aa)
        Points.MapPointsRelaseMemory()
        Points.MapPointInitMesh(Points.NumberOfPoints_Normal, Points.NumberOfPoints_Oposite)
        Points.TransferToDll()
    End Sub

#End Region


End Module
