' Carries out the dome's shutter commands and a few supporting services. Opening a shutter runs a
' chain of safety checks before it moves; stopping and go-to-angle moves are also handled here.
' The same code registers and loads the ASCOM profiles, provides message, countdown and quick-help
' windows, and runs scripts and batch files. The routines share module state: DomeAction, Mode,
' DriverError.ErrorNum and the st_Ascom_*_InProgress flags. Each move raises its flag before it
' starts and clears it when done, and Wait_For_Not_Shutter_Command_In_Progres polls those flags to
' block until the move finishes.
Option Strict On
Imports ASCOM.Utilities
Imports System.Math


Partial Module Dome_TopLevel_Command


    '*******************************************************************************************************************************



    'ASCOM supports 3 different shutters , in the Card2.0 we supposrt 3 shutters shutter 1 top, shutter 2 bottom ,and scope mirror cover

    '*******************************************************************************************************************************
    Public Sub myDomeShutter_Open_Top(ByVal Shutter_Selector As Byte, ByVal ScriptName As String)
        '--------------------------------------------------------------------------------------------------
        'this is top routine for any dome shutter open command , this routine control all the logic behind
        'open shutter process
        '--------------------------------------------------------------------------------------------------
        'first step is to check if we ar not alredy open 

        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then
            ' A shutter that is already open is not an error: the command is simply dropped and
            ' the dome returns to idle without setting an error number.
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' Each refusal below sets its own DriverError.ErrorNum, resets DomeAction and Mode to idle
        ' and returns before any shutter output is touched, so the order of these checks decides
        ' which error is reported when several apply.
        If m_Weather.AllowOpenShutter = False Then
            DriverError.ErrorNum = 5503
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' The card's park input comes from a different status block for each card type: clamshell
        ' and roll-off roof read Status_Slave, while the dome card reads Status_Main. Any other
        ' card type leaves the flag False, so with this setting on the open is always refused with
        ' 5602.
        If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_Card = True Then
            Dim is_Park_Sensor_Active As Boolean

            is_Park_Sensor_Active = False
            Select Case card.CardType
                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13
                    is_Park_Sensor_Active = CBool(card.Status_Slave.TelescopeAtHome)

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13
                    is_Park_Sensor_Active = CBool(card.Status_Main.TelescopeAtHome)

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13
                    is_Park_Sensor_Active = CBool(card.Status_Slave.TelescopeAtHome)

            End Select
            If is_Park_Sensor_Active = False Then
                DriverError.ErrorNum = 5602
                DomeAction = Action_Command.Dome_Do_Nothing
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If

        End If


        ' If no telescope object is connected, it counts as not parked, so this setting refuses
        ' the open until a telescope reports AtPark.
        If My.Settings.Def_Shutter_Open_Only_If_Telescope_is_Parked_ASCOM = True Then
            Dim is_Park_ASCOM_Active As Boolean

            is_Park_ASCOM_Active = False
            If Global_Telescope IsNot Nothing Then is_Park_ASCOM_Active = Global_Telescope.AtPark
            If is_Park_ASCOM_Active = False Then
                DriverError.ErrorNum = 5601
                DomeAction = Action_Command.Dome_Do_Nothing
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If
        End If

        ' VB's And (not AndAlso) evaluates both sides, so the cloud input is read from the card
        ' even when the setting is off; only the combined result decides the refusal.
        If (My.Settings.Def_Shutter_Open_Only_If_No_Cloud_Sensor = True) And card(CardIo.TInpRole.Cloud_Sensor) = System.Windows.Forms.CheckState.Checked Then
            DriverError.ErrorNum = 5604
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        If (My.Settings.Def_Shutter_Open_Only_If_No_Rain_Sensor = True) And card(CardIo.TInpRole.Rain_Sensor) = System.Windows.Forms.CheckState.Checked Then
            DriverError.ErrorNum = 5603
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        If (My.Settings.Def_Shutter_Open_Only_If_No_Bad_Weather = True) And m_Weather.GetWeatherCondition = Weather.TWeatherCondition.stBad Then
            DriverError.ErrorNum = 5605
            DomeAction = Action_Command.Dome_Do_Nothing
            Mode = Action_Mode.Dome_Do_Nothing
            Exit Sub
        End If

        ' These steps are reached only after every guard has passed; sync modes are switched off
        ' before the shutter is driven.
        Disable_Sync_Modes_Top()
        Mode = Action_Mode.Shutters_Open

        ' From here on, every exit must clear st_Ascom_Shutter_Open_InProgress, or
        ' Wait_For_Not_Shutter_Command_In_Progres keeps waiting until DomeAction goes idle.
        st_Ascom_Shutter_Open_InProgress = True
        ' Only the dome card type homes the dome before opening. Mode is set again after the
        ' homing call, and an error number of 5500 left by homing abandons the open. On that path
        ' DomeAction is left as it was.
        If card.CardType = Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13 Then
            'Dome Home scheck
            FindHome_And_Wait_For_Shutter_Link(ScriptName)
            Mode = Action_Mode.Shutters_Open
            If DriverError.ErrorNum = 5500L Then
                st_Ascom_Shutter_Open_InProgress = False
                Mode = Action_Mode.Dome_Do_Nothing
                Exit Sub
            End If
        End If

        ' The start timestamp is the reference for the card's start-time and move-time checks
        ' armed below.
        card.timeCounter_Shutter_Start_Move(Shutter_Selector) = Now

        ' The start-time check is armed only when the shutter begins fully closed; from a
        ' part-open position only the move-time check runs.
        If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then
            card.Check_Shutter_StartTime(Shutter_Selector) = True
        End If

        card.Check_Shutter_MoveTime(Shutter_Selector) = True

        Shutter_Open(Shutter_Selector)
        ' The first wait lasts until the shutter is opening or already open, which ends the start
        ' phase and lets the start-time check be disarmed. The second wait lasts until it is fully
        ' open or stopped, after which the move-time check is disarmed and a stop is sent in
        ' either case.
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpening, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsOpening, ScriptName)

        card.Check_Shutter_StartTime(Shutter_Selector) = False
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterStop, ScriptName)
        card.Check_Shutter_MoveTime(Shutter_Selector) = False

        Shutter_Stop(Shutter_Selector)
        st_Ascom_Shutter_Open_InProgress = False
        DomeAction = Action_Command.Dome_Do_Nothing
        Mode = Action_Mode.Dome_Do_Nothing

End Sub

''' <summary>
''' Both timing checks are disarmed and CardError is reset before the stop is sent, so a deliberate
''' stop is not later reported as a timeout. The wait then accepts stopped, closed or open as the
''' end state.
''' </summary>
Public Sub myDomeShutter_Stop_Top(ByVal Shutter_Selector As Byte, ByVal ScriptName As String)

    'Shutter_Selector,1 Shutter #1 upper roof
    'Shutter_Selector,2 Shutter #2 buttom roll off roof
    'Shutter_Selector,3 Shutter #3 Mirror cover or any other rotating shutter

    'Stop movment of Selected Shutter

    st_Ascom_Shutter_Stop_InProgress = True
    card.Check_Shutter_StartTime(Shutter_Selector) = False
    card.Check_Shutter_MoveTime(Shutter_Selector) = False
    CardError.ErrorNum = 0

    Mode = Action_Mode.Shutters_Stop

    Shutter_Stop(Shutter_Selector)

    Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen, ScriptName)

    st_Ascom_Shutter_Stop_InProgress = False
    Mode = Action_Mode.Dome_Do_Nothing

End Sub

'********************************************************************************************************************************

Private Function GetCurrentShutterAngle(ByVal Shutter_Selector As Byte) As Long

    ' Rounds the card's position to whole degrees. Math.Round uses banker's rounding, so 44.5
    ' gives 44 and 45.5 gives 46; the outer Round receives an already whole value and changes
    ' nothing.
    Dim x0 As Long

    x0 = 0

    x0 = CLng(Round(Math.Round(card.Shutter_Degrees_Position(Shutter_Selector), 0)))
    GetCurrentShutterAngle = x0

End Function

'********************************************************************************************************************************
Public Sub myDomeShutter_GoTo_Angle_Top(ByVal Shutter_Selector As Byte, ByVal GoTo_ShutterAngle As Double, ByVal ScriptName As String)


    Dim x0 As Long

    x0 = 0


    ' An inactive shutter makes the whole call a silent no-op. DomeAction is set only for
    ' selectors 1 to 3.
    If Shutter_is_Active(Shutter_Selector, True) = False Then Exit Sub

    Select Case Shutter_Selector
        Case 1
            log.AddToLog(Action_Command.Shutter_1_GoToAlt, DomeAzCounter, "Shutter 1 GoTo Alt.: " & GoTo_ShutterAngle)
            DomeAction = Action_Command.Shutter_1_GoToAlt
        Case 2
            log.AddToLog(Action_Command.Shutter_2_GoToAlt, DomeAzCounter, "Shutter 2 GoTo Alt.: " & GoTo_ShutterAngle)
            DomeAction = Action_Command.Shutter_2_GoToAlt
        Case 3
            log.AddToLog(Action_Command.Shutter_3_GoToAlt, DomeAzCounter, "Shutter 3 GoTo Alt.: " & GoTo_ShutterAngle)
            DomeAction = Action_Command.Shutter_3_GoToAlt
    End Select

    ' The flag is raised before the equality test, so the early return below must clear it again.
    st_Ascom_Shutter_SlewToAlt_InProgress = True

    ' The target passes through a string and My_CDbl, then is rounded to whole degrees like the
    ' current reading. For example, a target of 30.4 with the shutter at 30.2 compares 30 with 30
    ' and returns without moving.
    GoTo_ShutterAngle = Round(My_CDbl(CStr(GoTo_ShutterAngle), "TempDecimal", "TempGroup"), 0)

    x0 = GetCurrentShutterAngle(Shutter_Selector)

    If GoTo_ShutterAngle = x0 Then
        st_Ascom_Shutter_SlewToAlt_InProgress = False
        Exit Sub
    End If

    ' Upward move: home, start opening, then poll the angle with no delay between reads. Reaching
    ' fully open ends the loop early. If the shutter stops, the method returns at once, skipping
    ' the final stop call.
    If GoTo_ShutterAngle > x0 Then

        FindHome_And_Wait_For_Shutter_Link(ScriptName)

        Shutter_Open(Shutter_Selector)
        Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsOpening, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsOpening, ScriptName)

        ' With a target of 60 and a current reading of 40, the loop runs until a reading of 60 or
        ' more arrives. The last reading is kept in x0 and is used by the downward test below.
        Do While x0 < GoTo_ShutterAngle
            x0 = GetCurrentShutterAngle(Shutter_Selector)
            If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsOpen Then Exit Do

            If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterStop Then
                st_Ascom_Shutter_SlewToAlt_InProgress = False
                Exit Sub
            End If

        Loop

    End If

    ' This test uses the updated x0, so an upward move that overshoots (target 60, last reading
    ' 61) then runs this closing branch back toward 60.
    If GoTo_ShutterAngle < x0 Then

            FindHome_And_Wait_For_Shutter_Link(ScriptName)

            Shutter_Close(Shutter_Selector)
            ' The third state passed here is ShutterIsClose, where the opening branch passes
            ' ShutterIsOpening; the wait ends once the shutter is closing or closed.
            Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterIsClosing, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsClose, ScriptName)

            Do While x0 > GoTo_ShutterAngle
            x0 = GetCurrentShutterAngle(Shutter_Selector)
            If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterIsClose Then Exit Do
            If Get_Shutter_State(Shutter_Selector) = CardIo.TShutterState.ShutterStop Then
                st_Ascom_Shutter_SlewToAlt_InProgress = False
                Exit Sub
            End If
            Loop

        End If

    ' myDomeShutter_Stop_Top already waits for stopped, closed or open; the second wait repeats
    ' that check with the same states before the flag is cleared.
    myDomeShutter_Stop_Top(Shutter_Selector, ScriptName)
    Wait_For_Shutter_State(Shutter_Selector, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsClose, CardIo.TShutterState.ShutterIsOpen, ScriptName)
    st_Ascom_Shutter_SlewToAlt_InProgress = False

End Sub


''' <summary>
''' Creates the Profile only on first use, then sets the device type and the driver ID and
''' description that Dome_Profile_Load uses to register and read settings.
''' </summary>
Public Sub Set_Dome_Profile()

    If DomeProfile Is Nothing Then DomeProfile = New Profile
    DomeProfile.DeviceType = "Dome"

    csDriverID = "ASCOM.SolraVex.DomeLS"
    csDriverDescription = "SolraVex Local Server"

End Sub

''' <summary>
''' Same pattern as the dome profile, for the Switch device; calling it again reuses the existing
''' Profile and only overwrites the fields.
''' </summary>
Public Sub Set_Switch_Profile()

    If SwitchProfile Is Nothing Then SwitchProfile = New Profile
    SwitchProfile.DeviceType = "Switch"
    csSwitchDriverID = "ASCOM.SolraVex.DomeLS.Switch"
    csSwitchDriverDescription = "SolraVex Switch"

End Sub

''' <summary>
''' Same pattern for the ObservingConditions device.
''' </summary>
Public Sub Set_OC_Profile()

    If OCProfile Is Nothing Then OCProfile = New Profile
    OCProfile.DeviceType = "ObservingConditions"
    csOCDriverID = "ASCOM.SolraVex.DomeLS.ObservingConditions"
    csOCDriverDescription = "SolraVex ObservingConditions"

End Sub

''' <summary>
''' Same pattern for the SafetyMonitor device.
''' </summary>
Public Sub Set_SafetyMonitor_Profile()

    If SafetyMonitorProfile Is Nothing Then SafetyMonitorProfile = New Profile
    SafetyMonitorProfile.DeviceType = "SafetyMonitor"
    csSafetyMonitorDriverID = "ASCOM.SolraVex.DomeLS.SafetyMonitor"
    csSafetyMonitorDriverDescription = "SolraVex SafetyMonitor"

End Sub

''' <summary>
''' On first use, the driver is registered, and the defaults are restored and saved before they are
''' written to the registry, so the registry starts from the defaults. On later runs the stored
''' settings are read back instead.
''' </summary>
Public Sub Dome_Profile_Load()

    log.AddToASCOMLog(CStr(Mode), "Dome_Profile_Load - Start", "")
    Set_Dome_Profile()

    ' check if our Profile was registered in the ASCOM
    If Not AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) Then

        'if not first time using it, register ASCOM profile
        DomeProfile.Register(csDriverID, csDriverDescription)

        RestoreMyDefaultsSettings()
        My.Settings.Save()

        'ASCOM Settings are saved to ASCOM registration (Registration.ChooserAccess - The ASCOM Profile objects Store and DeleteAll methods do not work under v6 so use this instead)
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, Dome_TopLevel_Command.TReadWriteSelector.selSave)

    Else

        'ASCOM Settings are read from ASCOM registration (Registration.ChooserAccess - The ASCOM Profile objects Store and DeleteAll methods do not work under v6 so use this instead)
        Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, Dome_TopLevel_Command.TReadWriteSelector.selLoad)

    End If

    log.AddToASCOMLog(CStr(Mode), "Dome_Profile_Load - Finish", "")
End Sub

''' <summary>
''' After the dome stops, telescope sync on the card is unchecked and every in-progress flag is
''' cleared, so any code waiting on those flags is released.
''' </summary>
Public Sub Ascom_Dome_Stop_Top(ByVal ScriptName As String)

    st_Ascom_Dome_Stop_InProgress = True
    MyDome_Stop_Top(ScriptName)

    card.ScopeSync = CheckState.Unchecked

    st_Ascom_Dome_Stop_InProgress = False
    st_Ascom_Shutter_Close_InProgress = False
    st_Ascom_Shutter_Open_InProgress = False
    st_Ascom_Shutter_SlewToAlt_InProgress = False

End Sub

''' <summary>
''' The open and close flags are cleared first, so waiting code sees them go down while the stop
''' runs. Shutters are then stopped one at a time, from 1 up to the configured count; a count
''' outside 1 to 3 stops none of them, but Mode is still reset.
''' </summary>
Public Sub Ascom_Shutter_Stop_Top(ByVal ScriptName As String)

    Dim NumberOfShutters As Byte

    st_Ascom_Shutter_Stop_InProgress = True

    st_Ascom_Shutter_Open_InProgress = False
    st_Ascom_Shutter_Close_InProgress = False

    NumberOfShutters = Number_Of_Shutters()

    If NumberOfShutters = 3 Then

        myDomeShutter_Stop_Top(1, ScriptName)
        Wait_For_Shutter_State(1, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)

        myDomeShutter_Stop_Top(2, ScriptName)
        Wait_For_Shutter_State(2, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)

        myDomeShutter_Stop_Top(3, ScriptName)
        Wait_For_Shutter_State(3, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)

    End If

    If NumberOfShutters = 2 Then

        myDomeShutter_Stop_Top(1, ScriptName)
        Wait_For_Shutter_State(1, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)


        myDomeShutter_Stop_Top(2, ScriptName)
        Wait_For_Shutter_State(2, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)

    End If

    If NumberOfShutters = 1 Then
        myDomeShutter_Stop_Top(1, ScriptName)
        Wait_For_Shutter_State(1, CardIo.TShutterState.ShutterStop, CardIo.TShutterState.ShutterIsOpen, CardIo.TShutterState.ShutterIsClose, ScriptName)

    End If

    st_Ascom_Shutter_Stop_InProgress = False
    Mode = Action_Mode.Dome_Do_Nothing

End Sub

' ************************************************************************************************************************************************************************************

Public Function My_Msg_Box(ByVal Text As String, Optional ByVal Style As MsgBoxStyle = MsgBoxStyle.Information, Optional ByVal Title As String = "") As MsgBoxResult

    ' The form is modal and TopMost. Information style hides Cancel so that OK is the only choice.
    ' DialogResult and MsgBoxResult share values for the standard buttons (OK is 1, Cancel is 2),
    ' so the cast keeps the button's meaning.
    Dim myForm As New My_Message_Form
    Dim xx As DialogResult

    myForm.TextBox_Title.Text = Title
    myForm.TextBox.Text = Text
    myForm.TopMost = True
    If Style = MsgBoxStyle.Information Then myForm.Button_Cancel.Visible = False

    xx = myForm.ShowDialog()
    myForm.Dispose()

    My_Msg_Box = CType(xx, MsgBoxResult)

End Function

''' <summary>
''' MessageTime is read as seconds, and 0 (including text My_CDbl turns into 0) becomes 5. The title
''' counts down roughly each second: with "2" it shows 2, then 1, and the window closes once
''' DateDiff reports 2 elapsed seconds. The call does not return until then.
''' </summary>
Public Sub My_Message_Window(ByVal MessageTXT As String, ByVal MessageTime As String, Optional ByVal Title As String = "Script Message")

    Dim myForm As New My_Info_Form

    Dim STime As Long
    Dim CTime As Date
    Dim xTime As Double

    myForm.TextBox1.Text = MessageTXT

    myForm.Show()
    myForm.Refresh()

    xTime = My_CDbl(MessageTime, "TempDecimal", "TempGroup")
    If xTime = 0 Then xTime = 5

    CTime = Now

    Do Until STime >= xTime
        STime = DateDiff(DateInterval.Second, CTime, Now)
        myForm.Text = Title & " : " & CStr(xTime - STime)
        Pause_Soft(1000)
        myForm.Refresh()
    Loop

    myForm.Close()

    myForm = Nothing


End Sub

''' <summary>
''' Does nothing when quick help is switched off or the text is blank. The help form is created and
''' shown only once; later calls just replace the sender name and text in the existing form.
''' </summary>
Public Sub My_Quick_Help_Window(ByVal SenderName As String, ByVal MessageTXT As String, ByVal form As System.Windows.Forms.Form)

    'Quick Help Print on screen

    If My.Settings.Def_Quick_Help_On_Off = False Then Exit Sub

    If MessageTXT.Trim() = "" Then Exit Sub

    '... and for a Modeless use:

    If quick_Help_Form Is Nothing Then

        quick_Help_Form = New Quick_Help(form)
        quick_Help_Form.Show()

    End If

    quick_Help_Form.Label_Sender_Name.Text = SenderName
    quick_Help_Form.TextBox_Help.Text = MessageTXT


End Sub

''' <summary>
''' Hooks the tip handlers onto each tab control and down to four levels below it. Below the tab
''' pages, only GroupBoxes are descended into, so controls inside other containers at those depths
''' get no handlers. Calling this twice attaches each handler twice.
''' </summary>
Public Sub Quick_Help_Add_Handler_To_MiveViaMainForm(ByVal f As MiveViaMain)

    For Each c As Control In f.Controls
        If TypeOf c Is TabControl Then

            AddHandler c.MouseMove, AddressOf f.Display_Tips_On
            AddHandler c.MouseLeave, AddressOf f.Display_Tips_Off

            For Each c1 As Control In c.Controls

                AddHandler c1.MouseMove, AddressOf f.Display_Tips_On
                AddHandler c1.MouseLeave, AddressOf f.Display_Tips_Off

                For Each c2 As Control In c1.Controls

                    AddHandler c2.MouseMove, AddressOf f.Display_Tips_On
                    AddHandler c2.MouseLeave, AddressOf f.Display_Tips_Off

                    If TypeOf c2 Is GroupBox Then

                        For Each c3 As Control In c2.Controls
                            AddHandler c3.MouseMove, AddressOf f.Display_Tips_On
                            AddHandler c3.MouseLeave, AddressOf f.Display_Tips_Off

                            If TypeOf c3 Is GroupBox Then
                                For Each c4 As Control In c3.Controls
                                    AddHandler c4.MouseMove, AddressOf f.Display_Tips_On
                                    AddHandler c4.MouseLeave, AddressOf f.Display_Tips_Off
                                Next
                            End If

                        Next

                    End If
                Next
            Next
        End If
    Next

End Sub

''' <summary>
''' Same four-level walk and GroupBox-only descent as for the main form, wired to the Config form's
''' tip handlers.
''' </summary>
Public Sub Quick_Help_Add_Handler_To_ConfigForm(ByVal f As Config)

    For Each c As Control In f.Controls
        If TypeOf c Is TabControl Then

            AddHandler c.MouseMove, AddressOf f.Display_Tips_On
            AddHandler c.MouseLeave, AddressOf f.Display_Tips_Off

            For Each c1 As Control In c.Controls

                AddHandler c1.MouseMove, AddressOf f.Display_Tips_On
                AddHandler c1.MouseLeave, AddressOf f.Display_Tips_Off

                For Each c2 As Control In c1.Controls

                    AddHandler c2.MouseMove, AddressOf f.Display_Tips_On
                    AddHandler c2.MouseLeave, AddressOf f.Display_Tips_Off

                    If TypeOf c2 Is GroupBox Then

                        For Each c3 As Control In c2.Controls
                            AddHandler c3.MouseMove, AddressOf f.Display_Tips_On
                            AddHandler c3.MouseLeave, AddressOf f.Display_Tips_Off

                            If TypeOf c3 Is GroupBox Then
                                For Each c4 As Control In c3.Controls
                                    AddHandler c4.MouseMove, AddressOf f.Display_Tips_On
                                    AddHandler c4.MouseLeave, AddressOf f.Display_Tips_Off
                                Next
                            End If

                        Next

                    End If
                Next
            Next
        End If
    Next

End Sub
''' <summary>
''' CInt raises an OverflowException for a wait longer than Int32.MaxValue milliseconds; ScriptName
''' is not used.
''' </summary>
Public Sub MyDome_Pause_Top(ByVal DomeWaitForMiliseconds As Long, ByVal ScriptName As String)

    Pause_Soft(CInt(DomeWaitForMiliseconds))

End Sub


''' <summary>
''' The short initial pause comes first, then the flags are polled once a second. An idle DomeAction
''' ends the wait early even if a flag is still set.
''' </summary>
Public Sub Wait_For_Not_Shutter_Command_In_Progres()

    ' add 0.15 sec , some extra time to make sure card got this value "
    Pause_Soft(150)

    Do While st_Ascom_Shutter_Close_InProgress = True Or st_Ascom_Shutter_Open_InProgress = True Or st_Ascom_Shutter_Stop_InProgress = True _
             Or st_Ascom_Shutter_SlewToAlt_InProgress = True

        If DomeAction = Action_Command.Dome_Do_Nothing Then
            Exit Sub
        End If

        Pause_Soft(1000)

    Loop

End Sub

''' <summary>
''' The command word is matched without regard to case. An unknown word or a selector outside 1 to 3
''' queues nothing. For GotoAltitude, the parameter is normalised through My_CDbl and queued as a
''' string, for example "#Shutter_1 GotoAltitude 90".
''' </summary>
Public Sub myDomeShutter_Top_For_Scripts(ByVal ShutterSelector As Byte, ByVal command As String, ByVal parameter As String, ByVal ScriptName As String)
    '#Shutter_1  Or   #Shutter_1 #Shutter1
    '#Shutter_1 Open                          Example                    
    '#Shutter_1 Close                           
    '#Shutter_1 Stop                        
    '#Shutter_1 GotoAltitude 90  ' in degrees

    Select Case command.ToUpper()
        Case "OPEN"
            If ShutterSelector = 1 Then DomeAction_List_Add_Command(Action_Command.Shutter_1_Open, "", "", ScriptName)
            If ShutterSelector = 2 Then DomeAction_List_Add_Command(Action_Command.Shutter_2_Open, "", "", ScriptName)
            If ShutterSelector = 3 Then DomeAction_List_Add_Command(Action_Command.Shutter_3_Open, "", "", ScriptName)
            Exit Sub

        Case "CLOSE"
            If ShutterSelector = 1 Then DomeAction_List_Add_Command(Action_Command.Shutter_1_Close, "", "", ScriptName)
            If ShutterSelector = 2 Then DomeAction_List_Add_Command(Action_Command.Shutter_2_Close, "", "", ScriptName)
            If ShutterSelector = 3 Then DomeAction_List_Add_Command(Action_Command.Shutter_3_Close, "", "", ScriptName)
            Exit Sub

        Case "STOP"
            If ShutterSelector = 1 Then DomeAction_List_Add_Command(Action_Command.Shutter_1_Stop, "", "", ScriptName)
            If ShutterSelector = 2 Then DomeAction_List_Add_Command(Action_Command.Shutter_2_Stop, "", "", ScriptName)
            If ShutterSelector = 3 Then DomeAction_List_Add_Command(Action_Command.Shutter_3_Stop, "", "", ScriptName)
            Exit Sub

        Case "GOTOALTITUDE"
            If ShutterSelector = 1 Then DomeAction_List_Add_Command(Action_Command.Shutter_1_GoToAlt, CStr(My_CDbl(parameter, "TempDecimal", "TempGroup")), "", ScriptName)
            If ShutterSelector = 2 Then DomeAction_List_Add_Command(Action_Command.Shutter_2_GoToAlt, CStr(My_CDbl(parameter, "TempDecimal", "TempGroup")), "", ScriptName)
            If ShutterSelector = 3 Then DomeAction_List_Add_Command(Action_Command.Shutter_3_GoToAlt, CStr(My_CDbl(parameter, "TempDecimal", "TempGroup")), "", ScriptName)

    End Select

End Sub
''' <summary>
''' The card is checked before loading and again just before running. The script runs only when
''' myScript(ScriptName) is True, and Mode is reset to idle at the end whether it ran or not.
''' </summary>
Public Sub ExecuteScript(ByVal ScriptName As String)

    If MiveViaUSB_cardExists_Top(card) = False Then Exit Sub

    Dim myScript As New DomeScriptProcesor
    myScript.ScriptLoad(ScriptName, myScript)
    If myScript(ScriptName) Then

        log.AddToLog(Action_Command.Execute_Script, DomeAzCounter, ScriptName & " - Start")
        DomeAction_List_Log_Add("Script Start: " & ScriptName, "", "")
        If MiveViaUSB_cardExists_Top(card) = True Then

            myScript.RunScript(myScript)
        End If
        log.AddToLog(Action_Command.Execute_Script, DomeAzCounter, ScriptName & " - End")

        DomeAction_List_Log_Add("Script Finish: " & ScriptName, "", "")

    End If

    myScript = Nothing

    Mode = Action_Mode.Dome_Do_Nothing

End Sub
''' <summary>
''' A path that exists is returned unchanged. Otherwise only the file name is kept and placed under
''' App_Root_Directory\Scripts, with .bat added when it has no extension: "open" becomes
''' "...\Scripts\open.bat", while a missing "tools\open.cmd" becomes "...\Scripts\open.cmd".
''' </summary>
Public Function Get_Batch_FileName(ByVal Batch_FileName As String) As String

    Dim myFile As String
    Dim myext As String

    If My.Computer.FileSystem.FileExists(Batch_FileName) = True Then
        Return Batch_FileName
    Else
        myext = My.Computer.FileSystem.GetFileInfo(Batch_FileName).Extension
        myFile = My.Computer.FileSystem.GetFileInfo(Batch_FileName).Name

        If myext = "" Then myFile = myFile & ".bat"
        Batch_FileName = App_Root_Directory & "\Scripts\" & myFile

        Return Batch_FileName
    End If


End Function

''' <summary>
''' The batch runs hidden in its own directory and this call blocks until it exits. Success, a
''' missing file and any exception each end with a two-second message window, and the Process is
''' disposed in every case.
''' </summary>
Public Sub ExecuteBatch(ByVal Batch_File_Name As String, Optional ByVal param2 As String = "")

    Batch_File_Name = Get_Batch_FileName(Batch_File_Name)

    log.AddToLog(Action_Command.Execute_Batch, DomeAzCounter, Batch_File_Name & " - Start")

    Dim myapp As Process = Nothing
    Dim myDirName As String


    Try
        If My.Computer.FileSystem.FileExists(Batch_File_Name) = True Then

            myDirName = My.Computer.FileSystem.GetFileInfo(Batch_File_Name).DirectoryName

            myapp = New Process
            myapp.StartInfo.WorkingDirectory = myDirName
            myapp.StartInfo.FileName = Batch_File_Name
            myapp.StartInfo.Arguments = param2
            myapp.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            myapp.Start()
            myapp.WaitForExit()
            My_Message_Window("Bat file executed ! - " & Batch_File_Name, CStr(2), "Script processor")
        Else
            My_Message_Window("No Bat file ! | " & Batch_File_Name & " |", CStr(2), "Script processor")
        End If
    Catch ex As Exception
        My_Message_Window("There is a problem with Bat file ! | " & Batch_File_Name & " |", CStr(2), "Script processor")
    Finally
        If myapp IsNot Nothing Then myapp.Dispose()
    End Try

    log.AddToLog(Action_Command.Execute_Batch, DomeAzCounter, Batch_File_Name & " - End")

End Sub

End Module
