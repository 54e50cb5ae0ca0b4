' Sets up the thermostat presets for the shutter card from the settings form, and keeps a
' quick-help window next to the form. Thermostates_Enable picks a preset routine by card type and
' then tells th to save its settings. Each preset first clears every thermostat on the connected
' card, if there is one. It then registers four thermometer-to-output bindings through th and
' raises zn_DefUpdated. Thermostates_Disable clears the thermostats both on the card and in th's
' thermometer list. Tooltip text is shown in a quick-help window that LocationChanged keeps docked
' to the form's right edge.
Imports Microsoft.Win32

Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Preset for the Main board role. Each call pairs one thermometer with an output role, a
    ''' thermostat slot and a mode. The two heater bindings use the caller's set_temperature, while
    ''' the cloud-sensor and rain-sensor bindings use fixed numbers.
    ''' </summary>
    Public Sub Heat_Card_Arduino_Clamshell_Thermostate_Preset_v13(set_temperature As Double)
        ' Clears the card's thermostats before the new bindings are written. When no card is
        ' connected, only th's local settings change.
        If (Not card Is Nothing) Then card.Thermostats_Disable_All()

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True,
                                                           CardIo.TOutRole.Heater_Shutter_InBox, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Box, Class_Thermometers.Thermostate_Mode.Heater, True,
                                                           set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True,
                                                           CardIo.TOutRole.Heater_Shutter_Motor, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Motor, Class_Thermometers.Thermostate_Mode.Heater, True,
                                                           set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)

        ' This cloud-sensor binding runs in DevControl mode with a fixed 2.0 rather than
        ' set_temperature. It names the ambient pyrometer thermometer as its last argument, which
        ' the heater bindings leave as none.
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True,
                                                           CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Main_CloudSensor, Class_Thermometers.Thermostate_Mode.DevControl, True,
                                                           2.0, 1.0, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient)

        ' Uses the same Heater_PWM_1_Slave output role as the cloud-sensor binding above. The rain
        ' sensor is registered in DigitalInput mode with 1.0 and 0.0 instead of a temperature.
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Main, Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True,
                                                           CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Rain_Sensor, Class_Thermometers.Thermostate_Mode.DigitalInput, True,
                                                           1.0, 0.0, Class_Thermometers.Thermometer_Id.none)

        ' Raised only after all four bindings are registered, so any code checking zn_DefUpdated
        ' sees the finished preset.
        zn_DefUpdated = True
    End Sub
    ''' <summary>
    ''' Registers the same four bindings and values as the clamshell preset, but for the Rotary
    ''' board role instead of Main.
    ''' </summary>
    Public Sub Heat_Card_Arduino_RollOffRoof_Thermostate_Preset_v13(set_temperature As Double)
        If (Not card Is Nothing) Then card.Thermostats_Disable_All()

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_InBox_Heater, True,
                                                           CardIo.TOutRole.Heater_Shutter_InBox, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Box, Class_Thermometers.Thermostate_Mode.Heater, True,
                                                           set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)
        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Motor_Heater, True,
                                                           CardIo.TOutRole.Heater_Shutter_Motor, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Motor, Class_Thermometers.Thermostate_Mode.Heater, True,
                                                           set_temperature, 1.0, Class_Thermometers.Thermometer_Id.none)

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out, True,
                                                           CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Main_CloudSensor, Class_Thermometers.Thermostate_Mode.DevControl, True,
                                                           2.0, 1.0, Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Ambient)

        th.Pre_Set_Theromometer_Parameters_For_Thermostate(Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13, CardIo.TBoardRole.Rotary, Class_Thermometers.Thermometer_Id.Shutter_Rain_Sensor, True,
                                                           CardIo.TOutRole.Heater_PWM_1_Slave, CardIo.TOutRole.Unknown_Output,
                                                           Class_Thermometers.Thermostate_Id.Shutter_Rain_Sensor, Class_Thermometers.Thermostate_Mode.DigitalInput, True,
                                                           1.0, 0.0, Class_Thermometers.Thermometer_Id.none)
        zn_DefUpdated = True
    End Sub
    ''' <summary>
    ''' Dispatches on card_type to the matching preset routine and passes set_temperature through
    ''' unchanged.
    ''' </summary>
    Public Sub Thermostates_Enable(card_type As Class_Card_Types.TCardTypes, set_temperature As Double)
        Select Case card_type
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                Heat_Card_Arduino_RollOffRoof_Thermostate_Preset_v13(set_temperature)
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                Heat_Card_Arduino_Dome_Thermostate_Preset_v13(set_temperature)
            Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                Heat_Card_Arduino_Clamshell_Thermostate_Preset_v13(set_temperature)
            ' An unrecognised card type only shows a message. The save on the next line still
            ' runs, so th persists whatever settings it already holds.
            Case Else
                My_Msg_Box("Unknow card type for thermostate preset", MsgBoxStyle.Information, "")
        End Select
        ' Issued once after any preset branch, so the new bindings are saved in a single request.
        th.Command = Class_Thermometers.st_Command.save_settings
    End Sub
    ''' <summary>
    ''' Unlike the presets, this method neither raises zn_DefUpdated nor issues save_settings.
    ''' Setting each thermometer's mode to none only changes th's in-memory list.
    ''' </summary>
    Public Sub Thermostates_Disable()
        If (Not card Is Nothing) Then card.Thermostats_Disable_All()
        Dim t As Class_Thermometers.Class_Thrmometer
        For Each t In th.thermometers
            t.Thermostate_Mode = Class_Thermometers.Thermostate_Mode.none
        Next
    End Sub
    ''' <summary>
    ''' Reads the tooltip already assigned to the sender control and opens it in quick help under
    ''' the control's name. Because sender is typed as Object, the name lookup is late-bound.
    ''' </summary>
    Public Sub Display_Tips_On(sender As Object, e As EventArgs)
        Dim a As String
        a = ToolTip1.GetToolTip(sender)
        My_Quick_Help_Window(sender.name, a.ToString, Me)

    End Sub
    Public Sub Display_Tips_Off(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Keeps the help window flush with the form's right edge. For example, a form at (100, 50)
    ''' that is 400 wide puts the help window at (500, 50). Point is a structure, so the copy in lc
    ''' is changed and then assigned back.
    ''' </summary>
    Private Sub Config_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If (Not quick_Help_Form Is Nothing) Then
            Dim lc As Point
            lc = Location
            lc.X = lc.X + Me.Width
            quick_Help_Form.Location = lc
        End If
    End Sub

End Class
