' Turns one scripted or user command, with up to two text parameters, into dome, shutter, relay,
' telescope or script actions on the shared card and the telescope command queue. The entry
' function logs the command and handles card connect and disconnect first. It refuses every other
' command when no card is present. For manual rotations and GoTo commands it sets the target
' azimuth, then Dome_Rotate_Out_Off_Limits checks that target against the card's ranges, and can
' turn the command into Dome_Do_Nothing and stop the dome. Pending driver error codes are then
' acted on, the command is dispatched through one Select Case, and DomeActionOld records it.
Option Strict On
Option Explicit On
Imports System.Math
Imports ASCOM.Utilities
Imports ASCOM.DriverAccess
Imports ASCOM.DeviceInterface
Imports ArduinoLibrary


Partial Module Dome_TopLevel_Command

    'Temporary values used by the processing of the messages

    Public Function _Top_DomeCommand_With_Parameters(ByVal Command As Action_Command, ByVal param1 As String, ByVal param2 As String, ByVal ScriptName As String) As String

        ' The result stays "OK" unless an early exit or Case Else replaces it, so a command
        ' blocked by the limit check still returns "OK".
        _Top_DomeCommand_With_Parameters = "OK"
        ' DomeAction is set before the early returns, so connect, disconnect and no-card calls
        ' still update it, but they exit before DomeActionOld is copied at the end.
        DomeAction = Command
        ' Every call is logged with the current encoder count and the script name before any
        ' validation, unknown commands included.
        log.AddToLog(Command, DomeAzCounter, ScriptName)
        log.Debug_On_Console(Action_Command_To_Txt(Command, param1, param2) & ScriptName)

        ' Connect comes first because it is the only command that can run without a card; param1
        ' is read as a Boolean and the card type comes from settings.
        If Command = Action_Command.Dome_Card_Connect Then
            Dome_Card_Connect_Top(CBool(param1), Get_Card_Type_From_Settings_Top())
            Return "Card is Connected"
        End If

        ' Without a card, every command other than Connect ends here with "Card is Nothing" and
        ' nothing is dispatched.
        If card Is Nothing Then
            Command = Action_Command.Dome_Do_Nothing
            Return "Card is Nothing"
        End If

        ' Disconnect exits here, always passing False, and never reaches the limit check or the
        ' Select.
        If Command = Action_Command.Dome_Card_Disconnect Then
            Dome_Card_Disconnect_Top(False)
            Return "Card is Disconnected"
        End If

        DomeAction = Command
        ' A GoTo is checked against the target it carries, not the one left by an earlier command.
        If Command = Action_Command.Dome_GoToAzPosition Then DomeGoToAz = Mod360(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator))
        ' An encoder GoTo parses param1, rounds it to an integer count with CInt (1234.6 becomes
        ' 1235) and converts it to an azimuth with GetDomeAzPosition, so the limit check compares
        ' azimuths for both GoTo forms.
        If Command = Action_Command.Dome_GoToEncoderValue Then DomeGoToAz = GetDomeAzPosition(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))
        ' Command is passed ByRef; when the target fails the range checks it comes back as
        ' Dome_Do_Nothing, so the Select runs the empty case and nothing moves.
        Dome_Rotate_Out_Off_Limits(Command, ScriptName)

        'Return code management
        If DriverError.ErrorNum = 1000 Then 'Security limit reached. Stop the dome
            ' This runs after the limit check, so an ErrorNum of 1000 stops the dome before the
            ' requested command is dispatched; clearing it keeps the next call from stopping again
            ' for the same code.
            Ascom_Dome_Stop_Top(ScriptName)
            DriverError.ErrorNum = 0
        End If
        If Not card Is Nothing Then
            ' Error 5503 closes the shutter only while weather protection is checked on the card;
            ' with it unchecked the code stays in ErrorNum.
            If card.WeatherProtect = CheckState.Checked And DriverError.ErrorNum = 5503 Then 'Security limit reached. Stop the dome
                Ascom_Shutter_Close_Top(ScriptName)
                DriverError.ErrorNum = 0
            End If
        End If

        ' One branch runs per call, and card is non-null here because of the earlier exit.
        Select Case Command

            ' Reached when the limit check blocked a rotation or GoTo, or when the caller sent
            ' this command directly.
            Case Action_Command.Dome_Do_Nothing

            Case Action_Command.Dome_Card_Reconnect
                Dome_Card_Reconnect_Top(CBool(param1))

            Case Action_Command.Dome_Card_Connect
                Dome_Card_Connect_Top(CBool(param1), Get_Card_Type_From_Settings_Top())

            Case Action_Command.Dome_Card_Disconnect
                Dome_Card_Disconnect_Top(CBool(param1))

            Case Action_Command.Dome_Card_Was_Reseted
                Card_Was_Reset(ScriptName)

            Case Action_Command.Dome_SyncWithScope_On
                ' These cases only set CheckState flags on the card and start no movement here.
                card.ScopeSync = CheckState.Checked
            Case Action_Command.Dome_SyncWithScope_Off
                card.ScopeSync = CheckState.Unchecked
            Case Action_Command.Dome_Weather_Protect_On
                card.WeatherProtect = CheckState.Checked
            Case Action_Command.Dome_Weather_Protect_Off
                card.WeatherProtect = CheckState.Unchecked
            Case Action_Command.Dome_SyncWithWind_On
                card.WindSync = CheckState.Checked
            Case Action_Command.Dome_SyncWithWind_Off
                card.WindSync = CheckState.Unchecked

            Case Action_Command.Dome_SyncWithSky_On
                card.TrackSky = CheckState.Checked
            Case Action_Command.Dome_SyncWithSky_Off
                card.TrackSky = CheckState.Unchecked

                'Dome and Scope Operations

            Case Action_Command.Dome_Stop
                Ascom_Dome_Stop_Top(ScriptName)

            Case Action_Command.Dome_Rotate_CCW
                myDome_Rotate_CCW_Top(ScriptName)

            Case Action_Command.Dome_Rotate_CW
                myDome_Rotate_CW_Top(ScriptName)

            Case Action_Command.Dome_GoToAzPosition
                ' param1 is parsed again and passed on as given; the Mod360 value stored earlier
                ' is what the limit check tested.
                myDome_GoTo_Top(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Dome_GoToEncoderValue
                ' The encoder value goes on as a Double, not as the rounded integer used for the
                ' limit check.
                myDome_GoTo_Encoder_Value_Top(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Dome_FindHome
                myDome_FindHome_Top(ScriptName)

            Case Action_Command.Dome_GoToHomePosition
                myDome_GoTo_Home_Top(ScriptName)

            Case Action_Command.Dome_GoToParkPosition
                myDome_Park_Top(ScriptName)

            Case Action_Command.Dome_Derotate
                myDome_Derotate_Top(ScriptName)

            Case Action_Command.Dome_Calibrate_Encoder
                myDome_Calibrate_Top(ScriptName)

            Case Action_Command.Dome_Calibrate_Motor_Inertia
                card.Calibrate_Dome_Inertia_Top(ScriptName)

            Case Action_Command.Dome_Pause
                MyDome_Pause_Top(CLng(param1), ScriptName)

            ' Shutter commands pass the shutter number, 1 to 3, as the first argument; the Ascom
            ' variants take no number.
            Case Action_Command.Shutter_1_Close
                myDomeShutter_Close_Top(1, ScriptName)
            Case Action_Command.Shutter_1_Open
                myDomeShutter_Open_Top(1, ScriptName)
            Case Action_Command.Shutter_1_Stop
                myDomeShutter_Stop_Top(1, ScriptName)

            Case Action_Command.Shutter_2_Close
                myDomeShutter_Close_Top(2, ScriptName)
            Case Action_Command.Shutter_2_Open
                myDomeShutter_Open_Top(2, ScriptName)
            Case Action_Command.Shutter_2_Stop
                myDomeShutter_Stop_Top(2, ScriptName)

            Case Action_Command.Shutter_3_Close
                myDomeShutter_Close_Top(3, ScriptName)
            Case Action_Command.Shutter_3_Open
                myDomeShutter_Open_Top(3, ScriptName)
            Case Action_Command.Shutter_3_Stop
                myDomeShutter_Stop_Top(3, ScriptName)

            Case Action_Command.Shutter_Ascom_Close
                Ascom_Shutter_Close_Top(ScriptName)
            Case Action_Command.Shutter_Ascom_Open
                Ascom_Shutter_Open_Top(ScriptName)
            Case Action_Command.Shutter_Ascom_Stop
                Ascom_Shutter_Stop_Top(ScriptName)

            Case Action_Command.Dome_Ascom_Slaved
                ' Slaving through ASCOM sets the same ScopeSync flag as Dome_SyncWithScope_On.
                card.ScopeSync = CheckState.Checked

            Case Action_Command.Shutter_1_GoToAlt
                myDomeShutter_GoTo_Angle_Top(1, CDbl(param1), ScriptName)

            Case Action_Command.Shutter_2_GoToAlt
                myDomeShutter_GoTo_Angle_Top(2, CDbl(param1), ScriptName)

            Case Action_Command.Shutter_3_GoToAlt
                myDomeShutter_GoTo_Angle_Top(3, CDbl(param1), ScriptName)

                'Scripting

            Case Action_Command.Execute_Script
                ' Script and batch names are taken from param1 and param2 as text.
                ExecuteScript(param1)

            Case Action_Command.Execute_Batch
                ExecuteBatch(param1, param2)

            Case Action_Command.Relay_On_Off
                Dim relay As CardIo.TOutRole

                ' param1 names the relay and is mapped to an output role; param2 is passed through
                ' as text for its state.
                relay = Relay_Name_To_Relay(param1)
                Relay_On_Off_ForScriptOperations(relay, param2, ScriptName)

                'Scope Operations
            Case Action_Command.Scope_Connect
                ' Telescope commands are added to a queue; for connect, disconnect, park, unpark
                ' and home the last numeric argument comes from param1, while SetRates and both
                ' GoTo cases pass a fixed 60.
                Telescope_Action_List_Add_Command(Telescope_Cmd.Connect, 0.0, 0.0, 0.0, 0.0, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Scope_Disconnect
                Telescope_Action_List_Add_Command(Telescope_Cmd.Disconnect, 0.0, 0.0, 0.0, 0.0, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Scope_Park
                Telescope_Action_List_Add_Command(Telescope_Cmd.Park, 0.0, 0.0, 0.0, 0.0, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Scope_UnPark
                Telescope_Action_List_Add_Command(Telescope_Cmd.Unpark, 0.0, 0.0, 0.0, 0.0, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Scope_Home
                Telescope_Action_List_Add_Command(Telescope_Cmd.Home, 0.0, 0.0, 0.0, 0.0, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), ScriptName)

            Case Action_Command.Scope_SetRates
                ' SetRates fills the first two numeric slots from param1 and param2, parsed with
                ' the configured separators.
                Telescope_Action_List_Add_Command(Telescope_Cmd.SetRates, My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator), My_CDbl(param2, temp_DecimalSeparator, temp_GroupSeparator), 0.0, 0.0, 60, ScriptName)

            Case Action_Command.Scope_Wait_For_Operation_Finish
                ' The wait commands parse param1 with the configured separators and round it with
                ' CInt, so 2.5 gives 2 and 3.5 gives 4.
                Global_Telescope_Wait_For_Operations_Finish(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_AtPark
                Global_Telescope_Wait_For_Park(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_UnPark
                Global_Telescope_Wait_For_UnPark(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_Start_Sleving
                Global_Telescope_Wait_For_Start_Slewing(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_Stop_Sleving
                Global_Telescope_Wait_For_Stop_Slewing(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_Connect
                Global_Telescope_Wait_For_Connect(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_Wait_For_DisConnect
                Global_Telescope_Wait_For_disConnect(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)))

            Case Action_Command.Scope_GoToAltAz
                ' Alt/Az targets are kept in the globals and sent in the third and fourth numeric
                ' slots, while Ra/Dec below uses the first and second.
                Global_Telescope_GoTo_Alt = My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)
                Global_Telescope_GoTo_Az = My_CDbl(param2, temp_DecimalSeparator, temp_GroupSeparator)
                Telescope_Action_List_Add_Command(Telescope_Cmd.GoToAltAz, 0.0, 0.0, Global_Telescope_GoTo_Alt, Global_Telescope_GoTo_Az, 60, ScriptName)

            Case Action_Command.Scope_GoToRaDec
                Global_Telescope_GoTo_Ra = My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator)
                Global_Telescope_GoTo_Dec = My_CDbl(param2, temp_DecimalSeparator, temp_GroupSeparator)
                Telescope_Action_List_Add_Command(Telescope_Cmd.GoToRaDec, Global_Telescope_GoTo_Ra, Global_Telescope_GoTo_Dec, 0.0, 0.0, 60, ScriptName)

            Case Action_Command.Relay_DomeRotate_CW_Off
                ' The rotate relay commands are not among those Dome_Rotate_Out_Off_Limits checks,
                ' so they switch the direction outputs without a range test.
                card.DomeRotateCW = CheckState.Unchecked
            Case Action_Command.Relay_DomeRotate_CW_On
                card.DomeRotateCW = CheckState.Checked

            Case Action_Command.Relay_DomeRotate_CCW_Off
                card.DomeRotateCCW = CheckState.Unchecked
            Case Action_Command.Relay_DomeRotate_CCW_On
                card.DomeRotateCCW = CheckState.Checked

            Case Action_Command.Relay_CCD_Off
                card.CCDOnOff = CheckState.Unchecked
            Case Action_Command.Relay_CCD_On
                card.CCDOnOff = CheckState.Checked

            Case Action_Command.Relay_Fan_Off
                card.FanOnOff = CheckState.Unchecked
            Case Action_Command.Relay_Fan_On
                card.FanOnOff = CheckState.Checked

            Case Action_Command.Relay_Telescope_Off
                card.TelescopeOnOff = CheckState.Unchecked
            Case Action_Command.Relay_Telescope_On
                card.TelescopeOnOff = CheckState.Checked

            Case Action_Command.Relay_Light_Off
                card.LightOnOff = CheckState.Unchecked
            Case Action_Command.Relay_Light_On
                card.LightOnOff = CheckState.Checked


            Case Action_Command.Relay_Power_Reset_Main_Off
                ' Each output is addressed by board role: main power reset, main heaters and main
                ' PWM go to the Main board, and shutter-side outputs go to the Rotary board.
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Power_Reset_Main, CheckState.Unchecked)
            Case Action_Command.Relay_Power_Reset_Main_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Power_Reset_Main, CheckState.Checked)

            Case Action_Command.Relay_Power_Reset_Shutter_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Power_Reset_Shutter, CheckState.Unchecked)
            Case Action_Command.Relay_Power_Reset_Shutter_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Power_Reset_Shutter, CheckState.Checked)

            Case Action_Command.Relay_Heater_Main_Box_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_Main_InBox, CheckState.Unchecked)
            Case Action_Command.Relay_Heater_Main_Box_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_Main_InBox, CheckState.Checked)


            Case Action_Command.Relay_Heater_Main_Motor_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_Main_Motor, CheckState.Unchecked)
            Case Action_Command.Relay_Heater_Main_Motor_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_Main_Motor, CheckState.Checked)

            Case Action_Command.Relay_Main_PWM1_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_PWM_1_Main, CheckState.Unchecked)
            Case Action_Command.Relay_Main_PWM1_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_PWM_1_Main, CheckState.Checked)

            Case Action_Command.Relay_Main_PWM2_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_PWM_2_Main, CheckState.Unchecked)
            Case Action_Command.Relay_Main_PWM2_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Main, CardIo.TOutRole.Heater_PWM_2_Main, CheckState.Checked)


            Case Action_Command.Relay_Heater_Shutter_Box_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_Shutter_InBox, CheckState.Unchecked)
            Case Action_Command.Relay_Heater_Shutter_Box_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_Shutter_InBox, CheckState.Checked)

            Case Action_Command.Relay_Heater_Shutter_Motor_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_Shutter_Motor, CheckState.Unchecked)
            Case Action_Command.Relay_Heater_Shutter_Motor_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_Shutter_Motor, CheckState.Checked)

            Case Action_Command.Relay_Shutter_PWM1_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_PWM_1_Slave, CheckState.Unchecked)
            Case Action_Command.Relay_Shutter_PWM1_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_PWM_1_Slave, CheckState.Checked)

            Case Action_Command.Relay_Shutter_PWM2_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_PWM_2_Slave, CheckState.Unchecked)
            Case Action_Command.Relay_Shutter_PWM2_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Heater_PWM_2_Slave, CheckState.Checked)


            ' Shutter 1 is the only shutter with direct open and close relay commands.
            Case Action_Command.Relay_Shutter_1_Close_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Close, CheckState.Unchecked)
            Case Action_Command.Relay_Shutter_1_Close_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Close, CheckState.Checked)

            Case Action_Command.Relay_Shutter_1_Open_Off
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Open, CheckState.Unchecked)
            Case Action_Command.Relay_Shutter_1_Open_On
                card.setStateOutDigitalChannel(CardIo.TBoardRole.Rotary, CardIo.TOutRole.Shutter_1_Open, CheckState.Checked)

            Case Action_Command.Message
                ' param1 and param2 are passed on unchanged, with a fixed window title.
                My_Message_Window(param1, param2, "Script Message")

            Case Action_Command.Config_Form_Open
                Setup_Dialog_Open()

            Case Action_Command.Config_Form_Close
                Setup_Dialog_Close()

            Case Action_Command.Dome_Ascom_Abort_Slew
                Ascom_Dome_Stop_Top(ScriptName)
            ' Accepted with no action so that it does not fall into Case Else and return "Unknown
            ' Command".
            Case Action_Command.Info_Program_End

            Case Action_Command.Wait_For_Dome_Stop
                Wait_For_Dome_Stop(ScriptName)
            Case Action_Command.Wait_For_Shutter_Link
                Wait_For_Shutter_Link(ScriptName)
            Case Action_Command.Wait_Miliseconds
                ' Wait_Miliseconds converts param1 with CInt directly, while Wait_Seconds parses
                ' with the configured separators and multiplies by 1000, so "2.5" seconds gives
                ' 2500.
                Pause_Soft(CInt(param1))
            Case Action_Command.Wait_Seconds
                Pause_Soft(CInt(My_CDbl(param1, temp_DecimalSeparator, temp_GroupSeparator) * 1000))

                'PWM control
            Case Action_Command.Relay_Main_PWM1_Set
                ' PWM set commands send switchOnRelay with channel argument 5 for PWM1 and 6 for
                ' PWM2 to the Main or Rotary board, with param1 passed as text.
                card.Arduino_Command(CardIo.TBoardRole.Main, Arduino.Commands.switchOnRelay, CStr(5), param1, "", "", "", "", "")
            Case Action_Command.Relay_Main_PWM2_Set
                card.Arduino_Command(CardIo.TBoardRole.Main, Arduino.Commands.switchOnRelay, CStr(6), param1, "", "", "", "", "")
            Case Action_Command.Relay_Shutter_PWM1_Set
                card.Arduino_Command(CardIo.TBoardRole.Rotary, Arduino.Commands.switchOnRelay, CStr(5), param1, "", "", "", "", "")
            Case Action_Command.Relay_Shutter_PWM2_Set
                card.Arduino_Command(CardIo.TBoardRole.Rotary, Arduino.Commands.switchOnRelay, CStr(6), param1, "", "", "", "", "")

            Case Else
                ' Unmatched commands still reach the DomeActionOld update below.
                _Top_DomeCommand_With_Parameters = "Unknown Command"
        End Select

        ' DomeActionOld gets the command as received, even when the limit check turned it into
        ' Dome_Do_Nothing, because DomeAction was set before that check.
        DomeActionOld = DomeAction

    End Function

    ''' <summary>
    ''' Acts only when a card is present and Command is one of the four movement commands; any other
    ''' command is left as it is and no stop is issued.
    ''' </summary>
    Private Sub Dome_Rotate_Out_Off_Limits(ByRef Command As Action_Command, ScriptName As String)

        'stop dome it must not go out of limits
        If Not card Is Nothing Then
            ' Command names the action to check. The command loop also calls this for a rotation
            ' the card reports, while DomeAction holds another action.
            If Command = Action_Command.Dome_Rotate_CCW Or Command = Action_Command.Dome_Rotate_CW Or Command = Action_Command.Dome_GoToAzPosition Or Command = Action_Command.Dome_GoToEncoderValue Then
                ' The current azimuth is read from the card on every check, so the one-degree
                ' manual target follows the dome's position at call time.
                DomeAz = card.DomeAz()
                ' Manual rotation targets one degree past the current azimuth in the direction
                ' of travel, with no wrap. For example, 0.5 CCW gives -0.5 and 359.5 CW gives
                ' 360.5. For the GoTo commands DomeGoToAz holds the target the dispatch set from
                ' the command.
                If Command = Action_Command.Dome_Rotate_CCW Then DomeGoToAz = DomeAz - 1
                If Command = Action_Command.Dome_Rotate_CW Then DomeGoToAz = DomeAz + 1
                ' Direction is set here only for manual rotation. For the GoTo commands the range
                ' check below sets it to the way it takes to the target.
                Select Case Command
                    Case Action_Command.Dome_Rotate_CCW
                        Direction = CardIo.TDomeState.DomeRotateCCW
                    Case Action_Command.Dome_Rotate_CW
                        Direction = CardIo.TDomeState.DomeRotateCW
                End Select

                ' Both checks get the same current azimuth, target and direction, and a target
                ' that passes either check is allowed.
                Dome_GoToAz_Is_In_Range = card.GoToAz_In_Range(DomeAz, DomeGoToAz, Direction)

                Dome_GoToAz_Is_In_DerotateAngle = card.Derotate_Angle_In_Range(DomeAz, DomeGoToAz, Direction)

                ' Only a target outside both ranges cancels the command, which goes back to the
                ' caller as Dome_Do_Nothing, and a stop is issued.
                If Dome_GoToAz_Is_In_Range = False And Dome_GoToAz_Is_In_DerotateAngle = False Then
                    Command = Action_Command.Dome_Do_Nothing
                    Ascom_Dome_Stop_Top(ScriptName)
                End If
            End If
        End If
    End Sub

End Module
