' Backs the heating page of the settings form, moving each entry of the shared th collection into
' edit controls and back again, listing the entries in a grid and applying ready-made thermostat
' setups. Picking an entry in Selected_Sensor_Idx loads its values into the controls. The save
' button and edits in the grid both go through Heater_Save_Values, which writes the controls back
' into th and, when a card object exists, sends the thermostat parameters to the board. The combo
' boxes must be filled by Heating_Fill_DropBoxs_List before any SelectedIndex is set, because an
' index can only point at items that are already in the list. Handlers that change many entries at
' once set zn_DefUpdated.
Partial Public Class Config
    Inherits System.Windows.Forms.Form

    Private Sub Heating_Fill_DropBoxs_List()
        ' th is created here only when nothing has created it yet, so every later handler in this
        ' page can read from it.
        If th Is Nothing Then th = New Class_Thermometers
        ' The name list is copied into two boxes in the same order. The selector's SelectedIndex
        ' is later used directly as a Thermometer_Id, so a name's position in the list stands for
        ' that id.
        For Each item In th.List_Of_Thermometers_Name
            Selected_Sensor_Idx.Items.Add(item)
        Next
        For Each item In th.List_Of_Thermometers_Name
            th_Dev_Control_Compare_Thermometer.Items.Add(item)
        Next
        For Each item In th.List_Of_Thermostates_Name
            th_Thermostate_Name.Items.Add(item)
        Next
        For Each item In th.List_Of_Thermostates_Mode
            th_Thermostate_Mode.Items.Add(item)
        Next
        ' Both relay boxes get the same list, so an index saved from either one refers to the same
        ' relay entry.
        For Each item In th.List_Of_Relays
            th_Relay_1.Items.Add(item)
            th_Relay_2.Items.Add(item)
        Next
    End Sub


    ''' <summary>
    ''' Copies one th entry into the edit controls. SelectedIndex on a WinForms combo box accepts -1
    ''' or a valid item index and throws for any other value, so each stored index must fit the list
    ''' that was filled earlier. Script_Name is assigned twice here and the result is the same.
    ''' </summary>
    Private Sub Heating_Fill_Value_For_Selected_Thermometer(thermometer_id As Class_Thermometers.Thermometer_Id)
        th_script_name.Text = th(thermometer_id).Script_Name
        th_Controlled_by_Hardware.Checked = th(thermometer_id).Thermostate_Controlled_By_Card_Hardware
        th_Enabled.Checked = th(thermometer_id).Enabled
        th_Histeresis.Text = th(thermometer_id).Histeresis
        th_offset.Text = th(thermometer_id).Offset
        th_Read_Interval.Text = th(thermometer_id).Interval_in_Seconds
        th_Relay_1.SelectedIndex = th(thermometer_id).Relay_1
        th_Relay_2.SelectedIndex = th(thermometer_id).Relay_2
        th_script_name.Text = th(thermometer_id).Script_Name
        th_thermometer_name.Text = th(thermometer_id).Name
        th_Thermostate_Mode.SelectedIndex = th(thermometer_id).Thermostate_Mode
        th_Thermostate_Name.SelectedIndex = th(thermometer_id).Thermostate_Id
        th_Triger_Temperature.Text = th(thermometer_id).Triger_Themperature
        th_Dev_Control_Compare_Thermometer.SelectedIndex = th(thermometer_id).Dev_Control_Compare_Thermometer
        th_unit.Text = th(thermometer_id).Unit
        th_On_Graph.Checked = th(thermometer_id).Graph
    End Sub


    ''' <summary>
    ''' Writes the controls back into the th entry at the selector's current index. This is the
    ''' reverse of Heating_Fill_Value_For_Selected_Thermometer, field by field.
    ''' </summary>
    Private Sub Heater_Save_Values()
        Dim idx As Integer
        idx = Selected_Sensor_Idx.SelectedIndex
        th(idx).Script_Name = th_script_name.Text
        th(idx).Thermostate_Controlled_By_Card_Hardware = th_Controlled_by_Hardware.Checked
        th(idx).Enabled = th_Enabled.Checked
        ' The decimal fields are parsed with My_CDbl, using the "TempDecimal" and "TempGroup"
        ' arguments. Interval_in_Seconds takes the raw text and relies on implicit conversion
        ' instead.
        th(idx).Histeresis = My_CDbl(th_Histeresis.Text, "TempDecimal", "TempGroup")
        th(idx).Offset = My_CDbl(th_offset.Text, "TempDecimal", "TempGroup")
        th(idx).Interval_in_Seconds = th_Read_Interval.Text
        th(idx).Relay_1 = th_Relay_1.SelectedIndex
        th(idx).Relay_2 = th_Relay_2.SelectedIndex
        th(idx).Script_Name = th_script_name.Text
        th(idx).Name = th_thermometer_name.Text
        th(idx).Thermostate_Mode = th_Thermostate_Mode.SelectedIndex
        th(idx).Thermostate_Id = th_Thermostate_Name.SelectedIndex
        th(idx).Triger_Themperature = My_CDbl(th_Triger_Temperature.Text, "TempDecimal", "TempGroup")
        th(idx).Dev_Control_Compare_Thermometer = th_Dev_Control_Compare_Thermometer.SelectedIndex
        th(idx).Unit = th_unit.Text
        th(idx).Graph = th_On_Graph.Checked

        ' Puts a save_settings command on the collection. What that command actually does is up to
        ' Class_Thermometers.
        th.Command = Class_Thermometers.st_Command.save_settings
        Dim board As CardIo.TBoardRole
        ' Finds the board the thermometer belongs to, because the parameter call below has to
        ' address one specific board.
        board = th.Thermometer_Id_To_Board(idx)
        Dim cardtype As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()

        ' This runs only when a card object exists. It passes the values read from the controls,
        ' which at this point match what was just stored. The compare-thermometer argument is
        ' fixed at none here, whatever th_Dev_Control_Compare_Thermometer holds.
        If Not card Is Nothing Then th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, board, idx, th_Enabled.Checked, th_Relay_1.SelectedIndex, th_Relay_2.SelectedIndex, th_Thermostate_Name.SelectedIndex, th_Thermostate_Mode.SelectedIndex, th_Controlled_by_Hardware.Checked, My_CDbl(th_Triger_Temperature.Text, "TempDecimal", "TempGroup"), My_CDbl(th_Histeresis.Text, "TempDecimal", "TempGroup"), Class_Thermometers.Thermometer_Id.none)
    End Sub


    ''' <summary>
    ''' Changing the index in code, as the grid handlers do, also raises this event. The controls
    ''' are then reloaded before those handlers overwrite the check boxes.
    ''' </summary>
    Private Sub Selected_Thermometer_Index_Changed() Handles Selected_Sensor_Idx.SelectedIndexChanged
        Heating_Fill_Value_For_Selected_Thermometer(Selected_Sensor_Idx.SelectedIndex)
    End Sub


    Private Sub th_Save_Settings_Click(sender As Object, e As EventArgs) Handles th_Save_Settings.Click
        Heater_Save_Values()
    End Sub

    ''' <summary>
    ''' Passes the preset temperature text through My_CDbl, then sets zn_DefUpdated so the change is
    ''' noted elsewhere.
    ''' </summary>
    Private Sub Button_Heat_Enable_Click(sender As Object, e As EventArgs) Handles Button_Heat_Enable.Click
        Thermostates_Enable(SelectedCardType, My_CDbl(Def_Heater_Preset_Temperature.Text, "TempDecimal", "TempGroup"))
        zn_DefUpdated = True
    End Sub

    Private Sub Button_Heat_Disable_Click(sender As Object, e As EventArgs) Handles Button_Heat_Disable.Click
        Thermostates_Disable()
        zn_DefUpdated = True
    End Sub

    ''' <summary>
    ''' When the mirror is not tied to the outside, it runs in plain Heater mode with no compare
    ''' thermometer. Otherwise it runs in DevControl mode and compares against the humidity sensor's
    ''' temperature. Both paths use hysteresis 0.5, output Heater_PWM_1_Main, and the trigger from
    ''' the PWM_Value of the set-temperature control, and both end with SaveSettings.
    ''' </summary>
    Private Sub Button_Mirror_1_Heat_Enable_Click(sender As Object, e As EventArgs) Handles Button_Mirror_1_Heat_Enable.Click
        Dim cardtype As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()
        If Def_Heater_Mirror_1_Relative_To_Outside.CheckState = CheckState.Unchecked Then
            th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1, True, CardIo.TOutRole.Heater_PWM_1_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_1, Class_Thermometers.Thermostate_Mode.Heater, True, Def_Heater_Mirror_1_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.none)
        Else
            th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1, True, CardIo.TOutRole.Heater_PWM_1_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_1, Class_Thermometers.Thermostate_Mode.DevControl, True, Def_Heater_Mirror_1_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature)
        End If
        SaveSettings()
    End Sub

    ''' <summary>
    ''' This is the Mirror 2 version of the handler above. It uses Heater_PWM_2_Main and
    ''' Main_Mirror_2, and the same rule decides between Heater and DevControl mode.
    ''' </summary>
    Private Sub Button_Mirror_2_Heat_Enable_Click(sender As Object, e As EventArgs) Handles Button_Mirror_2_Heat_Enable.Click
        Dim cardtype As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()
        If Def_Heater_Mirror_2_Relative_To_Outside.CheckState = CheckState.Unchecked Then
            th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2, True, CardIo.TOutRole.Heater_PWM_2_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_2, Class_Thermometers.Thermostate_Mode.Heater, True, Def_Heater_Mirror_2_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.none)
        Else
            th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2, True, CardIo.TOutRole.Heater_PWM_2_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_2, Class_Thermometers.Thermostate_Mode.DevControl, True, Def_Heater_Mirror_2_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.Main_Humidity_Sensor_Temperature)
        End If
        SaveSettings()
    End Sub


    ''' <summary>
    ''' Sends the same parameters as the Heater branch of the enable handler, with Enabled set to
    ''' False. Unlike the enable handler, it does not call SaveSettings.
    ''' </summary>
    Private Sub Button_Mirror_1_Heat_Disable_Click(sender As Object, e As EventArgs) Handles Button_Mirror_1_Heat_Disable.Click
        Dim cardtype As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_1, False, CardIo.TOutRole.Heater_PWM_1_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_1, Class_Thermometers.Thermostate_Mode.Heater, True, Def_Heater_Mirror_1_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.none)
    End Sub

    ''' <summary>
    ''' This is the Mirror 2 version of the disable handler above. It also passes Enabled False and
    ''' does not call SaveSettings.
    ''' </summary>
    Private Sub Button_Mirror_2_Heat_Disable_Click(sender As Object, e As EventArgs) Handles Button_Mirror_2_Heat_Disable.Click
        Dim cardtype As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(cardtype, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Mirror_2, False, CardIo.TOutRole.Heater_PWM_2_Main, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Mirror_2, Class_Thermometers.Thermostate_Mode.Heater, True, Def_Heater_Mirror_2_Set_Temperature.PWM_Value, 0.5, Class_Thermometers.Thermometer_Id.none)
    End Sub

    ''' <summary>
    ''' Only entries with a thermostat mode other than none are enabled, so plain sensors stay as
    ''' they are. The controls are reloaded afterwards so the Enabled box shows the new state of the
    ''' selected entry.
    ''' </summary>
    Private Sub Button_Heating_Enable_ALL_Click(sender As Object, e As EventArgs) Handles Button_Heating_Enable_ALL.Click
        For Each item In th.thermometers
            If Not item.Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none Then item.Enabled = True
        Next
        Heating_Fill_Value_For_Selected_Thermometer(Selected_Sensor_Idx.SelectedIndex)
    End Sub


    ''' <summary>
    ''' Unlike enable-all, this turns off every entry, whatever its mode.
    ''' </summary>
    Private Sub Button_Heating_Disable_ALL_Click(sender As Object, e As EventArgs) Handles Button_Heating_Disable_ALL.Click
        For Each item In th.thermometers
            item.Enabled = False
        Next
        Heating_Fill_Value_For_Selected_Thermometer(Selected_Sensor_Idx.SelectedIndex)
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from th. Columns are name, mode, enabled and graph, in that order, and the
    ''' cell handlers below read columns 0, 2 and 3 by position. The selector must be exactly "ALL",
    ''' "ENABLED", "THERMOSTATES" or "ONGRAPH". Any other string leaves the grid empty.
    ''' </summary>
    Private Sub Display_Heaters_Grid(ByVal selector As String)
        Dim rows_idx As Integer = 0
        DataGridView_Thermostates.Rows.Clear()

        For Each item In th.thermometers
            Dim col1 As String = item.Name.ToString
            Dim col2 As String = item.Thermostate_Mode.ToString
            Dim col3 As Boolean = item.Enabled
            Dim col4 As Boolean = item.Graph
            ' The two Booleans are stored as text such as "True" or "False". The handlers convert
            ' that text back to Boolean when they read the cells.
            Dim row() As String = {"", "", "", ""}
            row(0) = col1
            row(1) = col2
            row(2) = col3
            row(3) = col4

            If selector = "ALL" Then
                DataGridView_Thermostates.Rows.Add(row)
                rows_idx += 1
            End If
            If selector = "ENABLED" Then
                If item.Enabled Then
                    DataGridView_Thermostates.Rows.Add(row)
                    rows_idx += 1
                End If
            End If
            If selector = "THERMOSTATES" Then
                If Not item.Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none Then
                    DataGridView_Thermostates.Rows.Add(row)
                    rows_idx += 1
                End If
            End If
            If selector = "ONGRAPH" Then
                If item.Graph = True Then
                    DataGridView_Thermostates.Rows.Add(row)
                    rows_idx += 1
                End If
            End If
        Next
        DataGridView_Thermostates.Refresh()
    End Sub


    ''' <summary>
    ''' Finds the entry by the name in column 0 and selects it, which reloads the controls. It then
    ''' switches to the DomeHeat tab, copies the row's enabled and graph cells over the reloaded
    ''' check boxes, and saves. Swapping the select and the copy would let the reload undo the grid
    ''' values.
    ''' </summary>
    Private Sub DataGridView_Thermostates_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_Thermostates.CellDoubleClick
        Dim Col1 As String = DataGridView_Thermostates.CurrentRow.Cells(0).Value
        ' The id is found by name, not by row position, because a filtered grid shows only some of
        ' the entries.
        Dim Label As Class_Thermometers.Thermometer_Id = th.Get_Thermometer_Id(Col1)
        Selected_Sensor_Idx.SelectedIndex = Label
        ConfigTabs.SelectTab("DomeHeat")
        Dim Enabled_Col As Boolean = DataGridView_Thermostates.CurrentRow.Cells(2).Value
        Dim Graph_Col As Boolean = DataGridView_Thermostates.CurrentRow.Cells(3).Value
        th_Enabled.Checked = Enabled_Col
        th_On_Graph.Checked = Graph_Col
        Heater_Save_Values()
    End Sub


    Private Sub Button_Active_Sensors_Display_All_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_All.Click
        Display_Heaters_Grid("ALL")
    End Sub


    Private Sub Button_Active_Sensors_Display_Enabled_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Enabled.Click
        Display_Heaters_Grid("ENABLED")
    End Sub


    Private Sub Button_Active_Sensors_Display_Configured_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Configured.Click
        Display_Heaters_Grid("THERMOSTATES")
    End Sub

    Private Sub Button_Active_Sensors_Display_Graph_Configured_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Graph_Enabled.Click
        Display_Heaters_Grid("ONGRAPH")
    End Sub

    Private Sub Button_Active_Sensors_Display_Graph_Disable_All_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Disable_All.Click
        For Each item In th.thermometers
            item.Enabled = False
        Next
        Display_Heaters_Grid("ALL")
        zn_DefUpdated = True
    End Sub

    ''' <summary>
    ''' Applies the card preset only when th exists. The grid is then refreshed to show the enabled
    ''' entries that result.
    ''' </summary>
    Private Sub Button_Active_Sensors_Display_Preset_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Preset_Card.Click
        If Not th Is Nothing Then
            Dim CardType As Class_Card_Types.TCardTypes = Get_Card_Type_From_Settings_Top()
            th.Pre_Set_Thermometers(CardType)
        End If
        Display_Heaters_Grid("ENABLED")
        zn_DefUpdated = True

    End Sub


    ''' <summary>
    ''' Shows the enabled entries afterwards, so the result of the weather, cloud-sensor and SQM
    ''' preset is visible at once.
    ''' </summary>
    Private Sub Button_Active_Sensors_Display_Preset_Weather_Click(sender As Object, e As EventArgs) Handles Button_Active_Sensors_Display_Preset_Weather_ScloudSensor_SQM.Click
        If Not th Is Nothing Then Cloud_Weather_Station_SQM_Sensors_Preset()
        Display_Heaters_Grid("ENABLED")
        zn_DefUpdated = True

    End Sub


    ''' <summary>
    ''' Because this handles both CellValueChanged and CellLeave, any edit to a cell, and even
    ''' leaving a cell, saves the current row's entry through Heater_Save_Values.
    ''' </summary>
    Private Sub DataGridView_Thermostates_Double() Handles DataGridView_Thermostates.CellValueChanged, DataGridView_Thermostates.CellLeave
        Dim Label As Class_Thermometers.Thermometer_Id
        ' A grid with no current row (empty, or being filled) has nothing to read, so nothing is
        ' saved.
        If DataGridView_Thermostates.CurrentRow IsNot Nothing Then
            ' Follows the same order as the double-click handler: select the entry, which reloads
            ' the controls, then override the enabled and graph boxes, then save.
            Dim Col1 As Object = DataGridView_Thermostates.CurrentRow.Cells(0).Value
            Label = th.Get_Thermometer_Id(Col1)
            Selected_Sensor_Idx.SelectedIndex = Label
            Dim Enabled_Col As Boolean = DataGridView_Thermostates.CurrentRow.Cells(2).Value
            Dim Graph_Col As Boolean = DataGridView_Thermostates.CurrentRow.Cells(3).Value
            th_Enabled.Checked = Enabled_Col
            th_On_Graph.Checked = Graph_Col
            Heater_Save_Values()
        End If
    End Sub

    ''' <summary>
    ''' Turns each device group's entries on or off according to whether that device type is set.
    ''' The comparison lowercases the text first, so "None" and "NONE" both count as none and
    ''' disable the group. Each call also gives the entry its unit text and passes False as the last
    ''' argument.
    ''' </summary>
    Private Sub Cloud_Weather_Station_SQM_Sensors_Preset()
        Dim Enabled_Col As Boolean
        If Def_Weather_StationType.Text.ToLower = "none" Then
            Enabled_Col = False
        Else
            Enabled_Col = True
        End If
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_DevPoint, Enabled_Col, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_InDoor, Enabled_Col, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Humidity_OutDoor, Enabled_Col, "%", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Preasure, Enabled_Col, "hPa", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Rain, Enabled_Col, "mm", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_In, Enabled_Col, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Temperature_Out, Enabled_Col, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Direction, Enabled_Col, "°", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Speed, Enabled_Col, "km/h", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Wind_Gust, Enabled_Col, "km/h", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.WeatherStation_Solar_Radiation, Enabled_Col, "W/mkw", False)

        ' The cloud-sensor state entries get an empty unit. Only the ambient temperature and wind
        ' speed entries carry units.
        If Def_Weather_CloudSensor_Type.Text.ToLower = "none" Then
            Enabled_Col = False
        Else
            Enabled_Col = True
        End If
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Cloud_State, Enabled_Col, "", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Day_Night_State, Enabled_Col, "", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Rain_State, Enabled_Col, "", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Safe_Relay_State, Enabled_Col, "", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Temperature_Ambient, Enabled_Col, "°C", False)
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.Cloud_Sensor_Wind_Speed, Enabled_Col, "km/h", False)


        ' The SQM group has a single entry, so this check controls just that one thermometer.
        If Def_Weather_SQM_Type.Text.ToLower = "none" Then
            Enabled_Col = False
        Else
            Enabled_Col = True
        End If
        th.Enable_Thermometer(Class_Thermometers.Thermometer_Id.SQM_Meter, Enabled_Col, "m", False)
        zn_DefUpdated = True

    End Sub


    ''' <summary>
    ''' Sets up one fixed layout for the MiveVia_Arduino_Dome_v10_f13 card, whatever card type is in
    ''' the settings. When a card exists, all of its thermostats are turned off first, so only the
    ''' entries below are active afterwards. The four box and motor heaters use the given set
    ''' temperature with hysteresis 1.0, two of them on the Main board and two on the Rotary board.
    ''' </summary>
    Public Sub Heat_Card_Arduino_Dome_Thermostate_Preset_v13(set_temperature As Double)
        If Not card Is Nothing Then
            card.Thermostats_Disable_All()
        End If

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_InBox_Heater, True, CardIo.TOutRole.Heater_Main_InBox, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Box, Class_Thermometers.Thermostate_Mode.Heater, True, set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Main_Temperature_Motor_Heater, True, CardIo.TOutRole.Heater_Main_Motor, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_Motor, Class_Thermometers.Thermostate_Mode.Heater, True, set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True, CardIo.TOutRole.Heater_Shutter_InBox, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Shutter_Box, Class_Thermometers.Thermostate_Mode.Heater, True, set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True, CardIo.TOutRole.Heater_Shutter_Motor, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Shutter_Motor, Class_Thermometers.Thermostate_Mode.Heater, True, set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)

        ' The shutter's outside temperature runs in DevControl mode against the pyrometer ambient
        ' reading, with trigger 2.0 and hysteresis 1.0. It and the rain sensor below both name
        ' Heater_PWM_1_Slave as their output.
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True, CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Main_CloudSensor, Class_Thermometers.Thermostate_Mode.DevControl, True, 2.0, 1.0, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient)
        ' The rain sensor is set up as a DigitalInput thermostat with trigger 1.0 and hysteresis
        ' 0.0, and it has no compare thermometer.
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True, CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output, Class_Thermometers.Thermostate_Id.Shutter_Rain_Sensor, Class_Thermometers.Thermostate_Mode.DigitalInput, True, 1.0, 0.0, Class_Thermometers.Thermometer_Id.none)
        zn_DefUpdated = True

    End Sub

End Class
