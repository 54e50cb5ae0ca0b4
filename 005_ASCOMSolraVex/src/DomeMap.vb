Imports ASCOM.SolraVex.Dome_TopLevel_Command

''' <summary>
''' Map Point window: lists the map points of Dome_TopLevel_Command.Points and shows, for the
''' telescope's current position, the dome position the map points give. The three points the
''' result was taken from are selected in the list.
''' </summary>
Public Class DomeMap

    Private m_Scope_Az As Double = 0
    Private m_Scope_Alt As Double = 0
    Private m_Scope_PierFlip As Boolean = False

    ''' <summary>
    ''' The window is hidden on close, not disposed, so the single instance the main window keeps
    ''' can be shown again.
    ''' </summary>
    Private Sub DomeMap_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub DomeMap_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then MapPoints_Show()
    End Sub

    Private Sub MapPoints_Show()
        ListView_MapPoints.Items.Clear()
        If Points Is Nothing Then Exit Sub
        For Each point As DomeMapPoint_Org.Point In Points.MapPoints
            Dim item As New ListViewItem(Format(point.T_az, "0.00"))
            item.SubItems.Add(Format(point.T_alt, "0.00"))
            item.SubItems.Add(Format(point.D_az, "0.00"))
            item.SubItems.Add(Format(point.D_alt, "0.00"))
            item.SubItems.Add(point.PierFlip.ToString)
            item.SubItems.Add(point.status.ToString)
            ListView_MapPoints.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' Takes the telescope's azimuth, altitude and side of pier; without a connected telescope
    ''' the last position stays.
    ''' </summary>
    Public Sub Get_Current_Scope_Position()
        If Global_Telescope Is Nothing Then Exit Sub
        If Not Global_Telescope.Connect Then Exit Sub
        m_Scope_Az = Global_Telescope.Az
        m_Scope_Alt = Global_Telescope.Alt
        ' As in TelescopeToDomePosition: any side other than pierEast is the flipped side.
        m_Scope_PierFlip = Global_Telescope.SideOfPier <> ASCOM.DeviceInterface.PierSide.pierEast
        Label_Scope_Position.Text = "Scope: " & Astro32.FmtSexa(m_Scope_Az, True) & " / " & Astro32.FmtSexa(m_Scope_Alt, True)
    End Sub

    ''' <summary>
    ''' Looks the last scope position up in the map points. A D_az of -1 means no map point
    ''' covers the position.
    ''' </summary>
    Public Sub Calculate_Dome_Position()
        If Points Is Nothing Then Exit Sub
        Dim D_az As Double = -1
        Dim D_alt As Double = -1
        Points.CalculatePosition(m_Scope_PierFlip, m_Scope_Az, m_Scope_Alt, My.Settings.Def_MapPoint_Accuracy, My.Settings.Def_MapPoint_Radius, D_az, D_alt)
        If D_az = -1 Then
            Label_Dome_Position.Text = "Dome: -"
            Exit Sub
        End If
        Label_Dome_Position.Text = "Dome: " & Astro32.FmtSexa(D_az, True) & " / " & Astro32.FmtSexa(D_alt, True)
        For i As Integer = 0 To Math.Min(Points.MapPoints.Count, ListView_MapPoints.Items.Count) - 1
            Dim p As DomeMapPoint_Org.Point = Points.MapPoints(i)
            ListView_MapPoints.Items(i).Selected = Same_Point(p, Points.T1) Or Same_Point(p, Points.T2) Or Same_Point(p, Points.T3)
        Next
    End Sub

    Private Function Same_Point(a As DomeMapPoint_Org.Point, b As DomeMapPoint_Org.Point) As Boolean
        Return a.T_az = b.T_az And a.T_alt = b.T_alt And a.PierFlip = b.PierFlip
    End Function

End Class
