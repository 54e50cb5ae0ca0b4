' Refreshes the main form's dome display from the card state, error objects, thermometers and
' weather object. _DomeStateDisplay runs a fixed sequence in one pass. It copies the shared
' command log under a semaphore and recomputes the cloud and rain inputs. It then stops early if
' the background worker or card is missing or cancelling. Otherwise it writes the labels and icons
' for the current dome type, redraws the pictures and runs the shutter link watchdog.
' Set_Interface and its helpers adapt the visible panels and captions to the card type, and
' Display_InternalSensors keeps the sensor grid in step with the enabled thermometers.
Option Strict Off
Option Explicit On

Imports Attribute = System.Attribute
Imports System.CodeDom.Compiler

Imports System.Threading.Thread
Imports System.Threading.Semaphore
Imports System.IO.Ports
Imports System.DateTime
Imports ASCOM.SolraVex.Weather
Imports System.Net.WebRequestMethods

Partial Public Class MiveViaMain
    Inherits Form

    ''' <summary>
    ''' One refresh pass over the whole status view. Steps that write the same control run in a set
    ''' order, so the last writer decides what is shown; keep that order when adding checks.
    ''' </summary>
    Public Sub _DomeStateDisplay()
        ' The semaphore guards DomeAction_List_Log and its new-command flag, which
        ' Dome_TopLevel_Command also uses, so the copy into the list box sees a consistent log.
        Dome_TopLevel_Command._semaphore.WaitOne()
        ' The list box is rebuilt only when a new command was logged. Clearing the flag while the
        ' lock is held means a command logged after this copy sets it again and is picked up on
        ' the next pass.
        If Dome_Action_List_Log_Counter_New_Command Then
            Dome_Action_List_Log_Counter_New_Command = False
            ListBox_Command_Monitor.Items.Clear()
            For Each command As String In DomeAction_List_Log
                ListBox_Command_Monitor.Items.Add(command)
            Next
        End If
        ' Released before any early exit below, so returning on a missing worker or card never
        ' leaves the semaphore held.
        Dome_TopLevel_Command._semaphore.Release()

        ' Runs before the early exits, so the cloud and rain inputs are recomputed even when no
        ' worker or card is present.
        Cloud_And_Rain_Sensor_Inputs_Calculate()

        ' Controls stop updating as soon as the worker is missing or a cancellation has been
        ' requested.
        If BackGround_Dome_State Is Nothing Then Exit Sub
        If BackGround_Dome_State.CancellationPending Then Exit Sub

        ' All of the code below reads card. After this check it is non-null, and the later card
        ' checks repeat this one.
        If card Is Nothing Then Exit Sub

        'Set end of dome stuff
        If Mode = Action_Mode.Dome_Do_Nothing And setupForm Is Nothing Then
            ' The config button is re-enabled only when the dome is idle and no setup form is
            ' open; this method never disables it.
            button_Config.Enabled = True

        Else

        End If


        ' The encoder count is formatted as a whole number followed by a separator bar, for
        ' example "Enc: 1234| ".
        S_Label_Dome_Counter_Rotate.Text = "Enc: " & Format(DomeRotateCounter, "0") & "| "
        ' The status text is decided by precedence. Calibrating, finding home and shutter-to-home
        ' are checked in that order, so a later flag overwrites an earlier one. The card error
        ' then overrides them, and the driver error overrides everything. For example, calibrating
        ' checked plus a card error shows the card error text.
        If card.Status_Complex.IS_COMPLEX_COMMAND_CALIBRATING = CheckState.Checked Then
            S_Label_Error.Text = "Calibrate dome encoder in progress"
        End If
        If card.Status_Complex.IS_COMPLEX_COMMAND_FINDING_HOME = CheckState.Checked Then
            S_Label_Error.Text = "Finde Home in progress"
        End If
        If card.Status_Complex.IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CheckState.Checked Then
            S_Label_Error.Text = "Shutter move dome to HomeSensor in progress"
        End If
        ' The text is cleared only when all three flags are Unchecked. An Indeterminate flag
        ' leaves whatever text was there before.
        If card.Status_Complex.IS_COMPLEX_COMMAND_CALIBRATING = CheckState.Unchecked And card.Status_Complex.IS_COMPLEX_COMMAND_FINDING_HOME = CheckState.Unchecked And card.Status_Complex.IS_COMPLEX_COMMAND_MOVE_SHUTTER_ON_HOME = CheckState.Unchecked Then
            S_Label_Error.Text = ""
        End If
        If CardError.ErrorNum <> st_Errors._NoErrors Then
            S_Label_Error.Text = CardError.Error2Txt(CardError.ErrorNum)
        End If

        ' Checked last, so a driver error hides both the card error and any progress message.
        If (DriverError.ErrorNum <> st_Errors._NoErrors) Then
            S_Label_Error.Text = DriverError.Error2Txt(DriverError.ErrorNum)
        End If

        If Not card Is Nothing Then
            DomeMoveDirection.Text = card.DomeRotateDirectionTxt
            ' Only a GoToAz action passes the target azimuth into the action text; every other
            ' action is described without arguments.
            Select Case DomeAction
                Case Action_Command.Dome_GoToAzPosition
                    DomeActionLabel.Text = Dome_TopLevel_Command.Action_Command_To_Txt(DomeAction, DomeGoToAz, "")
                Case Else
                    DomeActionLabel.Text = Dome_TopLevel_Command.Action_Command_To_Txt(DomeAction, "", "")
            End Select
            Label_Mode.Text = Mode_To_Txt(Mode)
            DomeModeLabelSmallSize.Text = Label_Mode.Text

            Label_Shutter_1_State_Txt.Text = GetShutterStatusTxt(GetAllShuttersStatus)

            ' In encoder GoTo mode the target is shown in encoder clicks. The action label written
            ' just above is replaced with one built from the encoder value typed into
            ' GoTo_Encoder_Value.
            If Mode = Action_Mode.Dome_GoToEncoderValue Then
                LabelDomeGoToPosition.Text = DomeGoToAz_Encoder.ToString & " clk"
                DomeActionLabel.Text = Dome_TopLevel_Command.Action_Command_To_Txt(Action_Command.Dome_GoToEncoderValue, GoTo_Encoder_Value.Text, "")
            Else
                LabelDomeGoToPosition.Text = Astro32.FmtSexa(DomeGoToAz, False)
            End If
        End If
        Label_MapPointStatus.Text = MapPointsIndicator
        ' The dome type is read once and reused by every type-dependent branch below.
        Dim DomeType As Class_Dome_Types.TDomeTypes = card.Dome_Type

        If Not card Is Nothing Then
            ' Home and park indicators apply only to the listed rotating dome types and
            ' Custom_Dome. Roll-off roofs hide both. For a clamshell no branch here touches them,
            ' so they keep their last state.
            If DomeType = Class_Dome_Types.TDomeTypes.MiveVia_2M Or DomeType = Class_Dome_Types.TDomeTypes.MiveVia_3M Or DomeType = Class_Dome_Types.TDomeTypes.MiveVia_4M Or DomeType = Class_Dome_Types.TDomeTypes.MiveVia_55M Or DomeType = Class_Dome_Types.TDomeTypes.Custom_Dome Then
                ' The card's indexer by input role returns a CheckState, so only Checked lights
                ' the home label.
                If card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked Then
                    Label_AtHome.ForeColor = System.Drawing.Color.Maroon
                    Label_AtHome.Visible = True
                Else
                    Label_AtHome.Visible = False
                End If

                If card.GetDomeAtpark Then
                    Label_AtPark.Visible = True
                Else
                    Label_AtPark.Visible = False
                End If
            End If
            If DomeType = Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof Then
                Label_AtHome.Visible = False
                Label_AtPark.Visible = False
            End If

            ' The current-position label depends on the dome type. A roll-off roof shows shutter 1
            ' as "Close", "Open" or a percentage while moving; for example, position 7 gives "007
            ' %".
            Select Case DomeType
                Case Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof 'If shutter is moving display orange sign else green sign or red sign
                    If card.Shutter_State(1) = CardIo.TShutterState.ShutterIsClose Then
                        LabelCurrentDomePosition.Text = "Shutter 1 Close"
                    End If
                    If card.Shutter_State(1) = CardIo.TShutterState.ShutterIsOpen Then
                        LabelCurrentDomePosition.Text = "Shutter 1 Open"
                    End If

                    If card.Shutter_State(1) <> CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(1) <> CardIo.TShutterState.ShutterIsClose Then
                        LabelCurrentDomePosition.Text = Format(card.Shutter_Degrees_Position(1), "000") & " %"
                    End If

                ' Each moving shutter overwrites the label, so when several move the
                ' highest-numbered one is shown. A combined fully open or closed status replaces
                ' them all. If no shutter is moving but the combined status is mixed, the label
                ' keeps its previous text.
                Case Class_Dome_Types.TDomeTypes.MiveVia_Clamshell_3M 'Display Each shutter position for dome clamshell
                    If card.Shutter_State(1) <> CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(1) <> CardIo.TShutterState.ShutterIsClose Then
                        LabelCurrentDomePosition.Text = "Shutter 1: " & Format(card.Shutter_Degrees_Position(1), "000") & "°"
                    End If
                    If card.Shutter_State(2) <> CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(2) <> CardIo.TShutterState.ShutterIsClose Then
                        LabelCurrentDomePosition.Text = "Shutter 2: " & Format(card.Shutter_Degrees_Position(2), "000") & "°"
                    End If
                    If card.Shutter_State(3) <> CardIo.TShutterState.ShutterIsOpen And card.Shutter_State(3) <> CardIo.TShutterState.ShutterIsClose Then
                        LabelCurrentDomePosition.Text = "Shutter 3: " & Format(card.Shutter_Degrees_Position(3), "000") & "°"
                    End If

                    If GetAllShuttersStatus() = CardIo.TShutterState.ShutterIsClose Or GetAllShuttersStatus() = CardIo.TShutterState.ShutterIsOpen Then
                        LabelCurrentDomePosition.Text = GetShutterStatusTxt(GetAllShuttersStatus())
                    End If

                Case Else
                    ' Rotating domes show the current azimuth in sexagesimal form.
                    LabelCurrentDomePosition.Text = Astro32.FmtSexa(DomeAz, False)
            End Select


            If DomeType = Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof Then
            Else
            End If

            'Check if it is necessary to display Telesope Info
            Dim TimeSpan_Diff = Now.Subtract(Timer_Telescope_Info)

            ' Telescope status is refreshed at most once per configured interval. For example,
            ' with an interval of 5 and a last refresh 3 seconds ago, this pass skips it. The
            ' timestamp is reset before the call, so the next interval counts from the start of
            ' this refresh.
            If TimeSpan_Diff.TotalSeconds > My.Settings.Def_TelescopePositionScanInterval Then
                Timer_Telescope_Info = Now
                Global_Telescope_Display_Telescope_Status_For_Background_Worker()
            End If
        End If

        If Not card Is Nothing Then
            ShutterCounters_Display()
        End If


        If Not card Is Nothing Then
            ' Each toggle button shows the state of its card flag through the given on and off
            ' captions.
            Display_State_Button(ButtonSyncScope, card.ScopeSync, "Scope ON", "Scope OFF")
            Display_State_Button(ButtonWindSync, card.WindSync, "Wind ON", "Wind OFF")
            Display_State_Button(ButtonSkyTrack, card.TrackSky, "Sky ON", "Sky OFF")
            Display_State_Button(Button_Weather_Protect, card.WeatherProtect, "Weather Prot. ON", "Weather Prot. OFF")

        End If
        If Not m_Weather Is Nothing Then
            ' The rain picture is shown when the rain sensor thermometer reads -1 or when the
            ' weather object reports raining.
            If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Rain_Sensor_Main_Or_Slave) = -1 Or m_Weather.RainSensorStatus = Weather.TRainSensorStatus.stRaining Then
                PictureBox_Rain.Visible = True
            Else
                PictureBox_Rain.Visible = False
            End If
        End If

        ' These displays run on every pass, whether or not a weather object exists.
        Display_InternalSensors()
        Display_NewData_OnGraph()
        Display_Outputs()
        Display_Inputs()
        Display_Buttons()
        Display_AscomInfo()


        If Not m_Weather Is Nothing Then
            Display_Weather_Data()
            Display_Clud_Sensor_data()
            Display_Cloud_Sensor_Statistic()
            'Queue weather command every x seconds 
            If (DateAndTime.Now.Subtract(m_Weather.TimeCounter).TotalSeconds > m_Weather.RefreshInterval) Then
                m_Weather.TimeCounter = DateAndTime.Now()
                Weather_GetCondition()

                'Compute the time that is left until stop action if there is a bad weather detection 
                m_Weather.Increment_GoToBadWeatherCounter()
                ' ProgressBar.Value throws ArgumentOutOfRangeException when the value is outside
                ' Minimum..Maximum, so the bar's range must cover every value
                ' GoToBadWeatherCounter can reach.
                ProgressBar_GoToBadWeatherCounter.Value = m_Weather.GoToBadWeatherCounter
            End If
        End If

        ' A script name is shown only when more than one action is queued, and it is read from the
        ' first queued entry.
        If DomeAction_List.Count > 1 Then
            CurrentScriptName.Text = Dome_TopLevel_Command.DomeAction_List(0).ScriptInfo
        Else
            CurrentScriptName.Text = ""
        End If

        ' Icon sets depend on the dome type. Rotating domes get the full main and slave set.
        ' Clamshells relabel reset, light and fan as shutters S1 to S3. Roll-off roofs get their
        ' own slave-side set.
        If DomeType <> Class_Dome_Types.TDomeTypes.MiveVia_Clamshell_3M And DomeType <> Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof Then


            If Not card Is Nothing Then
                'Reset Relays _____________________________________________________________________________________________________________________
                Set_Ico_Image(ico_Main_Reset, card.Out(CardIo.TOutRole.Power_Reset_Main), My.Resources.ico_Reset_On, My.Resources.ico_Reset_Off)
                Set_Ico_Image(ico_Slave_Reset, card.Out(CardIo.TOutRole.Power_Reset_Shutter), My.Resources.ico_Reset_On, My.Resources.ico_Reset_Off)

                'Telescope Onoff _____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Main_Telescope, card.Out(CardIo.TOutRole.TelescopeOnOff), My.Resources.ico_scope_On, My.Resources.ico_scope_Off)

                'Camera Onoff_____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Main_CCD, card.Out(CardIo.TOutRole.CCDOnOff), My.Resources.ico_CCD_On, My.Resources.ico_CCD_Off)

                'Box heater_____________________________________________________________________________________________________________________
                Set_Ico_Image(ico_Main_Box_Heater, card.Out(CardIo.TOutRole.Heater_Main_InBox), My.Resources.ico_Box_On, My.Resources.ico_Box_Off)
                Set_Ico_Image(ico_Slave_Box_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_InBox), My.Resources.ico_Box_On, My.Resources.ico_Box_Off)

                'Motor heater_____________________________________________________________________________________________________________________
                Set_Ico_Image(ico_Main_Motor_Heater, card.Out(CardIo.TOutRole.Heater_Main_Motor), My.Resources.ico_Motor_On, My.Resources.ico_Motor_Off)
                Set_Ico_Image(ico_Slave_Motor_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_Motor), My.Resources.ico_Motor_On, My.Resources.ico_Motor_Off)

                'PWMs_____________________________________________________________________________________________________________________
                Set_Ico_Image(ico_Main_Pwm1, card.Out(CardIo.TOutRole.Heater_PWM_1_Main), My.Resources.ico_Pwm1_On, My.Resources.ico_Pwm1_Off)
                Set_Ico_Image(ico_Main_Pwm2, card.Out(CardIo.TOutRole.Heater_PWM_2_Main), My.Resources.ico_Pwm2_On, My.Resources.ico_Pwm2_Off)

                Set_Ico_Image(ico_Slave_Pwm1, card.Out(CardIo.TOutRole.Heater_PWM_1_Slave), My.Resources.ico_Pwm1_On, My.Resources.ico_Pwm1_Off)
                Set_Ico_Image(ico_Slave_Pwm2, card.Out(CardIo.TOutRole.Heater_PWM_2_Slave), My.Resources.ico_Pwm2_On, My.Resources.ico_Pwm2_Off)

                ' When shutter 2 is active, the light and fan outputs drive shutter 2 open and
                ' close. Their icons switch to match, as do the relay captions set in
                ' set_interface_labels_For_Roll_Off_Roof.
                If Shutter_is_Active(2, False) Then
                    'Slave Light_____________________________________________________________________________________________________________________
                    Set_Ico_Image(Ico_Slave_Light, card.Out(CardIo.TOutRole.LightOnOff), My.Resources.ico_S2_Open_On, My.Resources.ico_S2_Open_Off)

                    'Slave Fan_____________________________________________________________________________________________________________________
                    Set_Ico_Image(Ico_Slave_Fan, card.Out(CardIo.TOutRole.FanOnOff), My.Resources.ico_S2_Close_On, My.Resources.ico_S2_Close_Off)
                Else
                    'Light_____________________________________________________________________________________________________________________
                    Set_Ico_Image(Ico_Slave_Light, card.Out(CardIo.TOutRole.LightOnOff), My.Resources.ico_Light_On, My.Resources.ico_Light_Off)
                    'Fan_____________________________________________________________________________________________________________________
                    Set_Ico_Image(Ico_Slave_Fan, card.Out(CardIo.TOutRole.FanOnOff), My.Resources.ico_Fan_On, My.Resources.ico_Fan_Off)
                End If
            End If
        End If
        ' On a clamshell the reset, light and fan outputs stand for shutters 1, 2 and 3. The
        ' main-side icons are not updated for this type.
        If DomeType = Class_Dome_Types.TDomeTypes.MiveVia_Clamshell_3M Then
            'Reset S1_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Reset, card.Out(CardIo.TOutRole.Power_Reset_Shutter), My.Resources.ico_S1_On, My.Resources.ico_S1_Off)
            'Slave Light_____________________________________________________________________________________________________________________
            Set_Ico_Image(Ico_Slave_Light, card.Out(CardIo.TOutRole.LightOnOff), My.Resources.ico_S2_On, My.Resources.ico_S2_Off)
            'Slave Fan_____________________________________________________________________________________________________________________
            Set_Ico_Image(Ico_Slave_Fan, card.Out(CardIo.TOutRole.FanOnOff), My.Resources.ico_S3_On, My.Resources.ico_S3_Off)
            'Shutter Heater_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Box_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_InBox), My.Resources.ico_Box_On, My.Resources.ico_Box_Off)
            'Shutter Heater_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Motor_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_Motor), My.Resources.ico_Motor_On, My.Resources.ico_Motor_Off)
            'PWMs_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Pwm1, card.Out(CardIo.TOutRole.Heater_PWM_1_Slave), My.Resources.ico_Pwm1_On, My.Resources.ico_Pwm1_Off)
            Set_Ico_Image(ico_Slave_Pwm2, card.Out(CardIo.TOutRole.Heater_PWM_2_Slave), My.Resources.ico_Pwm2_On, My.Resources.ico_Pwm2_Off)
        End If

        ' Roll-off roofs reuse the slave-side icons and apply the same shutter 2 swap of light and
        ' fan as the rotating dome branch.
        If DomeType = Class_Dome_Types.TDomeTypes.MiveVia_RollOff_Roof Then
            'Reset S1_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Reset, card.Out(CardIo.TOutRole.Power_Reset_Shutter), My.Resources.ico_Reset_On, My.Resources.ico_Reset_Off)
            'Shutter Heater_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Box_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_InBox), My.Resources.ico_Box_On, My.Resources.ico_Box_Off)
            'Shutter Heater_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Motor_Heater, card.Out(CardIo.TOutRole.Heater_Shutter_Motor), My.Resources.ico_Motor_On, My.Resources.ico_Motor_Off)
            'PWMs_____________________________________________________________________________________________________________________
            Set_Ico_Image(ico_Slave_Pwm1, card.Out(CardIo.TOutRole.Heater_PWM_1_Slave), My.Resources.ico_Pwm1_On, My.Resources.ico_Pwm1_Off)
            Set_Ico_Image(ico_Slave_Pwm2, card.Out(CardIo.TOutRole.Heater_PWM_2_Slave), My.Resources.ico_Pwm2_On, My.Resources.ico_Pwm2_Off)

            If Shutter_is_Active(2, False) Then
                'Slave Light_____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Slave_Light, card.Out(CardIo.TOutRole.LightOnOff), My.Resources.ico_S2_Open_On, My.Resources.ico_S2_Open_Off)
                'Slave Fan_____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Slave_Fan, card.Out(CardIo.TOutRole.FanOnOff), My.Resources.ico_S2_Close_On, My.Resources.ico_S2_Close_Off)
            Else
                'Light_____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Slave_Light, card.Out(CardIo.TOutRole.LightOnOff), My.Resources.ico_Light_On, My.Resources.ico_Light_Off)
                'Fan_____________________________________________________________________________________________________________________
                Set_Ico_Image(Ico_Slave_Fan, card.Out(CardIo.TOutRole.FanOnOff), My.Resources.ico_Fan_On, My.Resources.ico_Fan_Off)
            End If
        End If

        ' The checkbox is set from the stored setting on every pass, so it always mirrors that
        ' setting.
        CheckBox_Map_Standard.Checked = My.Settings.Def_MapPoint_UseMapPoint

        ' All four pictures are redrawn on every refresh, after the state fields above have
        ' been updated.
        ' The pictures shown so far are released once the new ones have replaced them.
        Dim old_images() As Image = {image_radar, image_DomeImage, image_ShutterLink, image_SkyCondition, image_SkyCondition_Small}
        ' The dome-state fields written above are already current when the pictures are drawn from
        ' them.
        image_radar = Draw_Dome_Radar(PictureBox_Radar)
        image_DomeImage = Draw_Dome_State(PictureBox_DomeImage)
        image_ShutterLink = Draw_Shutter_Link(PictureBox_ShutterLink)
        image_SkyCondition = Draw_SkyCondition(PictureBox_SkyCondition)
        image_SkyCondition_Small = Draw_SkyCondition(PictureBox_SkyCondition_Small)
        ' The Nothing check covers the first pass, before any picture has been drawn.
        For Each old_image As Image In old_images
            If old_image IsNot Nothing Then old_image.Dispose()
        Next

        ' The watchdog runs last, after every display step of this pass.
        Shutter_Link_WathDog()
    End Sub
    ''' <summary>
    ''' Only Checked and Unchecked change the picture; an Indeterminate state leaves the current
    ''' background image in place. The bitmaps passed in are shared resources and are not disposed
    ''' here.
    ''' </summary>
    Private Sub Set_Ico_Image(ico As PictureBox, state As CheckState, bitmap_On As Bitmap, bitmap_off As Bitmap)
        Select Case state
            Case CheckState.Checked
                ico.BackgroundImage = bitmap_On
            Case CheckState.Unchecked
                ico.BackgroundImage = bitmap_off
        End Select
    End Sub
    ''' <summary>
    ''' Grid rows are reused by position. cpt counts enabled thermometers; a row is added when the
    ''' grid has exactly cpt rows, otherwise row cpt is overwritten. Leftover rows are then removed.
    ''' For example, 5 existing rows with 3 enabled thermometers overwrites rows 0 to 2 and removes
    ''' rows 3 and 4.
    ''' </summary>
    Public Sub Display_InternalSensors()
        Dim field_01 As String = ""
        Dim field_02 As String = ""
        Dim field_03 As String = ""
        Dim cpt As Integer = 0

        ' The flag is raised for the duration of the grid update and the sensor log, and is
        ' lowered after InternalSensor_Log.
        m_Read_Sensor_In_Progres = True

        ' While the thermometers are being read, the grid update and the sensor log are skipped
        ' for this pass.
        If th.ReadData_InProgress Then
            Exit Sub
        End If

        If th.ReadData_InProgress = False Then
            For Each thermometer As Class_Thermometers.Class_Thrmometer In th.thermometers
                If thermometer.Enabled Then
                    field_01 = thermometer.Name.ToString
                    field_02 = thermometer.Value_With_Offset.ToString
                    field_03 = thermometer.Unit
                    Dim graph As Boolean = thermometer.Graph
                    ' The Boolean graph flag is converted to the text "True" or "False" when it is
                    ' stored in the string array.
                    Dim row_to_be_added() As String = {field_01, field_02, field_03, graph}

                    If DataGridView_Sensors.Rows.Count = cpt Then
                        DataGridView_Sensors.Rows.Add(row_to_be_added)
                    Else
                        DataGridView_Sensors.Rows.Item(cpt).SetValues(row_to_be_added)
                    End If
                    cpt += 1
                End If
            Next
            ' Removing at index cpt each time drops the trailing rows one by one until the grid
            ' has exactly one row per enabled thermometer.
            While DataGridView_Sensors.Rows.Count > cpt
                DataGridView_Sensors.Rows.RemoveAt(cpt)
            End While
        End If
        ' Logging runs after the grid is updated, so the log matches what the grid shows.
        InternalSensor_Log()
        m_Read_Sensor_In_Progres = False

    End Sub

    ''' <summary>
    ''' Shutter panel visibility is applied for every card type first, then the layout for the card
    ''' type. A missing card or an unlisted card type gets only the panel visibility.
    ''' </summary>
    Public Sub Set_Interface()

        Disable_Shutters_Panels()
        If Not card Is Nothing Then
            Select Case card.CardType
                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                    set_interface_for_Dome()

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                    set_interface_for_Roll_Off_Roof()

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                    set_interface_for_Clamshell()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each of shutters 1 to 3 shows its command group, sensor group and degree label only when
    ''' Shutter_is_Active reports that shutter active.
    ''' </summary>
    Private Sub Disable_Shutters_Panels()
        GroupBox_Shutter_1.Visible = Shutter_is_Active(1, False)
        GroupBox_Shutter_2.Visible = Shutter_is_Active(2, False)
        GroupBox_Shutter_3.Visible = Shutter_is_Active(3, False)

        GroupBox_Shutter_1_Sensors.Visible = Shutter_is_Active(1, False)
        GroupBox_Shutter_2_Sensors.Visible = Shutter_is_Active(2, False)
        GroupBox_Shutter_3_Sensors.Visible = Shutter_is_Active(3, False)

        If Shutter_is_Active(1, False) Then
            Label_Shutter_1_Position_In_Degree.Visible = True
        Else
            Label_Shutter_1_Position_In_Degree.Visible = False
        End If

        If Shutter_is_Active(2, False) Then
            Label_Shutter_2_Position_In_Degree.Visible = True
        Else
            Label_Shutter_2_Position_In_Degree.Visible = False
        End If

        If Shutter_is_Active(3, False) Then
            Label_Shutter_3_Position_In_Degree.Visible = True
        Else
            Label_Shutter_3_Position_In_Degree.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' Rotation, GoTo, sync and mapping controls are disabled or hidden, together with their
    ''' input-programming buttons; nothing in this method re-enables them.
    ''' </summary>
    Private Sub Disable_Dome_Controll_Buttons()
        Button_ENC_GoTo.Enabled = False
        Button_DomeMap.Enabled = False
        ButtonCCW.Enabled = False
        ButtonCW.Enabled = False
        ButtonGoTo.Enabled = False
        ButtonGoTo.Enabled = False
        ButtonSyncScope.Enabled = False
        ButtonWindSync.Enabled = False
        ButtonSkyTrack.Enabled = False
        CurrentDomeGoToPosition.Enabled = False
        GoTo_Encoder_Value.Enabled = False

        CheckBox_Map_Standard.Visible = False
        Oposite_Position.Visible = False
        Label_MapPointStatus.Visible = False
        LabelDomeGoToPosition.Visible = False
        LabelDomeGoToInfo.Visible = False

        Input_Program_Button_Telescope_Sync.Enabled = False
        Input_Program_Button_Wind_Sync.Enabled = False
        Input_Program_Button_Track_Sky.Enabled = False

    End Sub
    ''' <summary>
    ''' Adapts captions for a roll-off roof. When shutter 2 is active, the light and fan relays
    ''' become shutter 2 open and close and are disabled like the shutter 1 relays. This matches the
    ''' icon swap in _DomeStateDisplay.
    ''' </summary>
    Private Sub set_interface_labels_For_Roll_Off_Roof()
        Label_DomeRadar.Text = "Obs. Radar"
        Label_AtHome.Enabled = False
        Label_AtPark.Enabled = False
        Relay_Shutter_1_Open.Enabled = False
        Relay_Shutter_1_Close.Enabled = False

        If Shutter_is_Active(2, False) Then
            Relay_Light.Enabled = False
            Relay_Fan.Enabled = False
        End If

        Relay_Shutter_1_Close.Text = "Shutter 1 Close"
        Relay_Shutter_1_Open.Text = "Shutter 1 Open"
        If Shutter_is_Active(2, False) Then
            Relay_Light.Text = "Shutter 2 Open"
            Relay_Fan.Text = "Shutter 2 Close"
        End If
        GroupBox_Dome_State.Text = "Observatory info"
        GroupBox_Dome_Position.Text = "Shutters position"
        GroupBox_Dome_Command.Text = "RollOffRoof commands"
        GroupBox_Dome_Action.Text = "Card action"
        GroupBox_Sync.Visible = False
        GroupBox_Relays_Shutter.Text = "Relays"
        Label3.Text = "RollOf Action"
        Label2.Visible = False
        DomeMoveDirection.Visible = False
        ' The open and close sequence labels are shown when a second or third shutter is active;
        ' this method never hides them.
        If Shutter_is_Active(2, False) Or Shutter_is_Active(3, False) Then
            Label_Close_Sequence.Visible = True
            Label_Open_Sequence.Visible = True

        End If
    End Sub


End Class
