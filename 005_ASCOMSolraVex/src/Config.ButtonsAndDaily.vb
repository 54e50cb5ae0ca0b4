' Backs the setup form's buttons: resetting settings to their defaults, saving and loading the
' config file, sending the config to the card, starting calibrations, exchanging data with the
' telescope, picking files, showing the selected planet's rise, set and current position, and
' starting the heating tab. The handlers share My.Settings, the form's Def_ controls, the
' zn_DefUpdated change flag and the module objects card, Global_Telescope, m_Weather and th. Most
' handlers that use card check it for Nothing first. Several telescope handlers create
' Global_Telescope when it is missing and set it to Nothing when done. The two calibration buttons
' only queue the action, set DomeAction and Mode, and close the form.
Option Explicit On

Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports ASCOM.Utilities
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.ComponentModel
Imports ASCOM.DriverAccess

Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "Helper Routines"

    ''' <summary>
    ''' Goes through every property in My.Settings, turns its declared default into the type of the
    ''' value now held, writes it back, and saves once after the loop. Most defaults are converted
    ''' from their string form.
    ''' </summary>
    Public Sub Restore_Defaults_From_App_Settings()
        'https://stackoverflow.com/questions/10471823/resetting-and-clearing-all-vb-net-user-settings

        For Each prop As Object In My.Settings.Properties
            ' The property name is the key for the My.Settings indexer, both for reading the
            ' current value and for writing the default back.
            Dim One_Setting_Cmd As Object = prop.Name
            Dim Default_Setting As Object = Nothing

            ' The case is chosen by the type of the value now stored, not by the declared property
            ' type. A type not listed only shows a message and keeps the value it holds.
            Select Case My.Settings(One_Setting_Cmd).GetType.FullName
                Case "System.String"
                    Default_Setting = prop.DefaultValue.ToString()
                Case "System.Integer"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Integer)
                Case "System.Int32"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Integer)
                Case "System.Int64"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Long)
                Case "System.Long"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Long)
                Case "System.Double"
                    Default_Setting = CType(prop.DefaultValue, Double)
                Case "System.DateTime"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Date)
                Case "System.Boolean"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Boolean)
                Case "System.Byte"
                    Default_Setting = CType(prop.DefaultValue.ToString(), Byte)
                Case Else
                    My_Msg_Box("Save Settings - Unhandlet settings type", MsgBoxStyle.Information, "")
                    Default_Setting = My.Settings(One_Setting_Cmd)
            End Select
            ' Every property is written back, including unhandled types, which get their own value
            ' again.
            My.Settings(One_Setting_Cmd) = Default_Setting
        Next
        ' The single Save comes after the loop, so a conversion that throws on a bad default stops
        ' the loop and leaves the changes made so far unsaved.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Restores one observatory's defaults. It saves the form, backs up the inertia table, swaps in
    ''' the default table and resets the settings. It then loads the default ini for the card type
    ''' and saves to the config file. The order matters: the reset must come before the load, or the
    ''' ini values would be wiped.
    ''' </summary>
    Sub RestoreDefaultsSettings()
        Dim Def_Card_Type_String As String

        ' The form is saved first because the file names below come from the form's text boxes.
        SaveSettings()          'Zapisz obecne ant zeby imiona plikow byly ok

        ' The default ini is named after the card type, with spaces made underscores, and the
        ' inertia table after the dome type, as Class_Dome_Types names it. For example,
        ' "MiveVia Arduino Dome v10 f13" gives "MiveVia_Arduino_Dome_v10_f13.ini" and "MiveVia 3M"
        ' gives "MiveVia_DomeInertia_Table_3M.txt".
        Def_Card_Type_String = Def_Dome_Type.Text.Replace(" ", "_")                ' Replace spaces with underscores
        Dim Def_Card_Sn_String As String = Def_Card_Type.Text.Replace(" ", "_")
        ' Used only as the backup suffix, so "Name.txt" is copied to "Name_yyyy-MM-dd.txt".
        Dim everyday As String = Format(Now, "yyyy-MM-dd")                       'zawsze aktualna data


        ' Both default files sit in a _Def_Config_Files folder inside the parent of the
        ' application directory, beside the program folder.
        Dim DefFileName = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\_Def_Config_Files\" & Def_Card_Sn_String & ".ini"
        Dim pfname_Inertia = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\_Def_Config_Files\MiveVia_DomeInertia_Table_" & Def_Dome_Type.Text.Replace("MiveVia ", "").Replace(" ", "") & ".txt"

        Try
            Try
                ' CopyFile is called without overwrite, so a second restore on the same day throws
                ' when that day's backup already exists. The empty Catch swallows it, keeps the
                ' first backup, and lets the delete and copy below still run.
                If My.Computer.FileSystem.FileExists(DefaultProgramDomeInertiaTableFileName) Then
                    ' Replace removes every ".txt" in the path, not only the extension at the end.
                    Dim BackUpFileName As String = DefaultProgramDomeInertiaTableFileName.Replace(".txt", "") & "_" & everyday & ".txt"    'kopia stara z data
                    My.Computer.FileSystem.CopyFile(DefaultProgramDomeInertiaTableFileName, BackUpFileName)
                End If
            Catch ex As Exception

            End Try


            ' If the default table for this dome type is missing, the delete still happens and the
            ' program is left with no inertia table. Any failure in this block is swallowed by the
            ' outer Try, and the settings reset below runs regardless.
            If My.Computer.FileSystem.FileExists(DefaultProgramDomeInertiaTableFileName) Then
                My.Computer.FileSystem.DeleteFile(DefaultProgramDomeInertiaTableFileName)                    ' Delete Setting file
            End If
            If My.Computer.FileSystem.FileExists(pfname_Inertia) Then
                My.Computer.FileSystem.CopyFile(pfname_Inertia, DefaultProgramDomeInertiaTableFileName)     ' Copy default setting  
            End If


        Catch ex As Exception

        End Try
        ' LoadSettings runs on the reset defaults, before the per-card ini is applied on top of
        ' them.
        My.Settings.Reset()                                                                                     ' Reset setting to default  
        LoadSettings()
        Settings_Load_From_File(DefFileName)
        ' When the config path in the text box points to no existing file, it falls back to
        ' MiveVia_Config.ini in the parent of the application directory. The save below then
        ' writes to that path.
        If My.Computer.FileSystem.FileExists(Def_Load_Save_Config_ToFile.Text) = False Then
            Dim NewFileName As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\MiveVia_Config.ini"
            Def_Load_Save_Config_ToFile.Text = NewFileName
        End If

        Settings_Save_To_File(Def_Load_Save_Config_ToFile.Text)                                                 ' Save current config 

        ' Thermometers are told to restore their defaults only when that object exists.
        If th IsNot Nothing Then th.Command = Class_Thermometers.st_Command.restore_default_settings
        My_Msg_Box("Please remeber to set the connection parameters with the card" & vbNewLine & "in MiveVia Arduino Card tab.", MsgBoxStyle.Information, "Info")
        ' Stores the state loaded from the default ini and the possibly changed config path.
        SaveSettings()

    End Sub

#End Region

#Region "Button Routines"

    Private Sub Button_Exit_Click(sender As Object, e As EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The change flag is cleared only when the user confirms. Cancel leaves it as it was.
    ''' </summary>
    Private Sub ButtonSaveSettings_Click(sender As Object, e As EventArgs) Handles ButtonSaveSettings.Click

        If My_Msg_Box("Do You want to Save Settings?", MsgBoxStyle.OkCancel, "Save Settings") = MsgBoxResult.Ok Then
            SaveSettings()
            zn_DefUpdated = False
        End If
    End Sub

    Private Sub Button_Send_Config_To_Card_Click(sender As Object, e As EventArgs) Handles Button_Send_Config_To_Card.Click
        ' The text shown in the card type box is first mapped by Get_Card_Type_From_Card_Type_Top
        ' before the settings are sent.
        Dim Def_Card_Type_String As String = Get_Card_Type_From_Card_Type_Top(Def_Card_Type.Text)
        Send_Settings_To_Card(Def_Card_Type_String)
    End Sub

    Public Sub Button_RestoreDefault_Click(sender As Object, e As EventArgs) Handles Button_Restore_Default.Click
        Dim MyDomeName As String = Def_Dome_Type.Text
        Dim Result As MsgBoxResult = My_Msg_Box("Do You want to Restore Default Settings for observatory: " & vbNewLine &
                                                MyDomeName & " ?", MsgBoxStyle.OkCancel, "Restore Default")

        If Result = MsgBoxResult.Ok Then
            RestoreDefaultsSettings()

            ' The first-run flag is cleared after the restore has finished, so the reset inside it
            ' cannot leave this flag at its default. The check box and the setting are both set
            ' before the final save.
            Def_Driver_First_Run.CheckState = CheckState.Unchecked
            My.Settings.Def_Driver_First_Run = False
            SaveSettings()
        End If

    End Sub

    ''' <summary>
    ''' The text box is refilled from the stored setting even when no card is connected, so it then
    ''' shows the last stored park position.
    ''' </summary>
    Private Sub ButtonSetParkPosition_Click(sender As Object, e As EventArgs) Handles ButtonSetParkPosition.Click
        If card IsNot Nothing Then card.setPark(m_ScriptName)
        Def_DomeParkPosition.Text = CStr(My.Settings.Def_DomeParkPosition)
    End Sub

    ''' <summary>
    ''' Same pattern as the park button: the card call is skipped without a card, and the box still
    ''' shows the stored home position.
    ''' </summary>
    Private Sub Button_Set_HomeSensor_Position_Click(sender As Object, e As EventArgs) Handles Button_Set_HomeSensor_Position.Click
        If card IsNot Nothing Then card.setHome(m_ScriptName)
        Def_DomeHomePosition.Text = CStr(My.Settings.Def_DomeHomePosition)
    End Sub 'Ustaw nowy Home jako pozycja py podawanie bierzacego


    ''' <summary>
    ''' Nothing here runs or waits for the calibration. It is queued in the action list, marked in
    ''' DomeAction and Mode, and the form closes.
    ''' </summary>
    Private Sub ButtonCalibrate_Click(sender As Object, e As EventArgs) Handles ButtonCalibrate.Click

        Dim Result As MsgBoxResult
        Result = My_Msg_Box("Do you want start dome calibration?" & vbNewLine & "Do not manually move dome while calibration in progress !!!", MsgBoxStyle.OkCancel, "Calibrate Dome Encoder")

        If Result = MsgBoxResult.Ok Then
            DomeAction_List_Add_Command(Action_Command.Dome_Calibrate_Encoder, "", "", m_ScriptName)           'Act Task list
            DomeAction = Action_Command.Dome_Calibrate_Encoder
            Mode = Action_Mode.Calibrate_Encoder
            'calibration process 

            Me.Close()

        End If

    End Sub


    ''' <summary>
    ''' Same pattern as encoder calibration, with the motor inertia action and mode.
    ''' </summary>
    Private Sub Button_Calibrate_Engine_Click(sender As Object, e As EventArgs) Handles Button_Calibrate_Engine.Click
        Dim Result As MsgBoxResult = My_Msg_Box("Do You want start Dome Inertia Calibration", MsgBoxStyle.OkCancel, "Dome Inertia Calibration")
        If Result = MsgBoxResult.Ok Then
            DomeAction_List_Add_Command(Action_Command.Dome_Calibrate_Motor_Inertia, "", "", m_ScriptName)           'Act Task list
            DomeAction = Action_Command.Dome_Calibrate_Motor_Inertia
            Mode = Action_Mode.Calibrate_Dome_Inertia
            'calibration process 

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the telescope object if one exists and otherwise creates it. In both cases the
    ''' reference is set to Nothing after the dialog, so an existing one is dropped too.
    ''' </summary>
    Public Sub ScopeSetupDialog()
        If Global_Telescope IsNot Nothing Then               'jesli jest aktualne polaczenie to nie powtarzaj
            Global_Telescope.SetupDialog()
        Else
            Global_Telescope_Init()
            Global_Telescope.SetupDialog()
        End If
        Global_Telescope = Nothing  ' rozlacz

    End Sub

    Private Sub ButtonSelectScope_Click(sender As Object, e As EventArgs) Handles ButtonSelectScope.Click
        ScopeSetupDialog()
    End Sub

    ''' <summary>
    ''' Unlike the site buttons, this one never creates the telescope object. It needs one already
    ''' set and connected, and then copies its current Az and Alt into the park boxes.
    ''' </summary>
    Private Sub ButtonGetCurrentPosition_Click(sender As Object, e As EventArgs) Handles ButtonGetCurrentPosition.Click
        If Global_Telescope IsNot Nothing Then
            If Global_Telescope.Connect Then
                Def_TelescopeAtPark_Az.Text = CStr(Global_Telescope.Az)
                Def_TelescopeAtPark_Alt.Text = CStr(Global_Telescope.Alt)
            Else
                My_Msg_Box("Telescope is not connected", MsgBoxStyle.Critical, "Telescope")
            End If
        Else
            My_Msg_Box("Telescope is not on" & vbNewLine & "Turn on telescope power relay", MsgBoxStyle.Critical, "Telescope")
        End If


    End Sub

    ''' <summary>
    ''' Sends the PC clock as UTC. Without a telescope object the click does nothing and shows no
    ''' message.
    ''' </summary>
    Private Sub Button_SetTime_Click(sender As Object, e As EventArgs) Handles Button_SetTime.Click

        If Global_Telescope IsNot Nothing Then

            Global_Telescope.UTCDate = Now.ToUniversalTime()

        End If

        'ustawienie czasu
    End Sub

    ''' <summary>
    ''' The dialog result is not checked. On cancel FileName keeps the preset value, so the text box
    ''' is left as it was.
    ''' </summary>
    Private Sub Button_Select_Current_Wether_FileName_Click(sender As Object, e As EventArgs) Handles Button_Select_Current_Wether_FileName.Click
        OpenFileDialog1.FileName = Def_Weather_CurrentData_FileName.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_CurrentData_FileName.Text = OpenFileDialog1.FileName

    End Sub
    Private Sub Button_Select_CloudSensor_Status_FileName_Click(sender As Object, e As EventArgs) Handles Button_Select_CloudSensor_Status_FileName.Click
        OpenFileDialog1.FileName = Def_Weather_Current_Sky_Condition_Log_Filename.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_Current_Sky_Condition_Log_Filename.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' IsNumeric accepts decimals, and CInt rounds half to even, so "2.5" sets an interval of 2 and
    ''' "3.5" sets 4.
    ''' </summary>
    Private Sub Def_WeatherScanInterval_TextChanged(sender As Object, e As EventArgs) Handles Def_WeatherScanInterval.TextChanged
        If m_Weather IsNot Nothing AndAlso IsNumeric(Def_WeatherScanInterval.Text) Then
            ' Applied at once only when the weather object exists and the text is a number (the
            ' mask raises this event with prompt characters while the form is built).
            m_Weather.RefreshInterval = CInt(Def_WeatherScanInterval.Text)
            zn_DefUpdated = True
        End If
    End Sub


    ''' <summary>
    ''' The name is resolved through log.GetLogFileName and wrapped in quotes, so a path with spaces
    ''' reaches notepad as one argument.
    ''' </summary>
    Private Sub Button_ViewLog_ASCOM_Click(sender As Object, e As EventArgs) Handles Button_ViewLog_ASCOM.Click
        MsgBox("To trzeba poprawić")
        Dim FileName As Object = log.GetLogFileName(DefaultProgramLogASCOMFileName)
        Dim cmd As String = """" & CStr(FileName) & """"
        Process.Start("notepad.exe", cmd)
    End Sub

    Private Sub Button_ViewLog_Click(sender As Object, e As EventArgs) Handles Button_ViewLog.Click
        MsgBox("To trzeba poprawić")
        Dim FileName As Object = log.GetLogFileName(DefaultProgramLogFileName)
        Dim cmd As String = """" & CStr(FileName) & """"
        Process.Start("notepad.exe", cmd)
    End Sub

    ''' <summary>
    ''' Opens the map points file the same way as the logs, through log.GetLogFileName and a quoted
    ''' path.
    ''' </summary>
    Private Sub Button_View_MapPoint_File_Click(sender As Object, e As EventArgs) Handles Button_View_MapPoint_File.Click
        Dim FileName As Object = log.GetLogFileName(DefaultProgramMapPointsFileName)
        Dim cmd As String = """" & CStr(FileName) & """"
        Process.Start("notepad.exe", cmd)

    End Sub

    ''' <summary>
    ''' The value from setposition is shown and then parsed back from the text to a Double for the
    ''' card. Both steps use the current culture, so the round trip keeps the value.
    ''' </summary>
    Private Sub Button_Def_Rotate_Range_From_Click(sender As Object, e As EventArgs) Handles Button_Def_Rotate_Range_From.Click
        Def_Rotate_Range_From.Text = CStr(setposition("Rotate From"))
        If card IsNot Nothing Then card.Rotate_Range_From = CDbl(Def_Rotate_Range_From.Text)
    End Sub

    ''' <summary>
    ''' Same as the From button, for the upper end of the rotate range.
    ''' </summary>
    Private Sub Button_Def_Rotate_Range_To_Click(sender As Object, e As EventArgs) Handles Button_Def_Rotate_Range_To.Click
        Def_Rotate_Range_To.Text = CStr(setposition("Rotate To"))
        If card IsNot Nothing Then card.Rotate_Range_To = CDbl(Def_Rotate_Range_To.Text)
    End Sub

    Private Sub Button_About_Click(sender As Object, e As EventArgs) Handles Button_About.Click
        Dim MyAboutBox As New MiveViaAboutBox
        MyAboutBox.Show()

    End Sub

    ''' <summary>
    ''' Same pattern as the weather file pickers: on cancel the preset name comes back unchanged.
    ''' </summary>
    Private Sub Button_select_sqmstatusfile_Click(sender As Object, e As EventArgs) Handles Button_Select_SQM_Status_FileName.Click
        OpenFileDialog1.FileName = Def_Weather_SQM_Status_FileName.Text
        OpenFileDialog1.ShowDialog()
        Def_Weather_SQM_Status_FileName.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' The stored counter is zeroed whether or not a card is connected. Only with a card is the
    ''' card counter reset and DomeRotateCounter read back from the card, not from the setting.
    ''' </summary>
    Private Sub Button_ResetDerotateCounter_Click(sender As Object, e As EventArgs) Handles Button_ResetDerotateCounter.Click
        My.Settings.Def_Dome_Counter_Rotate = 0            'This is only for display purposes and is not connected to card program
        If card IsNot Nothing Then
            card.CardRotateCounter_Reset()
            DomeRotateCounter = CLng(card.CardRotateCounter_Read)    ' Don't uses Setting dubg reding and card time delay onnectionn is possible

        End If
    End Sub

    ''' <summary>
    ''' Saves to the path in the text box, and only after OK.
    ''' </summary>
    Private Sub Button_Save_Config_To_File_Click(sender As Object, e As EventArgs) Handles Button_Save_Config_To_File.Click
        Dim My_Result As MsgBoxResult
        My_Result = My_Msg_Box("Do you want to save configuration to file: " & vbNewLine & My.Settings.Def_Load_Save_Config_ToFile,
                               MsgBoxStyle.OkCancel, "Save Config")
        If My_Result = MsgBoxResult.Ok Then
            Settings_Save_To_File(Def_Load_Save_Config_ToFile.Text)
        End If
    End Sub

    ''' <summary>
    ''' Loads from the path in the text box, and only after OK.
    ''' </summary>
    Private Sub Button_Load_Config_From_File_Click(sender As Object, e As EventArgs) Handles Button_Load_Config_From_File.Click
        Dim My_Result As MsgBoxResult
        My_Result = My_Msg_Box("Do you want to load configuration from file: " & vbNewLine & My.Settings.Def_Load_Save_Config_ToFile,
                               MsgBoxStyle.OkCancel, "Load Config")
        If My_Result = MsgBoxResult.Ok Then
            Settings_Load_From_File(Def_Load_Save_Config_ToFile.Text)
        End If

    End Sub

    ''' <summary>
    ''' The path goes through log.GetLogFileName so that its folder can serve as the dialog's start
    ''' folder. Since FileName is preset, a cancel returns that name and the text box keeps the same
    ''' path.
    ''' </summary>
    Private Sub Button_Select_FileName_For_Save_Load_Config_Click(sender As Object, e As EventArgs) Handles Button_Select_FileName_For_Save_Load_Config.Click
        Dim pfname As String = Def_Load_Save_Config_ToFile.Text

        pfname = log.GetLogFileName(pfname)
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(pfname)
        OpenFileDialog1.FileName = pfname
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            Def_Load_Save_Config_ToFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' The selected text is parsed with My_CDbl and rounded by CInt. The compare precision is
    ''' derived from the stored setting, so both hold the same integer, for example "2" gives 2 for
    ''' both.
    ''' </summary>
    Private Sub Def_Precision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Def_Precision.SelectedIndexChanged
        My.Settings.Def_Precision = CInt(My_CDbl(Def_Precision.Text, "TempDecimal", "TempGroup"))
        DomePositionComparePrecision = CInt(My_CDbl(CStr(My.Settings.Def_Precision), "TempDecimal", "TempGroup"))
    End Sub

    ''' <summary>
    ''' Creates the telescope object if it is missing. On any exception only a message is shown and
    ''' the line that sets the reference to Nothing is skipped, so the object stays set.
    ''' </summary>
    Private Sub Button_Get_Site_Info_From_Scope_Click(sender As Object, e As EventArgs) Handles Button_Get_Site_Info_From_Scope.Click

        Try
            If Global_Telescope Is Nothing Then
                Global_Telescope_Init()
            End If

            ' Site_Lat_Long_Elevation is read with the telescope type before the latitude,
            ' longitude and elevation properties. Its result is held in Temp and not used further
            ' here.
            Dim Temp As Object = Global_Telescope.Site_Lat_Long_Elevation(My.Settings.Def_Telescope_Type)
            ' DegreesToDMS gives a dd° mm' ss" string, which is split again into degrees, minutes,
            ' seconds and sign.
            Dim LatDD As String = ASCOMUtilitiesUtil.DegreesToDMS(Global_Telescope.Site_Latitude)               'In Degree Minute Second string dd° mm' ss"
            Dim LongDD As String = ASCOMUtilitiesUtil.DegreesToDMS(Global_Telescope.Site_Longitude)             'In Degree Minute Second string dd° mm' ss"

            Def_Site_Elevation.Text = CStr(Global_Telescope.Site_Elevation).Trim

            Dim MyDeg As Double
            Dim MyMin As Double
            Dim MySec As Double
            Dim MySign As String = ""

            ' Only a "+" sign gives N. Any other sign, including an empty one, gives S, and the
            ' same rule gives E or W for longitude below.
            Degrees_To_DD_MM_SS_Sign(LatDD, MyDeg, MyMin, MySec, MySign)
            If MySign = "+" Then
                Def_Site_Latitude_Direction.Text = "N"
            Else
                Def_Site_Latitude_Direction.Text = "S"
            End If
            Def_Site_Latitude_Degrees.Text = CStr(MyDeg)
            Def_Site_Latitude_Minutes.Text = CStr(MyMin)
            Def_Site_Latitude_Seconds.Text = CStr(MySec)

            Degrees_To_DD_MM_SS_Sign(LongDD, MyDeg, MyMin, MySec, MySign)
            If MySign = "+" Then
                Def_Site_Longitude_Direction.Text = "E"
            Else
                Def_Site_Longitude_Direction.Text = "W"
            End If
            Def_Site_Longitude_Degrees.Text = CStr(MyDeg)
            Def_Site_Longitude_Minutes.Text = CStr(MyMin)
            Def_Site_Longitude_Seconds.Text = CStr(MySec)

            ' Marks the form as changed so the new site values are saved, then repaints and drops
            ' the telescope reference.
            zn_DefUpdated = True
            Me.Refresh()
            Global_Telescope = Nothing

        Catch ex As Exception
            My_Msg_Box("There is the problem with get Site Info from telescope", MsgBoxStyle.Information, "")

        End Try
    End Sub

    Private Sub Button_Set_Site_Info_Into_Scope_Click(sender As Object, e As EventArgs) Handles Button_Set_Site_Info_Into_Scope.Click

        Try
            If Global_Telescope Is Nothing Then
                Global_Telescope_Init()
            End If

            ' Invokes the property setter with the telescope type, and the 0 is simply the value
            ' passed in. The exchange with the telescope happens inside Site_Lat_Long_Elevation.
            Global_Telescope.Site_Lat_Long_Elevation(My.Settings.Def_Telescope_Type) = 0

            Global_Telescope = Nothing

        Catch ex As Exception
            My_Msg_Box("There is the problem with Set Site Info into then telescope", MsgBoxStyle.Information, "")

        End Try
    End Sub

    ''' <summary>
    ''' FileName is cleared before the dialog, so a cancel returns "" and the check below keeps the
    ''' old path.
    ''' </summary>
    Private Sub Button_Select_Telescope_FileSystem_FileName_Click(sender As Object, e As EventArgs) Handles Button_Select_Telescope_FileSystem_FileName.Click
        Dim pfname As String = My.Settings.Def_TelescopeStatusFileName
        pfname = log.GetLogFileName(pfname)
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetParentPath(pfname)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            Def_TelescopeStatusFileName.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' True registers the local server and False, in the handler below, unregisters it.
    ''' </summary>
    Private Sub Button_Reg_ASCOM_Click(sender As Object, e As EventArgs) Handles Button_Reg_ASCOM.Click
        ASCOM_Local_Server_Register(True)
    End Sub

    Private Sub Button_UnReg_ASCOM_Click(sender As Object, e As EventArgs) Handles Button_UnReg_ASCOM.Click
        ASCOM_Local_Server_Register(False)
    End Sub

    ''' <summary>
    ''' Sends a reset command to the board with the Main role. The seven empty strings fill the
    ''' command's parameters.
    ''' </summary>
    Private Sub reset_Soft_Master_Click(sender As Object, e As EventArgs) Handles reset_Soft_Master.Click
        If card IsNot Nothing Then card.Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.Reset, "", "", "", "", "", "", "")
    End Sub

    ''' <summary>
    ''' Same reset command, sent to the board with the Rotary role.
    ''' </summary>
    Private Sub reset_Soft_Slave_Click(sender As Object, e As EventArgs) Handles reset_Soft_Slave.Click
        If card IsNot Nothing Then card.Arduino_Command(CardIo.TBoardRole.Rotary, ArduinoLibrary.Arduino.Commands.Reset, "", "", "", "", "", "", "")
    End Sub

#End Region

#Region "Daily"
    ''' <summary>
    ''' Looks up the object named in the selector, computes its position for the current time, and
    ''' writes it to the labels. Rise, set and RA are formatted as hours, while Alt, Az and Dec are
    ''' formatted as degrees.
    ''' </summary>
    Private Sub Daily_Script_Display_Planet_Value()
        Dim MyPLanet As New Planet_Struct                           'my planet structure
        MyPLanet = Get_Planet(Def_Daily_Object_Selector.Text)  'get planet info
        Calculate_Current_Sun_Moon_Position(MyPLanet, Now)         'calculate  current sun position

        Planet_Rise_Label.Text = FmtSexaHour(MyPLanet.Rise_Time, False)
        Planet_Set_Label.Text = FmtSexaHour(MyPLanet.Set_Time, False)

        Planet_ALT_Label.Text = FmtSexa(MyPLanet.Alt, False)
        Planet_AZ_Label.Text = FmtSexa(MyPLanet.Az, False)

        Planet_RA_Label.Text = FmtSexaHour(MyPLanet.Ra, False)
        Planet_DEC_Label.Text = FmtSexa(MyPLanet.Dec, False)


    End Sub

#End Region

    ''' <summary>
    ''' The labels are filled only when the selection changes, so they show a snapshot of that
    ''' moment and are not refreshed as time passes.
    ''' </summary>
    Private Sub Def_Daily_Object_Selector_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Def_Daily_Object_Selector.SelectedIndexChanged
        Daily_Script_Display_Planet_Value()
    End Sub


#Region "Heating"

    ''' <summary>
    ''' The lists must be filled before the index is set, because setting SelectedIndex to 0 on an
    ''' empty list throws.
    ''' </summary>
    Private Sub Heating_Setup_Init()
        Heating_Fill_DropBoxs_List()
        Selected_Sensor_Idx.SelectedIndex = 0

    End Sub

#End Region


End Class
