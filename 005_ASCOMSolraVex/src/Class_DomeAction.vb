' Defines the commands a dome controller can queue, a record that pairs a command with two string
' parameters and script text, and a public list that collects those records in the order they are
' added. Adding a command appends a record and, for every command except Dome_Do_Nothing, sends a
' readable label to Dome_TopLevel_Command's log. A shared function builds that label from the enum
' member's name. For a few commands the label also reads target, calibration and mode state from
' Dome_TopLevel_Command, so the text reflects that state at the moment the label is built.
Option Explicit On

Imports System
Imports System.Timers
Imports ASCOM.DeviceInterface

Public Class Class_DomeAction

    ''' <summary>
    ''' Members are numbered from 0 upward in declaration order, so inserting a member anywhere but
    ''' the end changes the numeric value of every member after it.
    ''' </summary>
    Enum Action_Command
        '########################################################################
        Dome_Do_Nothing = 0
        Dome_Stop
        Dome_Rotate_CW
        Dome_Rotate_CCW
        Dome_GoToAzPosition
        Dome_GoToEncoderValue
        Dome_GoToHomePosition
        Dome_FindHome
        Dome_GoToParkPosition
        Dome_Derotate
        Dome_Pause
        Dome_Calibrate_Motor_Inertia
        Dome_Calibrate_Encoder
        Dome_SyncWithScope_On
        Dome_SyncWithScope_Off
        Dome_Weather_Protect_On
        Dome_Weather_Protect_Off
        Dome_SyncWithSky_On
        Dome_SyncWithSky_Off
        Dome_SyncWithWind_On
        Dome_SyncWithWind_Off
        Dome_Card_Connect
        Dome_Card_Disconnect
        Dome_Card_Reconnect
        Dome_Card_Was_Reseted
        Dome_OnStandBy_On
        Dome_OnStandBy_Off
        Dome_Ascom_SlewTo
        Dome_Ascom_SyncTo
        Dome_Ascom_Slaved
        Dome_Ascom_Abort_Slew
        '########################################################################
        Shutter_Ascom_Open
        Shutter_Ascom_Close
        Shutter_Ascom_Stop
        Shutter_1_Open
        Shutter_1_Close
        Shutter_1_Stop
        Shutter_1_GoToAlt
        Shutter_2_Open
        Shutter_2_Close
        Shutter_2_Stop
        Shutter_2_GoToAlt
        Shutter_3_Open
        Shutter_3_Close
        Shutter_3_Stop
        Shutter_3_GoToAlt
        '########################################################################
        Scope_Park
        Scope_UnPark
        Scope_Connect
        Scope_Disconnect
        Scope_GoToAltAz
        Scope_GoToRaDec
        Scope_GoToCurrentMoonPosition
        Scope_GoToCurrentSunPosition
        Scope_SetRates
        Scope_Wait_For_Operation_Finish
        Scope_Home
        '########################################################################
        Relay_On_Off
        Relay_Telescope_On
        Relay_Telescope_Off
        Relay_Fan_On
        Relay_Fan_Off
        Relay_CCD_On
        Relay_CCD_Off
        Relay_Light_On
        Relay_Light_Off
        Relay_Power_Reset_Main_On
        Relay_Power_Reset_Main_Off
        Relay_Power_Reset_Shutter_On
        Relay_Power_Reset_Shutter_Off
        Relay_Free_On
        Relay_Free_Off
        Relay_Heater_Main_Box_On
        Relay_Heater_Main_Box_Off
        Relay_Heater_Main_Motor_On
        Relay_Heater_Main_Motor_Off
        Relay_Main_PWM1_On
        Relay_Main_PWM1_Off
        Relay_Main_PWM2_On
        Relay_Main_PWM2_Off
        Relay_Shutter_PWM1_On
        Relay_Shutter_PWM1_Off
        Relay_Shutter_PWM2_On
        Relay_Shutter_PWM2_Off
        Relay_Heater_Shutter_Box_On
        Relay_Heater_Shutter_Box_Off
        Relay_Heater_Shutter_Motor_On
        Relay_Heater_Shutter_Motor_Off
        Relay_Shutter_1_Open_On
        Relay_Shutter_1_Open_Off
        Relay_Shutter_1_Close_On
        Relay_Shutter_1_Close_Off

        Relay_DomeRotate_CW_On
        Relay_DomeRotate_CW_Off
        Relay_DomeRotate_CCW_On
        Relay_DomeRotate_CCW_Off

        Script_Execution
        '########################################################################
        Info_Dome_Rotate_To_Slow
        '############SHUTTER 1
        Info_Shutter_1_NotStart
        Info_Shutter_1_Open_Too_Long
        Info_Shutter_1_Close_Too_Long
        '############SHUTTER 2
        Info_Shutter_2_NotStart
        Info_Shutter_2_Open_Too_Long
        Info_Shutter_2_Close_Too_Long
        '############SHUTTER 3
        Info_Shutter_3_NotStart
        Info_Shutter_3_Open_Too_Long
        Info_Shutter_3_Close_Too_Long
        '############
        Info_Internet_Connection_Check
        '############
        Info_Close_Shutter_On_Cloud_Sensor
        Info_Close_Shutter_On_Cloudy_Sensor
        Info_Close_Shutter_On_Rain_Sensor
        Info_Close_Shutter_On_No_Power
        Info_Close_Shutter_On_Low_Battery
        Info_Close_Shutter_On_Bad_Weather
        Info_Close_Shutter_On_Lost_Internet_Connection
        Info_Close_Shutter_On_Session_To_Long
        Info_Close_Shutter_On_Time
        '############
        Info_Get_Card_Type
        '########################################################################
        Info_Program_Start
        Info_Program_End
        Setup_Dialog_Open
        Setup_Dialog_Close
        '########################################################################
        Message
    End Enum

    ''' <summary>
    ''' This is a value type, so reading an item from DomeAction_List returns a copy. A changed
    ''' field must be written back through the list's indexer to take effect.
    ''' </summary>
    Structure TDomeAction
        Dim dome_action_command As Action_Command
        Dim param1 As String
        Dim param2 As String
        Dim ScriptInfo As String
    End Structure

    '  List of Action
    Public DomeAction_List As New List(Of TDomeAction)

    ''' <summary>
    ''' The parameters are stored exactly as passed, with no checks. Nothing is filtered out, so
    ''' duplicate commands are kept.
    ''' </summary>
    Public Sub DomeAction_List_Add_Command(ByVal command As Action_Command, ByVal param1 As String, ByVal param2 As String, ByVal ScriptInfo As String)
        Dim temp As New TDomeAction
        temp.dome_action_command = command
        temp.param1 = param1
        temp.param2 = param2
        temp.ScriptInfo = ScriptInfo

        DomeAction_List.Add(temp)

        ' The label is built at this point, so the target or step shown in the log is the one
        ' current when the command is queued, not when it runs.
        If (command <> Action_Command.Dome_Do_Nothing) Then Dome_TopLevel_Command.DomeAction_List_Log_Add(Class_DomeAction.Action_Command_To_Txt(command))

    End Sub

    Public Sub ClearList()


    End Sub

    ''' <summary>
    ''' The member name has underscores turned into spaces, every "Dome" substring removed, and the
    ''' ends trimmed. For example, Dome_Rotate_CW becomes "Rotate CW", and Relay_DomeRotate_CW_On
    ''' becomes "Relay Rotate CW On". A value not defined in the enum makes GetName return Nothing,
    ''' and the Replace call then throws.
    ''' </summary>
    Public Shared Function Action_Command_To_Txt(ByVal Action As Action_Command) As String
        Dim result As Boolean
        Dim TempStr As String

        result = True
        TempStr = ""

        TempStr = System.Enum.GetName(GetType(Action_Command), Action).Replace("_", " ").Replace("Dome", "").Trim

        Select Case Action

            Case Action_Command.Dome_GoToAzPosition
                ' A counter mode of 0 appends the target in whole degrees, so 123.4 gives
                ' "GoToAzPosition 123°". A mode of 1 appends the encoder target in clocks. Any
                ' other mode leaves only the name.
                Select Case Dome_TopLevel_Command.st_ReadExtCounter
                    Case 0
                        TempStr = TempStr + " " + Format(Dome_TopLevel_Command.My_CDbl(Dome_TopLevel_Command.DomeGoToAz), "##0°")
                    Case 1
                        TempStr = TempStr + " " + Format(Dome_TopLevel_Command.My_CDbl(Dome_TopLevel_Command.DomeGoToAz_Encoder), "###0 clk")
                End Select

                ' Either failed check replaces the whole label, including any position text added
                ' just above, whichever counter mode is active.
                If Dome_TopLevel_Command.Dome_GoToAz_Is_In_DerotateAngle = False Or Dome_TopLevel_Command.Dome_GoToAz_Is_In_Range = False Then
                    TempStr = "GoTo - Out Off Limits"
                End If
            Case Action_Command.Dome_GoToEncoderValue
                TempStr = TempStr + " " + Format(Dome_TopLevel_Command.My_CDbl(Dome_TopLevel_Command.DomeGoToAz_Encoder), "###0 clk")
            Case Action_Command.Dome_Calibrate_Encoder
                ' States 0, 1 and 2 each map to a calibration phase label. Any other value keeps
                ' the plain "Calibrate Encoder" text.
                Select Case Dome_TopLevel_Command.waitForHomeSensor
                    Case 0
                        TempStr = "Cal. Wait Home"
                    Case 1
                        TempStr = "Cal. for 360°"
                    Case 2
                        TempStr = "Cal. Done"
                End Select

        End Select
        ' This runs after the Select and only when both conditions hold. For example, step 3 of a
        ' 10-step table shows "Step 3 from 10". Outside that mode, the label stays "Calibrate
        ' Motor Inertia".
        If (Dome_TopLevel_Command.Mode = Dome_TopLevel_Command.Action_Mode.Calibrate_Dome_Inertia And Action = Action_Command.Dome_Calibrate_Motor_Inertia) Then
            TempStr = "Step " + CStr(Dome_TopLevel_Command.card.Dome_Inertia_Current_Step) + " from " + CStr(Dome_TopLevel_Command.card.Dome_Inertia_Table_MaxSteps)
        End If

        Return TempStr
    End Function

End Class
