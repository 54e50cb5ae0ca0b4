' Walks the user through first-time dome setup as a four-step wizard, where each step's Done
' button locks its own controls and enables the next step's. Step 1 applies a preset chosen in
' Dome_Type to a Config form and derives travel limits and precision from it. It then saves the
' result and restarts the card connection and both background workers. Step 2 checks the home
' sensor and the shutter radio link, then drives the dome through the ASCOM driver to encoder 200
' and back to 0, checking the counter each time. Steps 3 and 4 queue encoder and inertia
' calibration commands and wait for them. Every step reports through Info into Label_Info, and
' closing this form also closes the main form.
Imports ASCOM.DeviceInterface
Imports ASCOM.Astrometry
Imports ASCOM.Utilities
Imports System.ComponentModel
Imports CardIo

Public Class Quick_Setup

    ''' <summary>
    ''' The card type is the Dome card until the constructor copies the type detected by the main
    ''' form.
    ''' </summary>
    Dim Detected_Card_Type As Class_Card_Types.TCardTypes = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
    ''' <summary>
    ''' Rolling log shown in Label_Info, where Info keeps at most the eight newest lines and each
    ''' line ends in a line break.
    ''' </summary>
    Dim steps_info As New List(Of String)

    ''' <summary>
    ''' Reads the detected type from the shared card object, so card must already be set when this
    ''' form is constructed; the rest of the form uses only this copy.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Detected_Card_Type = card.Detected_Card_Type

    End Sub

    Private Sub Quick_Setup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Form_Location_Point_Set(Me, FormNameId.QuickSetup)

        Label_Detected_Card_Type.Text = Class_Card_Types.Get_Name(Detected_Card_Type)

        ' When the communication mode setting ends in "Simulator", the card type label is shown
        ' enabled and in maroon, making simulator mode visible.
        If My.Settings.Def_Arduino_Communication_Mode.EndsWith("Simulator") Then
            Label_Detected_Card_Type.ForeColor = Drawing.Color.Maroon
            Label_Detected_Card_Type.Enabled = True
        End If

        ' Add items to the combo box
        Dim setup_guider As New Class_Dome_Types()

        ' Fills Dome_Type with the preset names; Button_Done_1_Click matches Dome_Type.Text
        ' against literal names, and any unmatched text, including an empty one, falls to its Case
        ' Else.
        setup_guider.Set_Combo_Box_List(Dome_Type)

    End Sub

    ''' <summary>
    ''' Closing the wizard by any route, including Exit and Advanced Setup, also closes the main
    ''' form.
    ''' </summary>
    Private Sub Quick_Setup_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        MiveViaMainForm.Close()
    End Sub

    ''' <summary>
    ''' Any change of the box, checked or unchecked, clears the first-run flag and saves at once;
    ''' Button_Done_4_Click checks it, which raises this only if it was unchecked before.
    ''' </summary>
    Private Sub CheckBox_Do_Not_Show_This_Window_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Do_Not_Show_This_Window.CheckedChanged
        My.Settings.Def_Driver_First_Run = False
        My.Settings.Save()
    End Sub

    Private Sub Button_Exit_With_No_Changes_Click(sender As Object, e As EventArgs) Handles Button_Exit_With_No_Changes.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Appends a line, drops the oldest once more than eight are held, and rebuilds the label from
    ''' what remains; for example, the ninth call removes the first line, so the seven lines logged
    ''' at the end of step 4 push earlier results out of view.
    ''' </summary>
    Private Sub Info(s As String)

        steps_info.Add(s & vbNewLine)

        If steps_info.Count > 8 Then
            steps_info.RemoveAt(0)
        End If

        Dim info_r As String = ""

        For Each line As String In steps_info
            info_r &= line
        Next

        Label_Info.Text = info_r

    End Sub

    ''' <summary>
    ''' Step 1 builds settings for the chosen preset on a Config form and persists them, then
    ''' reloads them and reconnects the card, so the new values are in effect before step 2 runs.
    ''' </summary>
    Private Sub Button_Done_1_Click(sender As Object, e As EventArgs) Handles Button_Done_1.Click

        Dim f2 As New Config

        f2.Show()
        ' Config is shown first, so its Load has already run when the card name and defaults are
        ' written into its controls.
        f2.Def_Card_Type.Text = Class_Card_Types.Get_Name(Detected_Card_Type)

        My.Settings.Def_Card_Type = Class_Card_Types.Get_Name(Detected_Card_Type)

        f2.RestoreDefaultsSettings(Detected_Card_Type)
        ' The registry is saved once with the restored card defaults before the preset is applied,
        ' and again further down with the final values.
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

        ' set Quick settings for specific card here
        Select Case Dome_Type.Text
            ' Each preset sets radius, counts per 360 and shutter cable power; Case Else leaves
            ' the inertia calibration steps and the second-shutter box as RestoreDefaultsSettings
            ' left them.
            Case "2M"
                f2.Def_DomeRadius.Text = 1000
                f2.Def_DomeAzCounterFor360.Text = 3240
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Checked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 120
            Case "3M"
                f2.Def_DomeRadius.Text = 1500
                f2.Def_DomeAzCounterFor360.Text = 3280
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Checked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 120
            Case "4M"
                f2.Def_DomeRadius.Text = 2000
                f2.Def_DomeAzCounterFor360.Text = 4579
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Unchecked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 150
            Case "55M"
                f2.Def_DomeRadius.Text = 2750
                f2.Def_DomeAzCounterFor360.Text = 5803
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Unchecked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 160
            Case "Custom Dome"
                f2.Def_DomeRadius.Text = 1500
                f2.Def_DomeAzCounterFor360.Text = 3280
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Unchecked
                f2.Def_Shutter_2_Active.CheckState = CheckState.Checked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 120
            Case "Roll Off Roof"
                ' Roll Off Roof also checks the calibration-request disable box, and it writes the
                ' parked-telescope shutter rule straight to My.Settings rather than to a Config
                ' control.
                f2.Def_Card_Disable_Calibration_Request.CheckState = CheckState.Checked
                My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card = True
                f2.Def_DomeRadius.Text = 1500
                f2.Def_DomeAzCounterFor360.Text = 3280
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Checked
                f2.Def_Dome_Inertia_Calibration_Steps.Text = 120
            Case Else
                f2.Def_DomeRadius.Text = 1500
                f2.Def_DomeAzCounterFor360.Text = 3280
                f2.Def_Shutter_Powered_By_Cable.CheckState = CheckState.Checked
        End Select

        ' Travel limits are four turns either way, taken from the counts-per-360 value chosen above.
        ' For example, 3280 counts gives Max 13120 and Min -13120.
        Dim az_counter_for_360 As Integer = CInt(f2.Def_DomeAzCounterFor360.Text)
        f2.Def_DomeAzCounter_Max.Text = 4 * az_counter_for_360
        f2.Def_DomeAzCounter_Min.Text = -4 * az_counter_for_360
        ' Precision is counts per 360 divided by 720, rounded with Math.Round's default to-even
        ' rule: 3280 gives 4.56 and so 5, 3240 gives exactly 4.5 and so 4, and 5803 gives 8.
        f2.Def_Precision.Text = Math.Round(az_counter_for_360 / 720)


        ' Write default values with table function
        Dim write_default As New Class_Dome_Types()
        ' Loads the default inertia table for the same preset text that the Select Case above
        ' used.
        write_default.Dome_Inertia_Table_Load_Default(Dome_Type.Text)

        My.Settings.Save()                                                          ' USB changes are save to standard My.Settings 
        f2.SaveSettings()                                                           ' USB changes are save to standard My.Settings additioanly to driver variables
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)      ' USB chenges are save also to Windows Registry 

        f2.zn_DefUpdated = False
        f2.Close()
        f2 = Nothing

        ' restart card connection after setup is changed
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selLoad)
        Background_Worker_Stop_Dome_Command()
        Background_Worker_Stop_Dome_State()

        Dome_Card_Connect_Top(True, Detected_Card_Type)

        Background_Worker_Start_Dome_Command()
        Background_Worker_Start_Dome_State()

        ' Locks step 1, including the preset choice, so the preset cannot change after the card
        ' was reconnected with it; only step 2 is then enabled.
        Info("Config steps action results")

        Info("Step no. 1 - ok. - done")
        Label1.Enabled = False
        Button_Done_1.Enabled = False
        Dome_Type.Enabled = False

        Label2.Enabled = True
        Button_Done_2.Enabled = True

    End Sub

    ''' <summary>
    ''' Step 2 needs a present card with the home sensor active, then tests the shutter radio link
    ''' and a move to encoder 200 and back. Each failure logs a reason and re-enables Button_Done_2
    ''' so the step can be retried, and only full success enables step 3.
    ''' </summary>
    Private Sub Button_Done_2_Click(sender As Object, e As EventArgs) Handles Button_Done_2.Click

        If card Is Nothing Then
            Info("Step no. 2 - Bad - please connect MiveVia card and run program again")
            Exit Sub
        End If


        If card.CardExists = False Then
            Info("Step no. 2 - Bad - please connect MiveVia card and run program again")
            Exit Sub
        End If

        ' The dome must start at home, because the counters are reset to zero here and both moves
        ' below are checked against that zero.
        If card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked Then

            Info("Step no. 2 - Ok. - Dome AtHome Sensor is On")
            Button_Done_2.Enabled = False
            DomeAzCounter = 0
            My.Settings.Def_Dome_Counter_Rotate = 0
            card.CardRotateCounter_Reset()
            DomeRotateCounter = 0
            ' DomeRotateCounter is set to zero and then replaced by what the card reports after
            ' its reset.
            DomeRotateCounter = card.CardRotateCounter_Read

            Info("Step no. 2 - Act - check radio connection to shutter part")

            ' The link reading comes from the Shutter_Link_Value thermometer channel, and a value
            ' below 30 fails the step before the dome is moved.
            If th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Link_Value) < 30 Then
                Info("-------------------------------------------------------")
                Info("Step no. 2 - Bad - radio connection not works well")
                Info("Step no. 2 - Inf - please check shutter part of the card")
                Info("-------------------------------------------------------")
                Button_Done_2.Enabled = True
                Exit Sub
            Else
                Info("Step no. 2 - Ok. - radio connection works well")
            End If

            ' A separate instance of the ASCOM dome driver is connected for the test moves and
            ' disconnected on every exit path below.
            Dim obj_dome As New ASCOM.SolraVex.Dome

            obj_dome.Connected = True

            Pause_Soft(2000)

            Info("Step no. 2 - Act - now rotate dome to Enc=200")

            ' Each move is sent as a driver command string, followed by a fixed Pause_Soft and
            ' then Wait_For_Dome_Action before the counter is read.
            obj_dome.CommandString("Enc_GoTo 200", False)

            Pause_Soft(10000)

            Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

            ' Reaching the target is judged with a window of 50 counts either side, here 150 to
            ' 250 for target 200.
            If Not InRange(150, 250, card.CardRotateCounter_Read) Then
                Info("Step no. 2 - Bad - check dome rotate motor and encoder")
                Button_Done_2.Enabled = True
                obj_dome.Connected = False
                obj_dome = Nothing
                Exit Sub
            Else
                Info("Step no. 2 - Ok. - dome succesfully rotate to Enc=200")
            End If

            ' At encoder 200 the dome has left home, so a home sensor that is still active points
            ' to the wiring or to the NegativeHomeSensor setting.
            If card(CardIo.TInpRole.Dome_At_Home) = CheckState.Checked Then

                Info("Step no. 2 - Bad - Your HomeSensor have a same problem")
                Info("Step no. 2 - Inf - Check HomeSensor wires")
                Info("Step no. 2 - Inf - Check HomeSensor configuration into Config window")
                Info("Step no. 2 - Inf - Config>Card>NegativeHomeSensor checkbox")

                Button_Done_2.Enabled = True
                obj_dome.Connected = False
                obj_dome = Nothing
                Exit Sub

            Else
                Info("Step no. 2 - Ok. - Home Sensor is not Active on Enc=200")
            End If

            Pause_Soft(2000)

            Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

            Info("Step no. 2 - Act - now rotate dome back to Enc=0")

            obj_dome.CommandString("Enc_GoTo 0", False)

            Pause_Soft(10000)

            Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

            ' The return to 0 uses the same 50-count window, -50 to 50.
            If Not InRange(-50, 50, card.CardRotateCounter_Read) Then
                Info("Step no. 2 - Bad - check dome rotate motor and encoder")
                Button_Done_2.Enabled = True
                obj_dome.Connected = False
                obj_dome = Nothing
                Exit Sub
            Else
                Info("Step no. 2 - Ok. - dome succesfully rotate to Enc=0")
            End If

            obj_dome.Connected = False
            obj_dome = Nothing

        Else
            ' The home sensor was not active at the start, so no counter is reset and the dome is
            ' not moved.
            Info("Step no. 2 - Bad - DomeAt Home Sensor is not active")
            Info("Step no. 2 - Inf - Your HomeSensor have a same problem")
            Info("Step no. 2 - Inf - Check HomeSensor wires")
            Info("Step no. 2 - Inf - Check HomeSensor configuration into Config window")
            Info("Step no. 2 - Inf - Config>Card>NegativeHomeSensor checkbox")
            Info("Step no. 2 - Inf - Please try again")
            Info("Step no. 2 - Inf - AtHome label must be in Red colour")
            Button_Done_2.Enabled = True
            Exit Sub
        End If

        ' Settings and registry are saved only after both moves pass, and only then are step 3's
        ' controls enabled.
        My.Settings.Save()
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

        Label2.Enabled = False
        Button_Done_2.Enabled = False
        Label3.Enabled = True
        Label5.Enabled = True
        Button_Done_3.Enabled = True
        Button_Calibration_Encoder.Enabled = True

    End Sub

    ''' <summary>
    ''' Ends step 3 by locking encoder calibration and enabling step 4 with inertia calibration;
    ''' whether calibration actually ran is not checked.
    ''' </summary>
    Private Sub Button_Done_3_Click(sender As Object, e As EventArgs) Handles Button_Done_3.Click

        Label3.Enabled = False
        Button_Done_3.Enabled = False
        Button_Calibration_Encoder.Enabled = False
        Label4.Enabled = True
        Button_Done_4.Enabled = True
        Button_Calibration_Inertia.Enabled = True

    End Sub

    ''' <summary>
    ''' Locks step 4 and checks the do-not-show box, whose handler clears the first-run flag, then
    ''' logs how to return to this wizard.
    ''' </summary>
    Private Sub Button_Done_4_Click(sender As Object, e As EventArgs) Handles Button_Done_4.Click

        Label4.Enabled = False
        Button_Done_4.Enabled = False
        Button_Calibration_Inertia.Enabled = False

        CheckBox_Do_Not_Show_This_Window.Checked = True

        Info("---")
        Info("If you want to return to Quick Setup in the future,")
        Info("please select checkbox 'Driver First Run' ")
        Info("in the Config>Program window.")
        Info("---")
        Info("Quick Setup finished")
        Info("Please press Exit button")

    End Sub

    ''' <summary>
    ''' Sets Mode, queues the inertia calibration command and waits. Only Done_4 is re-enabled
    ''' afterwards, so calibration runs once per visit to step 4.
    ''' </summary>
    Private Sub Button_Calibration_Inertia_Click(sender As Object, e As EventArgs) Handles Button_Calibration_Inertia.Click

        Info("Step no. 4 - Act - Calibrate Dome Inertia")

        Mode = Action_Mode.Calibrate_Dome_Inertia
        DomeAction_List_Add_Command(Action_Command.Dome_Calibrate_Motor_Inertia, 0, 0, "")

        Button_Calibration_Inertia.Enabled = False
        Button_Done_4.Enabled = False

        Pause_Soft(10000)

        Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

        Button_Done_4.Enabled = True

        Info("Step no. 4 - Ok.- Calibrate Dome Inertia Done")

    End Sub

    Private Sub Button_Calibration_Encoder_Click(sender As Object, e As EventArgs) Handles Button_Calibration_Encoder.Click

        Dim MyStyle As MsgBoxStyle
        Dim MyResponse As MsgBoxResult

        ' Define buttons.
        MyStyle = vbOKCancel
        ' Set buttons to display (OK and Cancel ) 
        MyResponse = MsgBox("Do you want start Dome Encoder Calibration?", MyStyle, "Calibrate Dome") ' Get user response and display message box.

        ' Runs only when the user confirms with OK; Cancel leaves every control unchanged.
        If MyResponse = vbOK Then
            Info("Step no. 3 - Act - calibrate dome encoder")

            ' Clears waitForHomeSensor, queues the encoder calibration command and switches Mode
            ' to encoder calibration before waiting.
            waitForHomeSensor = False
            DomeAction_List_Add_Command(Action_Command.Dome_Calibrate_Encoder, 0, 0, "")
            Mode = Action_Mode.Calibrate_Encoder

            Pause_Soft(1000)

            Button_Calibration_Encoder.Enabled = False
            Button_Done_3.Enabled = False

            Pause_Soft(10000)

            Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

            ' After calibration, a driver instance sends Dome_Derotate and waits again; only
            ' Done_3 is re-enabled, so the calibration button stays off.
            Dim obj_dome As New ASCOM.SolraVex.Dome

            obj_dome.Connected = True

            Info("Step no. 3 - Act - dome derotate ")

            obj_dome.CommandString("Dome_Derotate", False)

            Pause_Soft(10000)

            Wait_For_Dome_Action(Action_Command.Dome_Do_Nothing, Action_Command.Dome_Do_Nothing)

            Info("Step no. 3 - Ok. - dome derotated ")
            Button_Done_3.Enabled = True
            obj_dome.Connected = False
            My.Settings.Save()
            Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)
        End If

    End Sub

    ''' <summary>
    ''' Starts Setup.exe through Shell and closes this form, which through Quick_Setup_Closed also
    ''' closes the main form.
    ''' </summary>
    Private Sub Button_Advanced_Setup_Click(sender As Object, e As EventArgs) Handles Button_Advanced_Setup.Click

        Shell("Setup.exe", AppWinStyle.NormalFocus)
        Me.Close()

    End Sub
End Class
