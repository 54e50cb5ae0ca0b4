' Starts and shuts down the driver's main window. The constructor registers the form, builds its
' controls and calls Start_The_Driver, which opens the logs, connects the card by first-run or
' saved type, restores counters, weather and map points, checks firmware and queues a start
' action, all before Show. The Load event then runs MyLoad to fill the command and script lists,
' restore layout, run the "Driver Start" preset, copy PWM values and set Form_Is_Loaded.
' FormClosing runs the "Driver End" preset and saves position, counters, settings and profile;
' FormClosed then disconnects the card, waits for th to finish saving and clears the shared action
' state.
Imports ASCOM
Imports ASCOM.ASCOMException
Imports ASCOM.AutoDome.MySharedVariables
Imports ASCOM.DeviceInterface
Imports ASCOM.SolraVex.CardIO
Imports ASCOM.SolraVex.Class_Card_Types
Imports ASCOM.SolraVex.Dome_TopLevel_Command

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed as the source name when the close handler queues Info_Program_End and when it stops
    ''' the dome.
    ''' </summary>
    Dim m_ScriptName As String = "Driver Window"

    Dim DomeAction_List_Log_Counter_Old As Integer = -1

    Private Point_SkyCondition_Small As System.Drawing.Point = Nothing
    Private Point_Dome_Action As System.Drawing.Point = Nothing
    Private Point_Telescope_Position As System.Drawing.Point = Nothing

    Private Shared _Stop_userfast_Monitor_Thread As Boolean

    Dim Shutter_Link_WathDog_Time As Date = Now()
    Dim LogTime As Date = Now()

    Public Sub New()

        ' A window made again after Stop_The_Driver finds the semaphore already free: take it first,
        ' so Release does not pass its maximum of 1.
        _semaphore.WaitOne(0) : _semaphore.Release(1)

        ' An existing log object is reused, so a window made again keeps the same logger.
        If log Is Nothing Then
            log = New MyLog()
        End If
        log.AddToASCOMLog(Mode, "Form New Start", "")
        ' This must be set before Show, because MyLoad reaches the PWM controls through
        ' MiveViaMainForm.
        MiveViaMainForm = Me
        InitializeComponent()
        Application.EnableVisualStyles()

        ' Runs before Show, so the card is connected and card.CardName is known before the Load
        ' event calls MyLoad, which reads the card's status.
        Start_The_Driver()
        Quick_Help_Add_Handler_To_MiveViaMainForm(MiveViaMainForm)
        ' Placing the form before Show lets the window first appear at its saved position.
        Form_Location_Point_Set(MiveViaMainForm, FormNameId.MiveViaMain)
        Me.Show()
        Me.Refresh()
        log.AddToASCOMLog(Mode, "Form New Finish", "")
    End Sub

    Private Sub Start_The_Driver()

        Dim ErrorLogFileName As String

        If log Is Nothing Then
            log = New MyLog()
        End If
        ' All three log files are created before the first AddToASCOMLog entry of this method.
        log.CreateLog(DefaultProgramLogFileName)

        log.CreateLog(DefaultProgramLogASCOMFileName)
        ErrorLogFileName = CardError.GetErrorLogFileName
        log.CreateLog(ErrorLogFileName)

        log.AddToASCOMLog(Mode, "Form Start_The_Driver - Start", "")

        ' On the first run the card type is forced to MiveVia_Arduino_Dome_v10_f13. Otherwise it
        ' is taken from the saved settings.
        If My.Settings.Def_Driver_First_Run Then
            If card Is Nothing Then
                card = New CardIo
            End If
            card.Detected_Card_Type = TCardTypes.MiveVia_Arduino_Dome_v10_f13
            Dome_Card_Connect_Top(False, card.Detected_Card_Type)
        Else
            ' Here the detected type is written only after the connect call, the reverse of the
            ' first-run branch, and Get_Card_Type_From_Settings_Top is called twice.
            Dome_Card_Connect_Top(False, Get_Card_Type_From_Settings_Top)
            card.Detected_Card_Type = Get_Card_Type_From_Settings_Top()
        End If
        Me.Text = Me.Text & " | " & card.CardName

        DomeAzCounter_DomeWay = My.Settings.Def_DomeAzCounter_DomeWay

        ' Restores shutter counters 1 to 3 from the last saved settings.
        card.Shutter_Counter_Set(1, My.Settings.Def_Shutter_1_Counter)
        card.Shutter_Counter_Set(2, My.Settings.Def_Shutter_2_Counter)
        card.Shutter_Counter_Set(3, My.Settings.Def_Shutter_3_Counter)

        log.AddToLog(124, 0, "--------------")
        log.AddToLog(124, 0, "-Driver Start-")
        log.AddToLog(124, 0, "--------------")
        log.AddToLog(124, DomeAzCounter, "")
        log.AddToLog(123, DomeAzCounter, My.Settings.Def_Card_Type)
        log.AddToASCOMLog("--------------", "", "")
        log.AddToASCOMLog("-Driver Start-", "", "")
        log.AddToASCOMLog("--------------", "", "")

        Weather_GetCondition()

        If My.Settings.Def_MapPoint_UseMapPoint Then
            Map_Point_LoadPoints()
        End If

        ' Backward compatibility
        card.ScopeSync = CheckState.Unchecked

        ' The firmware check runs only when the USB card is found. On a mismatch the message goes
        ' to the command monitor list and a message box, but startup carries on.
        If MiveViaUSB_cardExists_Top(card) Then
            If Not Card_Proper_FirmwareVersion_Check() Then
                Dim MyMsg As Object = "Please install new Card Firmware " & vbCrLf & "from " & App_Root_Directory & "\Card_Firmware directory," _
                    & vbCrLf & "MiveVia driver can works only with proper firmware" _
                    & vbCrLf & vbCrLf & "Current version for " & card.CardName & " is " & vbCrLf & "Main: " & Card_Proper_FirmwareVersion_Main_Get(card.CardType) & vbCrLf & "Rotary: " & Card_Proper_FirmwareVersion_Rotary_Get(card.CardType)
                ListBox_Command_Monitor.Items.Add(MyMsg)
                My_Msg_Box(MyMsg, MsgBoxStyle.Information, "")
            End If
        End If

        ' Queues a do-nothing action tagged "Program Start", the counterpart of the
        ' Info_Program_End action queued on closing.
        DomeAction_List_Add_Command(Action_Command.Dome_Do_Nothing, "", "", "Program Start")

        log.AddToASCOMLog(Mode, "Form Start_The_Driver - Finish", "")

        Analize_Number_Format()

    End Sub

    Private Sub MyLoad()

        log.AddToASCOMLog(Mode, "Form MyLoad Start", "")

        ' The command combo gets every Action_Command name except those starting with "Info". For
        ' example, Dome_Do_Nothing is listed but Info_Program_End is not.
        Dim enumNames() As String = System.[Enum].GetNames(GetType(Action_Command))

        For Each enumName As String In enumNames
            If Not enumName.StartsWith("Info") Then
                ComboBox_Script_Command.Items.Add(enumName)
            End If
        Next

        Dim enumNames2() As String = System.[Enum].GetNames(GetType(CardIO.TOutRole))

        ' Each output role gives four script names, set and reset each with PRE and POST, so N
        ' roles add 4N entries.
        For Each enumName As String In enumNames2

            Dim Script_Relay_Pre_1_Set As String = Relay_To_Script_Name(Relay_Name_To_Relay(enumName), CheckState.Checked, "PRE")
            Dim Script_Relay_Post_1_Set As String = Relay_To_Script_Name(Relay_Name_To_Relay(enumName), CheckState.Checked, "POST")
            Dim Script_Relay_Pre_1_ReSet As String = Relay_To_Script_Name(Relay_Name_To_Relay(enumName), CheckState.Unchecked, "PRE")
            Dim Script_Relay_Post_1_ReSet As String = Relay_To_Script_Name(Relay_Name_To_Relay(enumName), CheckState.Unchecked, "POST")

            ScriptName.Items.Add(Script_Relay_Pre_1_Set)
            ScriptName.Items.Add(Script_Relay_Post_1_Set)
            ScriptName.Items.Add(Script_Relay_Pre_1_ReSet)
            ScriptName.Items.Add(Script_Relay_Post_1_ReSet)
        Next

        ' The designed size is the full size; the layout and topmost state come back from the settings.
        formMaxWidth = Me.Width : formMaxHeight = Me.Height
        FormSizeState = My.Settings.Def_FormSizeState
        FormTopMostState = My.Settings.Def_FormTopMostState
        MinMaxInterface()
        SetTopMost()

        ' When m_Weather is Nothing, the progress bar keeps its designed maximum.
        If Not m_Weather Is Nothing Then
            ProgressBar_GoToBadWeatherCounter.Maximum = m_Weather.GoToBadWeatherCounter_Max
        End If

        GoTo_Encoder_Value.Text = My.Settings.Def_GoTo_Encoder_Value

        CurrentScriptName.Text = ""
        S_Label_FTP_Status.Text = ""
        S_Label_Error.Text = ""

        Set_Interface()

        log.AddToASCOMLog(Mode, "Form MyLoad Finish", "")

        ExecuteScript_PreSet("Driver Start")

        ' Card PWM values are multiplied by 100 for the controls, so 0.35 shows as 35. Shutter PWM
        ' is read only while the slave reports online, meaning any non-zero value.
        If card.CardExists Then

            MiveViaMainForm.Pwm_Dome_1.Set_Value(My_CDbl(card.Status_Main.PWM_1 * 100, "TempDecimal", "TempGroup"))
            MiveViaMainForm.Pwm_Dome_2.Set_Value(My_CDbl(card.Status_Main.PWM_2 * 100, "TempDecimal", "TempGroup"))

            If card.Status_Complex.IS_SLAVE_ONLINE <> 0 Then
                MiveViaMainForm.Pwm_Shutter_1.Set_Value(My_CDbl(card.Status_Slave.PWM_1 * 100, "TempDecimal", "TempGroup"))
                MiveViaMainForm.Pwm_Shutter_2.Set_Value(My_CDbl(card.Status_Slave.PWM_2 * 100, "TempDecimal", "TempGroup"))
            End If

        End If

        ' Any error from loading th values or setting up the graph is ignored, so the form still
        ' finishes loading.
        Try
            th.Load_Values()
            InternalSensors_SetGraphProperties()
            Display_NewData_OnGraph()
        Catch ex As Exception
        End Try

        ' Set only after every control is filled, and cleared again at the end of the closed
        ' handler.
        Form_Is_Loaded = True

    End Sub

    Private Sub MiveVia_Main_Load(sender As Object, e As EventArgs) Handles Me.Load
        MyLoad()
    End Sub

    Private Sub MiveVia_Main_Before_Close() Handles Me.FormClosing

        log.AddToASCOMLog(Mode, "Form Befor_Close Start", "")

        ' The end action and the "Driver End" script run before anything is saved.
        DomeAction_List_Add_Command(Action_Command.Info_Program_End, "", "", m_ScriptName)

        ExecuteScript_PreSet("Driver End")

        Dim Location As Point = New Point
        Location = Me.Location
        ' Position is saved only when both coordinates are positive. A minimized window reports
        ' negative coordinates, and a window at 0 also keeps the last saved position.
        If Location.X > 0 And Location.Y > 0 Then
            My.Settings.Def_Window_Pos_X = Location.X
            My.Settings.Def_Window_Pos_Y = Location.Y
        End If

        ' Counters and settings are saved before the profile is written to the registry.
        SaveDomeCounters()
        My.Settings.Save()

        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)

        log.AddToASCOMLog(Mode, "Form Befor_Close Finish", "")

    End Sub

    Private Sub MiveVia_Main_Closed() Handles Me.FormClosed

        log.AddToASCOMLog(Mode, "Form Closed Start", "")

        Dome_Card_Disconnect_Top(False)

        ' Pauses of one second come before and after the th saves. Then the loop polls every 300
        ' ms while th.Save_Lock is set, so closing does not go on until saving is done.
        Pause_Soft(1000)

        th.Save_Settings()
        th.Save_Values()

        Pause_Soft(1000)

        While th.Save_Lock
            Pause_Soft(300)
        End While

        ' The scope, wind and sky tracking flags are cleared, so none stays set when the dome is
        ' stopped under m_ScriptName.
        If MiveViaUSB_cardExists_Top(card) Then
            card.ScopeSync = CheckState.Unchecked
            card.WindSync = CheckState.Unchecked
            card.TrackSky = CheckState.Unchecked
            Dome_TopLevel_Command.MyDome_Stop_Top(m_ScriptName)
        End If

        ' Any error while releasing map points, for example when none were loaded, is ignored so
        ' closing continues.
        Try
            Points.MapPointsRelaseMemory()
            Points = Nothing
        Catch ex As Exception

        End Try

        log.AddToLog(125, DomeAzCounter, "------------")
        log.AddToLog(125, DomeAzCounter, "-Driver End-")
        log.AddToLog(125, DomeAzCounter, "------------")

        log.AddToASCOMLog("------------", "Close Main Screen", "")
        log.AddToASCOMLog("-Driver End-", "Close Main Screen", "")
        log.AddToASCOMLog("------------", "Close Main Screen", "")

        ' Empties the action queue and resets the current action and loaded flag, leaving the
        ' shared state as at program start for a window made again.
        DomeAction_List.Clear()
        DomeAction = Action_Command.Dome_Do_Nothing
        Form_Is_Loaded = False
        log.AddToASCOMLog(Mode, "Form Closed Finish", "")

    End Sub

End Class
