' Adapts the main form to the observatory type (dome, roll-off roof or clamshell) by relabelling,
' hiding and moving controls, and refreshes status panels from the card object held by
' Dome_TopLevel_Command. It also stores the dome and shutter counters in My.Settings, runs a
' shutter-link watchdog and a sensor log that are each limited by elapsed seconds, and draws a
' ZedGraph chart of the thermometers. A thermometer's Graph flag is edited in
' DataGridView_Sensors; when the grid loses focus, InternalSensors_SetGraphProperties clears the
' curves, restyles the axes, adds one curve per flagged thermometer and rescales.
' ShutterCounters_Display and Display_AscomInfo return when the card is Nothing, while
' SaveDomeCounters and InternalSensor_Log discard exceptions in empty Catch blocks. The roll-off
' layout remembers original control positions in the Point_ fields, so repeated calls place
' controls at the same offsets instead of moving them further each time.
Imports ZedGraph
Imports ASCOM.Utilities
Imports System.Threading
Imports ASCOM.DriverAccess
Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' In the clamshell wording, the relay buttons used elsewhere for shutter reset, light and fan
    ''' are renamed shutter 1–3 selectors, and they are disabled together with the shutter 1
    ''' open/close relays.
    ''' </summary>
    Private Sub set_interface_labels_For_Clamshell()
        ' change the dome rotation LABEL NAME for roof
        Label_DomeRadar.Text = "Obs. Radar"

        ' cahnge the dome relay rotation  LABEL NAME for roof
        Label_AtHome.Enabled = False

        Label_AtPark.Enabled = False

        ' Disable some buttons
        Relay_Shutter_1_Open.Enabled = False
        Relay_Shutter_1_Close.Enabled = False
        Relay_Power_Reset_Shutter.Enabled = False
        Relay_Light.Enabled = False
        Relay_Fan.Enabled = False

        ' Change relay and inputs 
        Relay_Power_Reset_Shutter.Text = "Shutter 1 selector"
        Relay_Light.Text = "Shutter 2 selector"
        Relay_Fan.Text = "Shutter 3 selector"

        Input_Slave_Button_Power_Reset.Text = "Shutter 1 selector"
        Input_Slave_Button_Light.Text = "Shutter 2 selector"
        Input_Slave_Button_Fan.Text = "Shutter 3 selector"

        GroupBox_Dome_State.Text = "Observatory info"
        GroupBox_Dome_Position.Text = "Shutters position"
        GroupBox_Dome_Command.Text = "Clamshell commands"
        GroupBox_Dome_Action.Text = "Card action"
        GroupBox_Sync.Visible = False


        ' The open/close sequence labels are shown only when a second or third shutter is active;
        ' with shutter 1 alone they keep whatever visibility they already had.
        If Dome_TopLevel_Command.Shutter_is_Active(2, False) Or Dome_TopLevel_Command.Shutter_is_Active(3, False) Then
            Label_Close_Sequence.Visible = True
            Label_Open_Sequence.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' In the dome layout only the shutter 2 case changes anything: the light and fan relay and
    ''' slave-input buttons become shutter 2 open/close, and the shutter 1 input labels are renamed
    ''' to match.
    ''' </summary>
    Private Sub set_interface_for_Dome()


        If Dome_TopLevel_Command.Shutter_is_Active(2, False) Then
            Relay_Light.Text = "Shutter 2 Open"
            Relay_Fan.Text = "Shutter 2 Close"

            Input_Slave_Button_Shutter_Open.Text = "Shutter 1 Open"
            Input_Slave_Button_Shutter_Close.Text = "Shutter 1 Close"
            Input_Slave_Button_Light.Text = "Shutter 2 Open"
            Input_Slave_Button_Fan.Text = "Shutter 2 Close"

            Ico_Slave_Light.BackgroundImage = My.Resources.ico_S2_Open_Off
            Ico_Slave_Fan.BackgroundImage = My.Resources.ico_S2_Close_Off
        End If

        If Dome_TopLevel_Command.Shutter_is_Active(2, False) Or Dome_TopLevel_Command.Shutter_is_Active(3, False) Then
            Label_Close_Sequence.Visible = True
            Label_Open_Sequence.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' The roll-off layout relabels the form, disables the rotation buttons and hides the dome-only
    ''' groups, then shifts the remaining groups up from their remembered locations.
    ''' </summary>
    Private Sub set_interface_for_Roll_Off_Roof()
        ' cahnge the wording on the interface
        set_interface_labels_For_Roll_Off_Roof()

        Disable_Dome_Controll_Buttons()

        GroupBox_Dome_Rotate_Relays.Visible = False
        GroupBox_Dome_Card_Buttons.Visible = False
        PictureBox_ShutterLink.Visible = False

        ' change the position of the sky condition
        PictureBox_SkyCondition_Small.Visible = True
        ' Point is a structure, so "= Nothing" tests for the default (0,0). The first call records
        ' the designer location and later calls reuse it, so an original (100, 50) gives (135, 50)
        ' on every call instead of moving 35 further right each time.
        If Point_SkyCondition_Small = Nothing Then Point_SkyCondition_Small = PictureBox_SkyCondition_Small.Location
        PictureBox_SkyCondition_Small.Location = New System.Drawing.Point(Point_SkyCondition_Small.X + 35, Point_SkyCondition_Small.Y)

        ' remove the horizon and zenith informations
        Label_AtHome.Visible = False

        ' remove security relay
        GroupBox_Relays_Dome.Visible = False
        GroupBox_Sensors_Dome_Analog.Visible = False
        GroupBox_Sensors_Dome_Digital.Visible = False

        ' change the postion of the shutter relay set
        If Point_Dome_Action = Nothing Then Point_Dome_Action = GroupBox_Dome_Action.Location
        ' The same remember-once pattern applies here: the group is placed 40 pixels above its
        ' recorded location and given a height of 100 while keeping its width. A recorded Y of 200
        ' gives 160 however often this runs.
        GroupBox_Dome_Action.Location = New System.Drawing.Point(Point_Dome_Action.X, Point_Dome_Action.Y - 40)
        GroupBox_Dome_Action.Size = New System.Drawing.Size(GroupBox_Dome_Action.Size.Width, 100)

        ' change the postion of the telescope position
        If Point_Telescope_Position = Nothing Then Point_Telescope_Position = GroupBox_Telescope_Position.Location
        ' The telescope position group moves 25 pixels up from its recorded location, and repeated
        ' calls do not add up.
        GroupBox_Telescope_Position.Location = New System.Drawing.Point(Point_Telescope_Position.X, Point_Telescope_Position.y - 25)

        ' For a second shutter the roof layout changes only the icons; it does not touch the
        ' sequence labels.
        If Dome_TopLevel_Command.Shutter_is_Active(2, False) Then

            Ico_Slave_Light.BackgroundImage = My.Resources.ico_S2_Open_Off
            Ico_Slave_Fan.BackgroundImage = My.Resources.ico_S2_Close_Off
        End If
    End Sub

    ''' <summary>
    ''' The clamshell layout hides the same rotation, card and link controls as the roof layout. It
    ''' places the action and telescope groups at fixed Y values (172 and 278) rather than at
    ''' offsets from a stored position, so it neither reads nor sets the Point_ fields for those two
    ''' groups.
    ''' </summary>
    Private Sub set_interface_for_Clamshell()
        set_interface_labels_For_Clamshell()
        Disable_Dome_Controll_Buttons()

        GroupBox_Dome_Rotate_Relays.Visible = False
        GroupBox_Dome_Card_Buttons.Visible = False
        PictureBox_ShutterLink.Visible = False

        ' change the position of the sky condition
        PictureBox_SkyCondition_Small.Visible = True
        If Point_SkyCondition_Small = Nothing Then Point_SkyCondition_Small = PictureBox_SkyCondition_Small.Location
        PictureBox_SkyCondition_Small.Location = New System.Drawing.Point(Point_SkyCondition_Small.X + 35, Point_SkyCondition_Small.Y)

        ' remove the horizon and zenith informations
        Label_AtHome.Visible = False

        ' remove security relay
        GroupBox_Relays_Dome.Visible = False
        GroupBox_Sensors_Dome_Analog.Visible = False
        GroupBox_Sensors_Dome_Digital.Visible = False

        ' The reset, light and fan indicators show the shutter 1, 2 and 3 images, matching the
        ' selector labels set in set_interface_labels_For_Clamshell.
        ico_Slave_Reset.BackgroundImage = My.Resources.ico_S1_Off
        Ico_Slave_Light.BackgroundImage = My.Resources.ico_S2_Off
        Ico_Slave_Fan.BackgroundImage = My.Resources.ico_S3_Off


        GroupBox_Dome_Action.Location = New System.Drawing.Point(GroupBox_Dome_Action.Location.X, 172)

        ' change the postion of the telescope position
        GroupBox_Telescope_Position.Location = New System.Drawing.Point(GroupBox_Telescope_Position.Location.X, 278)
    End Sub

    Public Sub SaveDomeCounters()
        Try
            ' Nothing is written while the card reports a nonzero error number, so readings from a
            ' faulted card do not replace the stored counters.
            If (Dome_TopLevel_Command.CardError.ErrorNum <> 0) Then Exit Sub

            My.Settings.Def_Dome_Counter_Rotate = Dome_TopLevel_Command.DomeRotateCounter
            My.Settings.Def_DomeAzCounter_DomeWay = Dome_TopLevel_Command.DomeAzCounter_DomeWay

            ' Shutters are addressed 1 to 3, and each pair stores the current count and its
            ' maximum.
            My.Settings.Def_Shutter_1_Counter = Dome_TopLevel_Command.card.Shutter_Counter_Get(1)
            My.Settings.Def_Shutter_1_Counter_MaxValue = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(1)

            My.Settings.Def_Shutter_2_Counter = Dome_TopLevel_Command.card.Shutter_Counter_Get(2)
            My.Settings.Def_Shutter_2_Counter_MaxValue = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(2)

            My.Settings.Def_Shutter_3_Counter = Dome_TopLevel_Command.card.Shutter_Counter_Get(3)
            My.Settings.Def_Shutter_3_Counter_MaxValue = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(3)

            ' A single Save writes every value at once. If any exception occurs earlier, including
            ' a Nothing card, the empty Catch swallows it, and the values assigned so far stay
            ' unsaved for this call.
            My.Settings.Save()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the Y of the newest point, or 0 for an empty list, so a caller cannot tell an empty
    ''' list from a real reading of 0.
    ''' </summary>
    Function GetLastPoint_Y(list As PointPairList) As Double
        ' This function return the last point values of the graph
        Dim res As Double = 0
        If list.Count > 0 Then
            res = list(list.Count - 1).Y
        End If
        Return res
    End Function

    ''' <summary>
    ''' Drops the oldest point (index 0) once the count exceeds Def_Max_Graph_List_Count, removing
    ''' only one point per call. With a limit of 100, a count of 101 becomes 100, but a count of 105
    ''' needs five calls.
    ''' </summary>
    Private Sub ListCut(ByRef List As PointPairList)
        ' This function cut the point in teh data list
        If List.Count > My.Settings.Def_Max_Graph_List_Count Then
            List.RemoveAt(0)
        End If
    End Sub

    ''' <summary>
    ''' Runs at most once per window: DateDiff counts whole seconds and the test is "&lt;= 60", so
    ''' at least 61 seconds must pass since Shutter_Link_WathDog_Time.
    ''' </summary>
    Private Sub Shutter_Link_WathDog()
        If DateDiff(DateInterval.Second, Shutter_Link_WathDog_Time, Now) <= 60 Then Exit Sub
        ' The timestamp is reset before the status is read, so a check that finds the slave online
        ' also restarts the wait.
        Shutter_Link_WathDog_Time = Now
        ' Only Unchecked runs the preset script; Checked and Indeterminate do nothing, so an
        ' unknown link state is not treated as lost.
        Select Case Dome_TopLevel_Command.card.Status_Complex.IS_SLAVE_ONLINE
            Case CheckState.Unchecked
                ' Activate the post script if the card is not ONLINE
                Dome_TopLevel_Command.ExecuteScript_PreSet("Shutter Lost Connection - Post")

        End Select

    End Sub

    ''' <summary>
    ''' Appends one line of thermometer readings and one cloud-sensor line to their log files, only
    ''' when Def_Log_Enable is set and at most once per window of more than 30 seconds.
    ''' </summary>
    Private Sub InternalSensor_Log()
        Try
            If Not My.Settings.Def_Log_Enable Then Exit Sub


            Dim logfilename As Object
            If DateDiff(DateInterval.Second, LogTime, Now) <= 30 Then Return
            ' LogTime is updated before any file work, so a failure further down still delays the
            ' next attempt by the full window.
            LogTime = Now
            logfilename = Dome_TopLevel_Command.log.GetLogFileName(Dome_TopLevel_Command.DefaultProgramLogCardInternalSensorFileName)
            Dim logfilename_cloud As Object = Dome_TopLevel_Command.log.GetLogFileName(Dome_TopLevel_Command.DefaultProgramLogCloudySensorFileName)

            ' Only the thermometer log goes through TruncateLog before being appended to; the
            ' cloud log does not.
            Dome_TopLevel_Command.log.TruncateLog(logfilename)
            Dim Str As String = ""
            ' The line starts with "Date/Time; " and the formatted timestamp, then adds "Name;
            ' value; " for each thermometer with its offset-corrected value right-aligned to 9
            ' characters, and ends with CRLF.
            Str += "Date/Time; " & Format(Now, "yyyy-MM-dd HH:mm:ss").ToString.PadLeft(12) & "; "

            For Each tt As Class_Thermometers.Class_Thrmometer In Dome_TopLevel_Command.th.thermometers
                Str += tt.Name & "; " + Format(tt.Value_With_Offset.ToString.PadLeft(9)) & "; "
            Next tt
            Str += vbCrLf
            Dome_TopLevel_Command.log.FreeLogAdd(logfilename, Str)


            ' Les phases de logging
            Dim cloud_sensor_str As String

            ' The statistic object builds the cloud line, which is written with OneLineLog rather
            ' than the FreeLogAdd used for the thermometer file.
            cloud_sensor_str = Dome_TopLevel_Command.m_cloud_sensor_statistic.Get_Line_Str
            Dome_TopLevel_Command.log.OneLineLog(logfilename_cloud, cloud_sensor_str)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps a curve number from 1 to 11 to a fixed colour, so up to eleven graphed thermometers get
    ''' distinct colours.
    ''' </summary>
    Private Function NumToColor(ByVal ColorNumber) As Color

        Select Case ColorNumber
            Case 1
                Return Color.Blue
            Case 2
                Return Color.Green
            Case 3
                Return Color.Red
            Case 4
                Return Color.RosyBrown
            Case 5
                Return Color.Silver
            Case 6
                Return Color.MediumBlue
            Case 7
                Return Color.RoyalBlue
            Case 8
                Return Color.SeaGreen
            Case 9
                Return Color.Salmon
            Case 10
                Return Color.Linen
            Case 11
                Return Color.Indigo
            Case Else
        End Select

    End Function

    ' Displayes the selected thermometers out from thermometers.thermometers()    
    Private Sub InternalSensors_SelectGraph()

        ' Rebuilds every curve from scratch. Each curve is bound to the thermometer's
        ' Value_With_Offset_List, so points added to that list later appear on the next redraw
        ' without the curve being added again.
        Zgc.GraphPane.CurveList.Clear()
        Dim counter_ As Integer = 1
        For Each TH As Class_Thermometers.Class_Thrmometer In Dome_TopLevel_Command.th.thermometers
            ' counter_ advances only for graphed thermometers, so colour and symbol follow
            ' position among the selected ones. With A and C graphed and B not, A gets 1 (Blue)
            ' and C gets 2 (Green).
            If TH.Graph = False Then Continue For
            ' The same number is cast to ZedGraph.SymbolType, which picks the marker by the enum's
            ' numeric value.
            Zgc.GraphPane.AddCurve(TH.Name, TH.Value_With_Offset_List, NumToColor(counter_), CType(counter_, ZedGraph.SymbolType))
            counter_ += 1
        Next

        Zgc.Refresh()

    End Sub

    ' Display the internal sensor on the graph
    Private Sub InternalSensors_SetGraphProperties()

        'Get a reference to the GraphPane        
        Dim myPane As GraphPane = Zgc.GraphPane
        ' Set the GraphPane title
        myPane.Title.Text = "Internal Sensors Monitor"

        myPane.XAxis.Title.Text = "Time"
        myPane.YAxis.Title.Text = "Unit"

        ' On a Date axis ZedGraph reads X values as XDate numbers, so the thermometer list points
        ' need X in that form for the time labels to be correct.
        myPane.XAxis.Type = AxisType.Date

        ' Efface toutes les courbes existante
        myPane.CurveList.Clear()
        myPane.CurveList.Clear()

        ' Shows a point's value in a tooltip when the mouse hovers over it.
        Zgc.IsShowPointValues = True

        Dim Color_ As Color = Color.LightGray
        myPane.XAxis.MajorTic.Color = Color_
        myPane.XAxis.MinorTic.Color = Color_
        myPane.YAxis.MajorTic.Color = Color_
        myPane.YAxis.MinorTic.Color = Color_
        myPane.Border.Color = Color_
        myPane.Chart.Border.Color = Color_

        ' The order matters: styling comes first, then the curves are added, and then
        ' Display_NewData_OnGraph rescales the axes to the new curves.
        InternalSensors_SelectGraph()

        Display_NewData_OnGraph()
    End Sub

    ''' <summary>
    ''' AxisChange recomputes the axis ranges from the current curve data; without it, new or
    ''' cleared data could fall outside the visible scale.
    ''' </summary>
    Private Sub Display_NewData_OnGraph()
        ' Make sure the Y axis is rescaled to accommodate actual data
        Zgc.AxisChange()

        ' Force a redraw
        Zgc.Refresh()
    End Sub


    ''' <summary>
    ''' Despite its name, this runs on the grid's LostFocus, so edits to the Graph flags reach the
    ''' chart only when focus leaves the grid.
    ''' </summary>
    Private Sub DataGrid_Sel_Graph_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView_Sensors.LostFocus
        ' The grid lost the focus and need to redraw the figure
        InternalSensors_SetGraphProperties()
    End Sub

    ''' <summary>
    ''' Posts the clear command and also clears the values directly, then rebuilds the chart from
    ''' the emptied lists.
    ''' </summary>
    Private Sub Button_Clear_Graph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear_Graph.Click
        ' clear the graph

        Dome_TopLevel_Command.th.Command = Class_Thermometers.st_Command.clear_all_values
        Dome_TopLevel_Command.th.Clear_All_Values()
        ' Giving the grid focus means that its next LostFocus triggers another rebuild.
        DataGridView_Sensors.Select()
        InternalSensors_SetGraphProperties()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Runs after a cell edit: column 0 holds the thermometer name used to look up its id, and
    ''' column 3 holds the Graph checkbox value.
    ''' </summary>
    Private Sub Save_DataGridView_Sensor() Handles DataGridView_Sensors.CellEndEdit
        Dim Thermometer_Nam = DataGridView_Sensors.CurrentRow.Cells(0).Value
        Dim Thermometer_Id As Class_Thermometers.Thermometer_Id
        Thermometer_Id = Dome_TopLevel_Command.th.Get_Thermometer_Id(Thermometer_Nam)

        Dim newState As Boolean = DataGridView_Sensors.CurrentRow.Cells(3).Value

        Dome_TopLevel_Command.th.thermometers(Thermometer_Id).Graph = newState
        ' The new flag is stored on the thermometer and a save_settings command is posted on th;
        ' the chart picks up the flag at the next rebuild.
        Dome_TopLevel_Command.th.Command = Class_Thermometers.st_Command.save_settings
    End Sub

    ''' <summary>
    ''' Fills each shutter's counter, degree position, maximum, state and open/close sensor
    ''' checkboxes from the card, returning early when no card exists.
    ''' </summary>
    Private Sub ShutterCounters_Display()
        If Dome_TopLevel_Command.card Is Nothing Then Exit Sub

        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_1_Counter_Value.Text = Dome_TopLevel_Command.card.Shutter_Counter_Get(1)
        ' Math.Round without digits rounds halves to even, so 12.5° shows as 12° and 13.5° as 14°;
        ' the position-in-degree label uses the same value and rounding.
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_1_Counter_Value_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(1)) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_1_Counter_MaxValue.Text = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(1)
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_1_Position_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(1), 0) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_1_Status.Text = Dome_TopLevel_Command.card.Shutter_State(1).ToString
        ' Inp's result is assigned directly to CheckState, so the card's input value selects
        ' checked, unchecked or indeterminate without conversion here.
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_1_Open_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_1_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_1_Close_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_1_Close)

        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_2_Counter_Value.Text = Dome_TopLevel_Command.card.Shutter_Counter_Get(2)
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_2_Counter_Value_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(2)) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_2_Counter_MaxValue.Text = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(2)
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_2_Position_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(2), 0) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_2_Status.Text = Dome_TopLevel_Command.card.Shutter_State(2).ToString
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_2_Open_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_2_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_2_Close_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_2_Close)


        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_3_Counter_Value.Text = Dome_TopLevel_Command.card.Shutter_Counter_Get(3)
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_3_Counter_Value_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(3)) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_3_Counter_MaxValue.Text = Dome_TopLevel_Command.card.Shutter_Counter_MaxValue(3)
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_3_Position_In_Degree.Text = Math.Round(Dome_TopLevel_Command.card.Shutter_Degrees_Position(3), 0) & "°"
        If Not Dome_TopLevel_Command.card Is Nothing Then Label_Shutter_3_Status.Text = Dome_TopLevel_Command.card.Shutter_State(3).ToString
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_3_Open_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_3_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_3_Close_Sensor.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_3_Close)


        ' A second set of checkboxes, with names ending in "Sensors", receives the same six
        ' shutter inputs as the set above.
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_1_Open_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_1_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_1_Close_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_1_Close)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_2_Open_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_2_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_2_Close_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_2_Close)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_3_Open_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_3_Open)
        If Not Dome_TopLevel_Command.card Is Nothing Then CheckBox_Shutter_3_Close_Sensors.CheckState = Dome_TopLevel_Command.card.Inp(CardIo.TInpRole.Shutter_3_Close)

    End Sub

    ''' <summary>
    ''' Checked shows ActiveText in maroon; Unchecked and Indeterminate both show InaciveText in
    ''' black.
    ''' </summary>
    Public Sub Display_State_Button(ByVal button As System.Windows.Forms.Button, ByVal State As System.Windows.Forms.CheckState, ByVal ActiveText As String, ByVal InaciveText As String)
        If State = CheckState.Checked Then
            button.Text = ActiveText
            button.ForeColor = Color.Maroon
        Else
            button.Text = InaciveText
            button.ForeColor = Color.Black
        End If
    End Sub
    ''' <summary>
    ''' Copies the ASCOM-facing dome state and the connection state of the master, slave and
    ''' clamshell controllers into the form, returning at once when no card exists.
    ''' </summary>
    Public Sub Display_AscomInfo()
        If Dome_TopLevel_Command.card Is Nothing Then Exit Sub ' Nicht initialisiert.

        ' ASCOM part

        Input_Sensor_ASCOM_Slaved.Checked = Dome_TopLevel_Command.card.ScopeSync = CheckState.Checked
        Input_Sensor_ASCOM_Sleving.Checked = Dome_TopLevel_Command.card.Slewing_ASCOM
        Input_Sensor_ASCOM_AtHome.Checked = Dome_TopLevel_Command.card.GetDomeAtHome

        Input_Sensor_ASCOM_AtPark.Checked = Dome_TopLevel_Command.card.GetDomeAtpark


        ' GetAllShuttersStatus combines the shutters into one status, which GetShutterStatusTxt
        ' turns into the text after "Shutter: ".
        Label_ASCOM_Shutter_Status.Text = "Shutter: " & Dome_TopLevel_Command.GetShutterStatusTxt(Dome_TopLevel_Command.GetAllShuttersStatus)
        Input_Sensor_ASCOM_Connected.Checked = Dome_TopLevel_Command.card.CardExists

        ' die drei Fälle werden darunter dazugebaut
        ' Shutter physcial part

        Input_Sensor_Master_Connected.CheckState = Dome_TopLevel_Command.card.arduino.Status_Master.isConnected
        Input_Sensor_Slave_Connected.CheckState = Dome_TopLevel_Command.card.arduino.Status_Slave.isConnected
        Input_Sensor_Clamshell_Connected.CheckState = Dome_TopLevel_Command.card.arduino.Status_Clamshell.isConnected

        CheckBox_isSafe.Checked = Dome_TopLevel_Command.ASCOM_isSafe()
    End Sub
End Class
