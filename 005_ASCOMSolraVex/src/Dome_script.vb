' Keeps a list of dome mapping points, each pairing a telescope azimuth/altitude with a dome
' azimuth/altitude, and feeds them to the DomeMapPoint_Dll engine that computes dome positions.
' Points come from a semicolon-delimited text file, from add, or from three grid generators. Load
' then releases the engine, re-initialises it with the normal and opposite (pier-flip) counts and
' transfers every point, after which CalculatePosition queries it. Save writes the list back in
' the same fixed-width layout that Load parses. The second class reads script text files into
' command lines and queues each one as a dome action, sharing progress and cancel state through
' shared fields.
Imports ASCOM.SolraVex.Class_Console
Imports ASCOM.SolraVex.Dome_TopLevel_Command

Public Class Class_DomeMapPoints

    Dim DomeMapPointsDLL As New DomeMapPoint_Org.DomeMapPoint_Dll
    ''' <summary>
    ''' Set by add, delete and the generators, and cleared by Load and by a confirmed Save; Save
    ''' does nothing while it is False.
    ''' </summary>
    Dim m_MapPointsChanged As Boolean = False
    Public MapPoints As New List(Of DomeMapPoint_Org.Point)

    ''' <summary>
    ''' Filled from get_T1, get_T2 and get_T3 after each CalculatePosition that raises no error;
    ''' only T1 is created up front.
    ''' </summary>
    Public T1 As New DomeMapPoint_Org.Point, T2 As DomeMapPoint_Org.Point, T3 As DomeMapPoint_Org.Point

    Public Property MapPointsChanged As Boolean
        Get
            MapPointsChanged = m_MapPointsChanged
        End Get
        Set(value As Boolean)
            m_MapPointsChanged = value
        End Set
    End Property

    ''' <summary>
    ''' The engine is not told about the new point; it only sees points passed through
    ''' TransferToDll.
    ''' </summary>
    Public Sub add(ScopePierFlip As Boolean, TAz As Double, TAlt As Double, DAz As Double, DAlt As Double, PointStatus As DomeMapPoint_Org.TPointStatus)
        Dim point As New DomeMapPoint_Org.Point
        point.T_az = TAz
        point.T_alt = TAlt
        point.PierFlip = ScopePierFlip
        point.D_az = DAz
        point.D_alt = DAlt
        point.status = PointStatus

        If point.PierFlip = True Then
            m_NumberOfPoints_Oposite += 1
        Else
            m_NumberOfPoints_Normal += 1
        End If

        MapPoints.Add(point)
        point = Nothing
        MapPointsChanged = True
    End Sub

    ''' <summary>
    ''' The point is looked up by position, and its PierFlip flag decides which counter drops.
    ''' </summary>
    Public Sub delete(index)
        Dim point As DomeMapPoint_Org.Point
        point = MapPoints.Item(index)

        If point.PierFlip = True Then
            m_NumberOfPoints_Oposite -= 1
        Else
            m_NumberOfPoints_Normal -= 1
        End If

        MapPoints.Remove(point)
        MapPointsChanged = True
    End Sub

    Public Sub MapPointsRelaseMemory()
        DomeMapPointsDLL.exit()
    End Sub

    Public ReadOnly Property NumberOfPoints As Long
        Get
            Return MapPoints.Count
        End Get
    End Property

    ''' <summary>
    ''' The counters start at -1 and are reset to 0 only by Load and the generators; add and delete
    ''' adjust whatever value they hold.
    ''' </summary>
    Dim m_NumberOfPoints_Normal As Long = -1
    Public ReadOnly Property NumberOfPoints_Normal As Long
        Get
            Return m_NumberOfPoints_Normal
        End Get
    End Property

    Dim m_NumberOfPoints_Oposite As Long = -1
    Public ReadOnly Property NumberOfPoints_Oposite As Long
        Get
            Return m_NumberOfPoints_Oposite
        End Get
    End Property

    ''' <summary>
    ''' The index is only stored and returned here.
    ''' </summary>
    Dim m_MapPointIndex As Long = -1
    Public Property MapPointIndex As Long
        Get
            Return m_MapPointIndex
        End Get
        Set(value As Long)
            m_MapPointIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Negative counts skip init, leaving the engine as it was.
    ''' </summary>
    Public Sub MapPointInitMesh(NumberOfPoints_Normal As Long, NumberOfPoints_Oposite As Long)
        If NumberOfPoints_Normal < 0 Or NumberOfPoints_Oposite < 0 Then Exit Sub
        DomeMapPointsDLL.init(NumberOfPoints_Normal, NumberOfPoints_Oposite)
    End Sub

    ''' <summary>
    ''' Convert fixed-format string number to double using the current decimal separator
    ''' </summary>
    ''' <param name="s">String</param>
    ''' <returns>Double</returns>
    Private Function ConvertNumber(s As String) As Double
        ' Expects the FN layout, where index 5 (or 6 for a leading minus) is the separator, which
        ' is rebuilt as the culture's own so CDbl parses it. For example, "00123.45678" becomes
        ' 00123, separator, 4567, giving 123.4567; only four fraction digits are kept.
        If s = "" Then Return 0
        Dim dec As String 'Decimal separator
        dec = My.Application.Culture.NumberFormat.CurrencyDecimalSeparator
        s = s.Replace(dec, ".")
        If IsNumeric(s.Chars(0)) Then
            s = s.Substring(0, 5) & dec & s.Substring(6, 4)
        Else
            s = s.Substring(0, 6) & dec & s.Substring(7, 4)
        End If
        Return CDbl(s)
    End Function


    ''' <summary>
    ''' Extract string part from string
    ''' </summary>
    Public Function ReadNextNumber(ByRef s As String) As String
        Dim result As String
        Dim value As Integer

        ' Returns the text before the first ";" and drops it plus the two-character "; "
        ' delimiter. For example, "00001.00000; 00010.00000" returns "00001.00000" and leaves
        ' "00010.00000". Without a ";" the whole rest is returned and s becomes empty.
        value = s.IndexOf(";")
        If Not value = -1 Then
            result = s.Substring(0, value)
            s = s.Substring(value + 2, Len(s) - value - 2)
        Else
            result = s
            s = ""
        End If
        Return result
    End Function

    Public Function Load(ByRef MapPointsFileName) As Integer
        Dim EventCode As Integer = 0

        ' The name is ByRef, so the caller's variable takes the resolved path.
        If Not My.Computer.FileSystem.FileExists(MapPointsFileName) Then
            MapPointsFileName = Dome_TopLevel_Command.log.GetLogFileName(MapPointsFileName)
        End If

        ' If neither path exists, the list and engine are left untouched and the function returns
        ' 0.
        If Not My.Computer.FileSystem.FileExists(MapPointsFileName) Then
            Exit Function
        End If

        ' Load points to MapPoints variable
        Dim sr As System.IO.StreamReader
        Dim S As String

        MapPoints.Clear()

        m_NumberOfPoints_Normal = 0
        m_NumberOfPoints_Oposite = 0

        sr = My.Computer.FileSystem.OpenTextFileReader(MapPointsFileName)
        Try

        Do While Not sr.EndOfStream
            S = sr.ReadLine
            ' The fields are read in the order Save writes them: row counter, T_az, T_alt, D_az,
            ' D_alt, status, pier flip.
            EventCode = ConvertNumber(ReadNextNumber(S))

            Dim t_az As Double = ConvertNumber(ReadNextNumber(S))
            Dim t_alt As Double = ConvertNumber(ReadNextNumber(S))
            Dim d_az As Double = ConvertNumber(ReadNextNumber(S))
            Dim d_alt As Double = ConvertNumber(ReadNextNumber(S))
            Dim point_status As Double = ConvertNumber(ReadNextNumber(S))
            Dim PierFlip As Double = ConvertNumber(ReadNextNumber(S))

            Dim point As New DomeMapPoint_Org.Point
            point.T_az = t_az
            point.T_alt = t_alt
            ' Any non-zero flip field counts as an opposite-side point.
            If PierFlip = 0 Then
                point.PierFlip = False
                m_NumberOfPoints_Normal += 1
            Else
                point.PierFlip = True
                m_NumberOfPoints_Oposite += 1
            End If

            point.D_az = d_az
            point.D_alt = d_alt
            point.status = point_status
            MapPoints.Add(point)
            point = Nothing
        Loop

        Finally
            sr.Dispose()
        End Try

        ' The order matters: the old engine data is released, init is given the final counts, and
        ' only then are the points added.
        MapPointsRelaseMemory()
        MapPointInitMesh(NumberOfPoints_Normal, NumberOfPoints_Oposite)

        TransferToDll()

        MapPointsChanged = False
    End Function

    Private Function FN(n As Double) As String
        FN = Format(n, "00000.00000")
    End Function

    Public Sub Save(ByRef MapPointsFileName As String)

        If Not MapPointsChanged Then
            Exit Sub
        End If

        ' The save path is always resolved through the log helper, and the caller's variable is
        ' updated.
        MapPointsFileName = Dome_TopLevel_Command.log.GetLogFileName(MapPointsFileName)

        ' Cancel leaves the file untouched and MapPointsChanged still True.
        If Dome_TopLevel_Command.My_Msg_Box("Save mappoints list to file: " & MapPointsFileName & "?", vbOKCancel, "Save MapPoints") = vbOK Then
            Dim cnt As Double, stline As String, delim As String
            cnt = 0
            stline = ""
            delim = "; "
            ' The old file is deleted and each row is appended in turn, so the file ends up
            ' holding only the current list.
            If My.Computer.FileSystem.FileExists(MapPointsFileName) Then
                My.Computer.FileSystem.DeleteFile(MapPointsFileName)
            End If

            For Each item As DomeMapPoint_Org.Point In MapPoints
                ' In a culture using a period, a point at azimuth 180 and altitude 45 in row 0
                ' starts "00000.00000; 00180.00000; 00045.00000; ...". The flip column is 1 or 0.
                stline = FN(cnt) & delim & FN(item.T_az) & delim & FN(item.T_alt) & delim & FN(item.D_az) & delim & FN(item.D_alt) & delim & FN(CInt(item.status)) & delim
                If item.PierFlip = True Then
                    stline = stline & FN(1)
                Else
                    stline = stline & FN(0)
                End If
                stline = stline & vbCrLf

                My.Computer.FileSystem.WriteAllText(MapPointsFileName, stline, True, System.Text.Encoding.UTF8)

                cnt += 1
            Next
            MapPointsChanged = False
        End If
    End Sub

    Public Sub TransferToDll()
        For Each item As DomeMapPoint_Org.Point In MapPoints
            ' Point status is not passed to the engine; only the side, the telescope position and
            ' the dome position are.
            DomeMapPointsDLL.addPoint(item.PierFlip, item.T_az, item.T_alt, item.D_az, item.D_alt)
        Next
    End Sub

    Public Function GenerateDomeMapPoints_Random() As Integer
        Dim cnt As Integer = 0
        Dim pertika As Integer
        Dim CumulusAz As Double
        Dim CumulusAlt As Double

        MapPoints.Clear()

        m_NumberOfPoints_Normal = 0
        m_NumberOfPoints_Oposite = 0

        Randomize()

        pertika = 0
        ' The loop counters only set the count: 73 azimuth steps times 18 altitude steps gives
        ' 1314 points. Every point is on the normal side, with the dome position equal to the
        ' telescope position.
        Do While pertika <= 360 'grad hodnota
            Dim pertika_alt As Integer
            pertika_alt = 0
            Do While pertika_alt <= 85
                ' Rnd is below 1, so azimuth falls in [0,360) and altitude in [0,90).
                CumulusAz = 360 * Rnd()
                CumulusAlt = 90 * Rnd()
                add(False, CumulusAz, CumulusAlt, CumulusAz, CumulusAlt, DomeMapPoint_Org.TPointStatus.st_Genrated)

                cnt += 1
                pertika_alt = pertika_alt + 5
            Loop
            pertika = pertika + 5
        Loop

        GenerateDomeMapPoints_Random = cnt
        MapPointsChanged = True
    End Function

    Public Function GenerateDomeMapPoints_Flat(GridAz As Integer, GridAlt As Integer) As Integer
        Dim cnt As Integer = 0
        Dim pertika As Integer
        Dim CumulusAz As Double
        Dim CumulusAlt As Double

        MapPoints.Clear()

        m_NumberOfPoints_Normal = 0
        m_NumberOfPoints_Oposite = 0

        ' With GridAz 90 and GridAlt 30 the loops make 5 by 4 points, 20 in all. Azimuths 270 and
        ' 360 count as opposite, giving 8 opposite and 12 normal points.
        For pertika = 0 To 360 Step GridAz 'grad hodnota
            Dim pertika_alt As Integer
            For pertika_alt = 0 To 90 Step GridAlt 'vertikalny uhol
                CumulusAz = pertika
                CumulusAlt = pertika_alt

                add(CumulusAz > 180, CumulusAz, CumulusAlt, CumulusAz, CumulusAlt, DomeMapPoint_Org.TPointStatus.st_Genrated)

                cnt += 1
            Next
        Next

        GenerateDomeMapPoints_Flat = cnt
        MapPointsChanged = True
    End Function

    Public Function GenerateDomeMapPoints_Dome(GridAz As Double, GridAlt As Double) As Integer
        Dim cnt As Integer = 0
        Dim CumulusAz As Double
        Dim CumulusAlt As Double

        MapPoints.Clear()

        m_NumberOfPoints_Normal = 0
        m_NumberOfPoints_Oposite = 0

        Dim SynchronFlag As Boolean
        ' The mapping setting is switched off while points are generated and restored afterwards,
        ' whether or not a telescope exists.
        SynchronFlag = My.Settings.Def_MapPoint_UseMapPoint
        'vynecha opetovnu synchronizaciu pre jamy, kdy≈æ je mapovanie nastavene "ON"
        My.Settings.Def_MapPoint_UseMapPoint = False

        ' Without a telescope the list is still cleared and marked changed, and 0 is returned.
        If Not Global_Telescope Is Nothing Then
            Dim SiteLat As Double = Global_Telescope.Site_Latitude

            Dim T_az_gradus As Double
            Dim T_Alt_gradus As Double

            For T_az_gradus = 0 To 360 Step GridAz
                For T_Alt_gradus = 0 To 90 Step GridAlt
                    CumulusAz = T_az_gradus
                    CumulusAlt = T_Alt_gradus
                    Dim D_az As Double
                    Dim Ra, De, Lst As Double

                    ' Pier side and part of the sky are read from the telescope's current state,
                    ' not worked out for the grid point.
                    Dim ScopeSideOfPier As ASCOM.DeviceInterface.PierSide = Global_Telescope.SideOfPier
                    Dim ScopePartOfTheSky As Class_Telescope.PartsOfTheSky = Global_Telescope.PartOfTheSky

                    ' Angles go to Astro32 in radians via degrad.
                    Astro32.aa_AltAz_To_RaDec(Astro32.degrad(Global_Telescope.Site_Latitude), Astro32.degrad(Global_Telescope.Site_Longitude), Global_Telescope.Site_Elevation, Astro32.degrad(T_Alt_gradus), Astro32.degrad(T_az_gradus), Ra, De, Lst)
                    D_az = Astro32.raddeg(TelescopeToDomePosition(T_Alt_gradus, T_az_gradus, Ra, De, ScopeSideOfPier, ScopePartOfTheSky))
                    ' A negative dome azimuth is wrapped, so -30 becomes 330.
                    If D_az < 0 Then D_az = 360 + D_az

                    add(CumulusAz > 180, CumulusAz, CumulusAlt, D_az, CumulusAlt, DomeMapPoint_Org.TPointStatus.st_StandardProcMaping)

                    cnt += 1

                Next

            Next
        End If

        GenerateDomeMapPoints_Dome = cnt
        My.Settings.Def_MapPoint_UseMapPoint = SynchronFlag
        MapPointsChanged = True
    End Function

    Public Function CalculatePosition(ScopePierFlip As Boolean, T_az As Double, T_alt As Double, accuracy As Double, radius As Double, ByRef D_az As Double, ByRef D_Alt As Double) As DomeMapPoint_Org.Point 'Return error if failed
        Dim result As DomeMapPoint_Org.Point

        On Error GoTo L0
        result = DomeMapPointsDLL.calculate(ScopePierFlip, T_az, T_alt, accuracy, radius)
        ' A D_az of -1 means no result; for a flipped request the normal-side data is tried
        ' instead.
        If result.D_az = -1 And ScopePierFlip = True Then
            result = DomeMapPointsDLL.calculate(False, T_az, T_alt, accuracy, radius)
        End If
        D_Alt = result.D_alt
        D_az = result.D_az

        'vykreslit trojuholnik
        T1 = DomeMapPointsDLL.get_T1()
        T2 = DomeMapPointsDLL.get_T2()
        T3 = DomeMapPointsDLL.get_T3()
        Return result

' On any error D_az becomes -1, D_Alt keeps its old value, and result is returned as it stood when
' the error happened.
L0:
        D_az = -1
        Return result
    End Function


End Class

Public Class DomeScriptProcesor

    Public Structure TScriptLine
        Public ScriptCommand, CommandParam1, CommandParam2 As String
    End Structure

    Public m_Script As New List(Of TScriptLine)
    Public m_ScriptName As String = ""

    ''' <summary>
    ''' The shared fields describe the script being queued right now, so every instance sees the
    ''' same line number and cancel flag.
    ''' </summary>
    Public Shared CurrentScriptLine As TScriptLine
    Public Shared CurrentScriptName As String = ""
    Public Shared CurrentLineNumber As Integer = 0
    Public Shared CancelScriptExecution As Boolean = False


    Public Property ScriptName As String
        Get
            Return m_ScriptName
        End Get
        Set(value As String)
            m_ScriptName = value
        End Set
    End Property

    Public Sub ScriptLoad(ScriptName As String, Script As DomeScriptProcesor)
        Dim filename As String
        filename = GetScriptFileName(ScriptName)

        If My.Computer.FileSystem.FileExists(filename) Then
            Script.ScriptName = ScriptName
            ' The name is set on Script, but the parsed lines are added to this instance's own
            ' list.
            Dim ScriptLines As String() = System.IO.File.ReadAllLines(filename)

            For Each sLine As String In ScriptLines

                If sLine.Trim <> "" Then

                    Try
                        Dim S1 As String = ""
                        Dim S2 As String = ""
                        Dim S3 As String = ""
                        Dim line As New TScriptLine

                        ' Two passes turn runs of up to four spaces into one. A line that starts
                        ' with a space gives an empty first token and is dropped below.
                        sLine = sLine.Replace("  ", " ")
                        sLine = sLine.Replace("  ", " ")

                        ' Only the first three tokens are kept; any further words are ignored.
                        Dim Arr As String() = sLine.Split(" ")
                        If Arr.Length >= 1 Then
                            S1 = Arr(0).Trim
                        End If
                        If Arr.Length >= 2 Then
                            S2 = Arr(1).Trim
                        End If
                        If Arr.Length >= 3 Then
                            S3 = Arr(2).Trim
                        End If

                        line.ScriptCommand = S1
                        line.CommandParam1 = S2
                        line.CommandParam2 = S3

                        ' Lines whose command is empty are skipped, and a line that throws while
                        ' being parsed is silently passed over.
                        If Not S1 = "" Then m_Script.Add(line)

                        line = Nothing

                    Catch ex As Exception

                    End Try

                End If

            Next
        End If


    End Sub

    Public Sub ScriptCommandProcesor(ByVal Script As DomeScriptProcesor)
        CurrentLineNumber = 0
        CancelScriptExecution = False
        For Each item As TScriptLine In Script.m_Script
            Mode = Action_Mode.Script_Execution
            CurrentScriptLine = item
            CurrentLineNumber += 1

            Dim ScriptLineName As String

            ' For example, the third of ten lines gives "3/10 | CMD | name".
            ScriptLineName = CurrentLineNumber & "/" & Script.m_Script.Count & " | " & item.ScriptCommand & " | " & Script.ScriptName

            Dim command As Action_Command = Dome_TopLevel_Command.Action_Command_Name_To_Cmd(item.ScriptCommand)

            DomeAction_List_Add_Command(command, item.CommandParam1, item.CommandParam2, ScriptLineName)

            ' Cancellation is checked only after a line has been queued. The flag is cleared so
            ' the next run is not stopped.
            If CancelScriptExecution Then
                CancelScriptExecution = False
                Exit Sub
            End If
        Next
    End Sub

    Function GetScriptFileName(ScriptName As String) As String
        Dim result As String
        result = My.Settings.Def_Script_Directory & "\" & ScriptName & ".txt"
        ' The Scripts folder under the application root is the fallback, returned even if that
        ' file is missing too.
        If Not My.Computer.FileSystem.FileExists(result) Then result = App_Root_Directory & "\Scripts\" & ScriptName & ".txt"
        GetScriptFileName = result
    End Function

    Public Sub Script_Save_From_RichTextBox(ScriptName As String, ScriptRichTextBox As RichTextBox)
        ' If the script already exists in the settings directory it is overwritten there.
        Dim filename = GetScriptFileName(ScriptName)
        Dim TextString As String = ""
        Dim Row As Integer = 0

        ' The Scripts folder is made on the first save. Every line is written with CRLF, and the
        ' file is overwritten.
        IO.Directory.CreateDirectory(filename.Remove(filename.LastIndexOf("\")))
        For Each item In ScriptRichTextBox.Lines
            TextString = TextString & ScriptRichTextBox.Lines(Row) & vbCrLf
            Row += 1
        Next

        My.Computer.FileSystem.WriteAllText(filename, TextString, False)
    End Sub


    ''' <summary>
    ''' This is the default property, so obj(name) gives True only for an existing file that is not
    ''' empty.
    ''' </summary>
    Default Public ReadOnly Property ScriptExists(ScriptName As String) As Boolean
        Get
            Dim filename = GetScriptFileName(ScriptName)
            Dim result As Boolean = False

            If My.Computer.FileSystem.FileExists(filename) Then
                If My.Computer.FileSystem.GetFileInfo(filename).Length > 0 Then
                    result = True
                End If
            End If

            Return result
        End Get
    End Property

    Public Sub RunScript(Script As DomeScriptProcesor)
        ' This instance's list is cleared before loading, so repeated runs do not pile up lines.
        If Me.ScriptExists(Script.ScriptName) Then
            m_Script.Clear()

            ScriptLoad(Script.ScriptName, Script)
            ScriptCommandProcesor(Script)
        End If
    End Sub
End Class
