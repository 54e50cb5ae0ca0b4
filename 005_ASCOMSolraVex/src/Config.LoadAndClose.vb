' Runs the configuration window's open and close. On load it fills the option lists and refuses to
' stay open while a dome action is running. It then either writes default settings to an
' unregistered ASCOM profile or loads the stored profile into the controls. After that it attaches
' change handlers so that any later edit sets zn_DefUpdated and is logged. On close it pushes the
' rotate-range fields into card, offers to save if anything was edited, refreshes the main form's
' sensor grid and stores window positions. st_emergency_exit links the two: the load-time refusal
' sets it so the close path is skipped.
Option Explicit On

#Region "Imports"

Imports System.ComponentModel
Imports System.Math
Imports System.Runtime.CompilerServices

#End Region

Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True by DefUpdated and read in FormClosing to decide whether to ask about saving.
    ''' </summary>
    Public zn_DefUpdated As Boolean = False
    ''' <summary>
    ''' Declared without a type, so it holds an Object. Config_Load sets it just before its own
    ''' Close call.
    ''' </summary>
    Dim st_emergency_exit = False      'System variable  , differentiate between "X" Form Close or Emergency Exit
    Dim m_ScriptName As String = "Config Window"

    Public Sub New()


        ' This call is required by the designer.
        InitializeComponent()

        Dome_TopLevel_Command.Quick_Help_Add_Handler_To_ConfigForm(Me)

    End Sub

    Private Sub Config_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' When the load refused to open the window, the flag is reset and every close step is
        ' skipped: card values, the save prompt, the grid refresh and the position saves.
        If (st_emergency_exit = True) Then
            st_emergency_exit = False
            Exit Sub
        End If

        ' These three card values are updated from the text fields on every normal close, whether
        ' or not the user then chooses to save.
        If card IsNot Nothing Then
            card.Rotate_Range_From = My_CDbl(Def_Rotate_Range_From.Text, "TempDecimal", "TempGroup")
            card.Rotate_Range_To = My_CDbl(Def_Rotate_Range_To.Text, "TempDecimal", "TempGroup")


            card.Max_Derotate_Angle = My_CDbl(Def_Rotate_Range_Max_Angle.Text, "TempDecimal", "TempGroup")
        End If


        ' Cancel here only skips SaveSettings. e.Cancel is never set, so the window closes either
        ' way.
        If (zn_DefUpdated = True) Then
            If (My_Msg_Box("Save Settings?", MsgBoxStyle.OkCancel, "") = MsgBoxResult.Ok) Then
                SaveSettings()
            End If
        End If

        If (MiveViaMainForm IsNot Nothing) Then
            Form_Location_Point_Save(MiveViaMainForm, FormNameId.MiveViaMain)

            ' The rows are cleared first, so Display_InternalSensors rebuilds the grid instead of
            ' adding to the old rows.
            MiveViaMainForm.DataGridView_Sensors.Rows.Clear()
            MiveViaMainForm.Display_InternalSensors()

            DomeAction_List_Log_Add("Close Config Window", "", "")
        End If

        Form_Location_Point_Save(Me, FormNameId.MiveViaConfig)
        setupForm = Nothing


        If quick_Help_Form IsNot Nothing Then
            quick_Help_Form.Close()
        End If

    End Sub

    Private Sub Config_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Set_Dome_Profile()

        Dim Card_Type = New Class_Card_Types

        Card_Type.Set_Combo_Box_List(Def_Card_Type)

        Dim Dome_Type = New Class_Dome_Types

        Dome_Type.Set_Combo_Box_List(Def_Dome_Type)

        'https://stackoverflow.com/questions/1762470/combobox-list-in-combobox-vb-net

        For Each comm_mod In System.Enum.GetNames(GetType(ArduinoLibrary.ArduinoDevice.Communication_Mode_Enum))
            Def_Arduino_Communication_Mode.Items.Add(comm_mod)
        Next


        Heating_Setup_Init()

        ' This check comes after the combo boxes and heating setup are filled. It comes before the
        ' window position and the settings are read, so a refused open touches neither.
        If (Mode <> Action_Mode.Dome_Do_Nothing) Then
            My_Msg_Box("Stop all dome operations before open Config window", MsgBoxStyle.Information, "")
            st_emergency_exit = True
            Me.Close()
            Exit Sub
        End If

        Form_Location_Point_Set(Me, FormNameId.MiveViaConfig)

        ' With no registered profile, the defaults are written to My.Settings and then saved to
        ' the profile, and LoadSettings is not called. Otherwise the profile is read into
        ' My.Settings, saved and reloaded, and then LoadSettings copies it into the controls.
        If (AscomProfileIsRegistered(DomeProfile, csDriverID, csDriverDescription) = False) Then
            RestoreMyDefaultsSettings()
            My.Settings.Save()
            Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selSave)
        Else

            Config_Read_Write_to_Registry(DomeProfile, csDriverID, csDriverDescription, TReadWriteSelector.selLoad)

            My.Settings.Save()
            My.Settings.Reload()

            LoadSettings()
        End If


        ' The text is compared as a number, so a value of "0" is replaced with 360.
        If (Def_DomeAzCounterFor360.Text = 0) Then
            Def_DomeAzCounterFor360.Text = 360
        End If

        ' While a telescope is connected, its type, park sensor and park method fields and the
        ' selection button are locked.
        If (Global_Telescope IsNot Nothing) Then
            If Global_Telescope.Connect = True Then
                Def_Telescope_Type.Enabled = False
                Def_TelescopeParkSensorType.Enabled = False
                Def_TelescopeParkMethod.Enabled = False

                ButtonSelectScope.Enabled = False
            End If
        End If

        ' The handlers are attached only after the settings have been loaded into the controls, so
        ' filling them during load does not set zn_DefUpdated. Only two levels are scanned: the
        ' direct children of each tab page, and the children of group boxes on those pages. Check
        ' boxes are wired only when they sit inside a group box.
        For Each tab_control As Control In ConfigTabs.Controls

            For Each ctrl As Control In tab_control.Controls

                Dim isTExtBox = TypeOf ctrl Is System.Windows.Forms.TextBox
                Dim isMaskedTExtBox = TypeOf ctrl Is System.Windows.Forms.MaskedTextBox
                Dim isComboBox = TypeOf ctrl Is System.Windows.Forms.ComboBox
                Dim isGroupBox = TypeOf ctrl Is System.Windows.Forms.GroupBox


                If (isTExtBox = True) Then
                    Dim text_Box = DirectCast(ctrl, TextBox)

                    ' Text boxes use ModifiedChanged rather than TextChanged, so DefUpdated fires
                    ' when the Modified flag changes, not on every keystroke.
                    AddHandler text_Box.ModifiedChanged, AddressOf DefUpdated

                End If

                If (isMaskedTExtBox = True) Then
                    Dim masked_Text_Box = DirectCast(ctrl, MaskedTextBox)

                    AddHandler masked_Text_Box.TextChanged, AddressOf DefUpdated

                End If

                If (isComboBox = True) Then
                    Dim combo_Box = DirectCast(ctrl, ComboBox)

                    AddHandler combo_Box.TextChanged, AddressOf DefUpdated

                End If

                If (isGroupBox = True) Then

                    For Each ctrl_insideGroupBox As Control In ctrl.Controls

                        Dim isInGroup_TextBox = TypeOf ctrl_insideGroupBox Is System.Windows.Forms.TextBox
                        Dim isInGroup_MaskedTextBox = TypeOf ctrl_insideGroupBox Is System.Windows.Forms.MaskedTextBox
                        Dim isInGroup_ComboBox = TypeOf ctrl_insideGroupBox Is System.Windows.Forms.ComboBox
                        Dim isInGroup_CheckBox = TypeOf ctrl_insideGroupBox Is System.Windows.Forms.CheckBox

                        If (isInGroup_TextBox = True) Then
                            Dim text_Box = DirectCast(ctrl_insideGroupBox, TextBox)

                            AddHandler text_Box.ModifiedChanged, AddressOf DefUpdated

                        End If

                        If (isInGroup_MaskedTextBox = True) Then
                            Dim masked_Text_Box = DirectCast(ctrl_insideGroupBox, MaskedTextBox)

                            AddHandler masked_Text_Box.TextChanged, AddressOf DefUpdated

                        End If

                        If (isInGroup_ComboBox = True) Then
                            Dim combo_Box = DirectCast(ctrl_insideGroupBox, ComboBox)

                            AddHandler combo_Box.TextChanged, AddressOf DefUpdated
                        End If


                        If (isInGroup_CheckBox = True) Then
                            Dim check_Box = DirectCast(ctrl_insideGroupBox, CheckBox)

                            AddHandler check_Box.CheckedChanged, AddressOf DefUpdated
                        End If

                    Next
                End If

            Next

        Next

        Daily_Script_Display_Planet_Value()

        ' The port list is appended to the combo box's existing items.
        Def_Arduino_COM_Port_Number.Items.AddRange(ArduinoLibrary.ArduinoDevice.comPort_List_Get)

        If (quick_Help_Form IsNot Nothing) Then
            quick_Help_Form.Close()
        End If

        If (th IsNot Nothing) Then
            Display_Heaters_Grid("ALL")
        End If

        If (card IsNot Nothing) Then

            Dim s1 As String = "NotSet"
            Dim s2 As String = "NotSet"
            ' The cloud sensor index setting serves as the temperature limit between clear and
            ' cloudy.
            Dim SafeTemperature As Double = My.Settings.Def_Cloud_Sensor_Index
            Dim s3 As String = "NotSet"
            Dim s4 As String = "NotSet"
            Dim s5 As String = "NotSet"

            If th IsNot Nothing Then

                s1 = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Pirometer_Sensor)
                s2 = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Temperature_Out)

                s3 = th.Thermometer_Value(Class_Thermometers.Thermometer_Id.Shutter_Program_Temperature_Pirometer_Cloud_Sensor)

                ' s3 is a string compared against a Double through implicit conversion. For
                ' example, s3 = "-20" with a limit of -15 gives "<" and "Clear ".
                If (s3 <= SafeTemperature) Then

                    s4 = "<"
                    s5 = "Clear "

                Else

                    s4 = ">"
                    s5 = "Cloudy"

                End If

            End If

            ' s3 is read as its own sensor value, not computed from s1 and s2. If th is Nothing,
            ' all three show "NotSet".
            Label_Cidx_1.Text = "(" & s1 & ") - (" & s2 & ") = " & s3

            ' With the example above, this reads "it is < -15  then: Clear ".
            Label_Cidx_2.Text = "it is " & s4 & " " & SafeTemperature & "  then: " & s5

        End If

    End Sub

    ''' <summary>
    ''' The flag is set before the Try, so it stays True even if the logging below fails. The
    ''' sender's members are late-bound, and any exception is silently discarded.
    ''' </summary>
    Private Sub DefUpdated(sender As Object, e As System.EventArgs)

        zn_DefUpdated = True

        Try

            ' Padding the control name to 50 characters keeps the columns in the change log lined
            ' up.
            Dim filled_property = sender.name.ToString.PadRight(50)
            Dim filled_value = sender.text

            If TypeOf sender Is System.Windows.Forms.CheckBox Then
                ' Check boxes have their CheckState logged instead of their Text.
                filled_value = sender.checkstate.ToString
            End If

            Dim n As String = Format(Now, "yyyy-MM-dd HH:mm:ss")

            Dim stra As String = n & " | Property: '" & filled_property & "' | new value: '" & filled_value.ToString & "'"

            log.FreeLogAdd(App_Root_Directory & "\Config_Change_Log.txt", stra & vbCrLf)

        Catch ex As Exception

        End Try

    End Sub


    Public ReadOnly Property SelectedCardType() As Class_Card_Types.TCardTypes
        Get
            ' The value is read from the stored settings each time, not from the combo box.
            Return Get_Card_Type_From_Settings_Top()
        End Get
    End Property


    ''' <summary>
    ''' Declining the prompt sends nothing. Only three card types have a send routine. For any other
    ''' type, both message windows still appear but nothing is sent.
    ''' </summary>
    Sub Send_Settings_To_Card(ByVal CardType As Class_Card_Types.TCardTypes)

        If (My_Msg_Box("Do you want send configuration " & vbCrLf &
                       "settings to the card?",
                       MsgBoxStyle.OkCancel, "") = MsgBoxResult.Ok) Then

            My_Message_Window("Sending config parameters", 2, "Card firmware configuration")

            Select Case CardType

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Dome_v10_f13

                    Send_Settings_To_Card_MiveViaArduino_Dome_13()

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_Clamshell_v10_f13

                    Send_Settings_To_Card_MiveViaArduino_Clamshell_13()

                Case Class_Card_Types.TCardTypes.MiveVia_Arduino_RollOffRoof_v10_f13

                    Send_Settings_To_Card_MiveViaArduino_RollOffRoof_13()

            End Select

            My_Message_Window("Send complete", 2, "Card firmware configuration")

        End If

    End Sub

End Class
