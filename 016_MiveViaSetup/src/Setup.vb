''' <summary>
''' Runs a numbered setup wizard for the dome driver. For the chosen language it builds a table of
''' steps, each holding a caption, a command key and an HTML help page, and shows that table as
''' labels, a step combo box and a browser page. Next and Prev move ConfigStep through the table.
''' Action runs the step's command through ConfigAction, and only Done (or Welcome) re-enables Next.
''' A command either opens a fresh ASCOM.SolraVex.Config form with one control focused, or sends a
''' named Action to a late-bound dome object. The two are kept apart: opening the config form
''' disconnects and drops the dome, and a dome action closes the config form.
''' </summary>
Public Class Setup
    ''' <summary>
    ''' One wizard step: Info is the caption on the step label, Command is the key ConfigAction
    ''' dispatches on, Html is the help file name inside the language folder, and Done sets whether
    ''' the label starts enabled.
    ''' </summary>
    Private Structure TConfigLine
        Public Info As String
        Public Command As String
        Public Html As String
        Public Done As Boolean
    End Structure
    ''' <summary>
    ''' Index of the current step in ConfigList, the combo box and the "LabelN" controls;
    ''' ConfigStepNextPrev keeps it within 0..ConfigStep_Last.
    ''' </summary>
    Private ConfigStep As Integer = 0
    ''' <summary>
    ''' Highest valid step index, set to ConfigList.Count - 1, which is 23 for the 24-step lists.
    ''' </summary>
    Private ConfigStep_Last As Integer
    ''' <summary>
    ''' The Config form opened by OpenConfigWindow, or Nothing when no form is held;
    ''' ConfigWindowClose saves and releases it.
    ''' </summary>
    Public ConfigWindow As ASCOM.SolraVex.Config
    ''' <summary>
    ''' Declared without a type, so calls on it are late-bound; Ascom_Dome_Action creates it on
    ''' first use and OpenConfigWindow disconnects and clears it.
    ''' </summary>
    Public Dome
    ''' <summary>
    ''' Step table in wizard order; a step's position is its number everywhere (label name, combo
    ''' item, ConfigStep).
    ''' </summary>
    Private ConfigList As New List(Of TConfigLine)


    ' ************************************
    ' Language change
    ' ************************************
    Private Sub MakeList_PL()
        ' The three MakeList_ subs append the same 24 steps with the same Command and Html in the
        ' same order, and only Info differs, so a step index means the same step in every
        ' language; steps with Command "Nothing" only show their help page.
        ConfigList.Add(Get_CnfLine("Witamy", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Instalacja platformy ASCOM", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Zainstaluj FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Upgrade drivera", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Konfiguracja drivera teleskopu", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź promień kopuły", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz typ karty MiveVia", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Naciśnij przycisk Restore Default", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz typ Home Sensora", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Wybierz sposób zasilania klapy", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Naciśnij Save Settings i Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manualnie przesuń kopułę do pozycji Home Sensora", "Nothing", "MoveDomeToHomeSensor.htm")) ' Manually move dome to HomeSensor
        ConfigList.Add(Get_CnfLine("Zresetuj licznik pozycji DomeAz Encodera", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Zresetuj licznik Dome Rotate Encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Wykonaj procedure kalibracji enkodera", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Wykonaj procedure calibracji bezwładności silnika kopuły", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź pozycję (kąt) Home Sensora ", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź pozycję obserwatorium (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź parametry teleskopu X,Y,Z i Gem", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Wprowadź parametr Telescope SideOfPier", "SideOfPier", "SideOfPier.htm"))
        ConfigList.Add(Get_CnfLine("Driver jest gotowy do pracy", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("Co możesz zrobić jeszcze?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Kontakt do pomocy technicznej", "Nothing", "HelpDesk.htm"))
    End Sub

    ''' <summary>
    ''' English captions; also used for any unrecognised language text.
    ''' </summary>
    Private Sub MakeList_EN()
        ConfigList.Add(Get_CnfLine("Welcome", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Install ASCOM Platform", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Install FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Driver Upgrade", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Configure proper Telescope Driver", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Enter Dome Radius", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Select Card Type", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Press Restore Default Button", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Select HomeSensor type", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Select Shutter power type", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Press Save settings and Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manually move dome to HomeSensor position", "Nothing", "MoveDomeToHomeSensor.htm")) ' Manually move dome to HomeSensor
        ConfigList.Add(Get_CnfLine("Reset Dome Az position encoder", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Rotate encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Encoder", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Motor Inertia", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Enter HomeSensor position angle", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Enter your observatory Site Info (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope X,Y,Z and Gem parameters", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope driver SideOfPier parameters", "SideOfPier", "SideOfPier.htm"))
        ConfigList.Add(Get_CnfLine("Driver is ready to work", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("What can you do next?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Help desk contact", "Nothing", "HelpDesk.htm"))
    End Sub

    ''' <summary>
    ''' Captions for the "Germany" choice; Commands and Html match the other lists one for one.
    ''' </summary>
    Private Sub MakeList_DE()
        ConfigList.Add(Get_CnfLine("Welkomen", "Welcome", "Welcome.htm"))
        ConfigList.Add(Get_CnfLine("Install ASCOM Platform", "Nothing", "ASCOM.htm"))
        ConfigList.Add(Get_CnfLine("Install FTDI Driver", "Nothing", "FTDI.htm"))
        ConfigList.Add(Get_CnfLine("Driver Upgrade", "DriverUpgrade", "Upgrade.htm"))
        ConfigList.Add(Get_CnfLine("Firmware Upgrade", "Nothing", "FirmwareUpgrade.htm"))
        ConfigList.Add(Get_CnfLine("Configure proper Telescope Driver", "SelectTelescope", "Telescope.htm"))
        ConfigList.Add(Get_CnfLine("Enter Dome Radius", "DomeRadius", "DomeRadius.htm"))
        ConfigList.Add(Get_CnfLine("Select Card Type", "CardType", "CardType.htm"))
        ConfigList.Add(Get_CnfLine("Press Restore Default Button", "RestoreDefault", "RestoreDefault.htm"))
        ConfigList.Add(Get_CnfLine("Select HomeSensor type", "SelectHomeSensor", "SelectHomeSensor.htm"))
        ConfigList.Add(Get_CnfLine("Select Shutter power type", "SelectShutterPower", "SelectShutterPower.htm"))
        ConfigList.Add(Get_CnfLine("Press Save settings and Exit", "SaveConfigSettings", "SaveConfigSettings.htm"))
        ConfigList.Add(Get_CnfLine("Manually move dome to HomeSensor position", "Nothing", "MoveDomeToHomeSensor.htm")) ' Manually move dome to HomeSensor
        ConfigList.Add(Get_CnfLine("Reset Dome Az position encoder", "ResetAzEncoder", "ResetAzEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Reset Dome Rotate encoder", "ResetRotateEncoder", "ResetRotateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Az position encoder", "CalibrateEncoder", "CalibrateEncoder.htm"))
        ConfigList.Add(Get_CnfLine("Calibrate Dome Inertia", "CalibrateInertia", "CalibrateInertia.htm"))
        ConfigList.Add(Get_CnfLine("Enter HomeSensor position angle", "HomeSensorPositionSet", "HomeSensorPositionSet.htm"))
        ConfigList.Add(Get_CnfLine("Enter your observatory Site Info (Lat, Long)", "SiteLocation", "SiteLocation.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope X,Y,Z and Gem parameters", "XZYGem", "XZYGem.htm"))
        ConfigList.Add(Get_CnfLine("Enter your telescope driver SideOfPier parameters", "SideOfPier", "SideOfPier.htm"))
        ConfigList.Add(Get_CnfLine("Driver is ready to work", "Nothing", "DriverIsReady.htm"))
        ConfigList.Add(Get_CnfLine("What can you do next?", "NextSteps", "NextSteps.htm"))
        ConfigList.Add(Get_CnfLine("Help desk contact", "Nothing", "HelpDesk.htm"))
    End Sub

    ''' <summary>
    ''' Appends to ConfigList and never clears it, so a caller rebuilding the table must supply an
    ''' empty list first, as the language handler does.
    ''' </summary>
    Private Sub Define_ConfigList(ByVal Language As String)
        Select Case Language
            Case "Polski"
                MakeList_PL()
            Case "English"
                MakeList_EN()
            Case "Germany"
                MakeList_DE()
            Case Else
                MakeList_EN()
        End Select
        ' With 24 entries this gives 23, the upper clamp used by ConfigStepNextPrev.
        ConfigStep_Last = ConfigList.Count - 1
        Dim iLine As Integer = 0
        ' Items are the integers 0..23, so the combo's SelectedIndex equals the step number.
        ComboBox_Steps.Items.Clear()
        For Each line As TConfigLine In ConfigList
            ComboBox_Steps.Items.Add(iLine)
            iLine = iLine + 1
        Next
        ' When the index changes, this assignment runs ComboBox_Steps_SelectedIndexChanged, which
        ' closes any config window and refreshes labels and the help page.
        ComboBox_Steps.SelectedIndex = ConfigStep
    End Sub

    ''' <summary>
    ''' Maps the current step's Command to its handler; "Nothing" steps deliberately do nothing
    ''' beyond the page already shown.
    ''' </summary>
    Private Sub ConfigAction()
        Select Case ConfigList(ConfigStep).Command
            Case "Nothing"
            Case "Welcome"
                Welcome()
            Case "DomeRadius"
                DomeRadius()
            Case "CardType"
                CardType()
            Case "SelectHomeSensor"
                SelectHomeSensor()
            Case "SelectShutterPower"
                SelectShutterPower()
            Case "SaveConfigSettings"
                SaveConfigSettings()
            Case "CalibrateEncoder"
                CalibrateEncoder()
            Case "ResetAzEncoder"
                ResetAzEncoder()
            Case "ResetRotateEncoder"
                ResetRotateEncoder()
            Case "RestoreDefault"
                RestoreDefault()
            Case "CalibrateInertia"
                CalibrateInertia()
            Case "HomeSensorPositionSet"
                HomeSensorPositionSet()
            Case "SiteLocation"
                SiteLocation()
            Case "XZYGem"
                XZYGem()
            Case "SideOfPier"
                SideOfPier()
            Case "NextSteps"
                NextSteps()
            Case "SelectTelescope"
                SelectTelescope()
            Case "DriverUpgrade"
                DriverUpgrade()
            Case Else
                ' Every Command in the three lists has a case above, so this only fires if a list
                ' gains a key without a handler.
                MsgBox("Config Action Error: " & ConfigList(ConfigStep).Command)
        End Select
    End Sub

    ''' <summary>
    ''' The table must exist before Display_ConfigList, which creates one label per entry; Welcome
    ''' then loads step 0's page and enables Action and Next.
    ''' </summary>
    Private Sub Setup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Define_ConfigList(ComboBox_Language.Text)
        Display_ConfigList()

        Dim p As New Point
        p.X = 0
        p.Y = 0
        ' Pinned to the screen's top-left so OpenConfigWindow's +800 px offset puts the Config
        ' form beside this one.
        Me.Location = p

        Welcome()
    End Sub

    ''' <summary>
    ''' Parameters are untyped, so any value is converted to String on assignment; Done always
    ''' starts False.
    ''' </summary>
    Private Function Get_CnfLine(ByVal Info, ByVal Command, ByVal Html) As TConfigLine
        Dim CnfLine As New TConfigLine
        CnfLine.Info = Info
        CnfLine.Command = Command
        CnfLine.Html = Html
        CnfLine.Done = False
        Get_CnfLine = CnfLine
    End Function

    ''' <summary>
    ''' The open config window is saved and closed before the step changes, so its edits belong to
    ''' the step being left.
    ''' </summary>
    Private Sub ComboBox_Steps_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Steps.SelectedIndexChanged
        ConfigWindowClose()
        ConfigStep = ComboBox_Steps.SelectedIndex
        SetLabelsStep(ConfigStep)
    End Sub

    Private Sub DriverUpgrade()
        ' Does what _ASCOM_Local_Server_Register.bat does: runs the local server with /regserver.
        ' It is looked up in the process's current working directory, not the application folder
        ' GetUrl uses.
        Dim CurDirPath = CurDir()
        System.Diagnostics.Process.Start(IO.Path.Combine(CurDirPath, "ASCOM.SolraVex.exe"), "/regserver")
    End Sub

    ''' <summary>
    ''' Creates one label per step, named "Label0", "Label1" and so on; SetLabelsStep and the
    ''' language handler find labels by these names.
    ''' </summary>
    Private Sub Display_ConfigList()
        Dim Lbl As Label
        Dim iLine As Integer = 0
        For Each line As TConfigLine In ConfigList
            Lbl = New Label
            ' For example, step 12 gives "12. Manually move dome to HomeSensor position"; "##0"
            ' prints 0 as "0" rather than blank.
            Lbl.Text = Format(iLine, "##0") + ". " + line.Info
            Lbl.Enabled = line.Done
            Lbl.Name = "Label" & iLine
            Lbl.Size = New Size(350, 18)
            ' Labels stack 18 px apart from y=10, so step 23 sits at y=424.
            Lbl.Location = New Point(15, iLine * 18 + 10)
            Me.Controls.Add(Lbl)
            iLine = iLine + 1
            Lbl = Nothing
        Next
    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Disables every label directly on the form, then re-enables only the current step's label;
    ''' the test and the page use ConfigStep, so callers pass ConfigStep as i.
    ''' </summary>
    Private Sub SetLabelsStep(ByVal i)
        For Each ctrlLabel In Me.Controls
            If TypeOf ctrlLabel Is Label Then
                Dim _label As Label = DirectCast(ctrlLabel, Label)
                _label.Enabled = False
            End If
        Next
        ' Step 0 keeps its label disabled and gives the action button the fixed caption "Welcome".
        If ConfigStep > 0 Then
            ' For step 6 this finds "Label6" and copies its text, e.g. "6. Enter Dome Radius",
            ' onto the action button.
            Dim ActControl As Control = Me.Controls.Find("Label" & i, True).First
            ActControl.Enabled = True
            Button_Action.Text = ActControl.Text
        Else
            Button_Action.Text = "Welcome"
        End If
        WebBrowser.Url = GetUrl(ConfigStep)
    End Sub

    ''' <summary>
    ''' Builds the help page path from the parent of the application folder, a language folder and
    ''' the step's Html name; an unknown language text falls back to EN, matching Define_ConfigList.
    ''' </summary>
    Private Function GetUrl(ByVal ConfigStep As Integer) As Uri
        Dim dirPath = My.Application.Info.DirectoryPath
        dirPath = My.Computer.FileSystem.GetParentPath(dirPath)
        Dim Html = ConfigList(ConfigStep).Html
        Dim Lng = "EN\"
        Select Case ComboBox_Language.Text
            Case "Polski"
                Lng = "PL\"
            Case "English"
                Lng = "EN\"
            Case "Germany"
                Lng = "DE\"
        End Select
        ' For example, with the application in ...\bin and "Polski" selected, step 0 gives
        ' ...\Doc\Html\PL\Welcome.htm.
        dirPath += "\Doc\Html\" + Lng + Html
        Dim sUri As New Uri(dirPath, UriKind.RelativeOrAbsolute)
        Return sUri
    End Function

    ''' <summary>
    ''' Moves by i steps and clamps the result: from step 23, +1 stays at 23; from 0, -1 stays at 0.
    ''' The combo box is not updated here.
    ''' </summary>
    Private Sub ConfigStepNextPrev(ByVal i)
        ConfigStep += i
        If ConfigStep < 0 Then ConfigStep = 0
        If ConfigStep > ConfigStep_Last Then ConfigStep = ConfigStep_Last
        SetLabelsStep(ConfigStep)
    End Sub

    ''' <summary>
    ''' Locks navigation while the step runs; only Done re-enables Next and Prev.
    ''' </summary>
    Private Sub Button_Action_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Action.Click
        Button_Action.Enabled = False
        Button_Done.Enabled = True
        Button_Next.Enabled = False
        Button_Prev.Enabled = False
        ' Brings the combo box back in line with ConfigStep, which Next and Prev change without
        ' touching the combo.
        ComboBox_Steps.SelectedIndex = ConfigStep
        ConfigAction()
    End Sub

    ''' <summary>
    ''' Saves the Config form's settings before closing it and drops the reference so the next step
    ''' opens a new form.
    ''' </summary>
    Private Sub ConfigWindowClose()
        If (ConfigWindow IsNot Nothing) Then
            ConfigWindow.SaveSettings()
            ConfigWindow.zn_DefUpdated = False
            ConfigWindow.Close()
            ConfigWindow = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Ends the current step: saves and closes any config window and allows moving on.
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Button_Action.Enabled = False
        Button_Done.Enabled = False
        Button_Next.Enabled = True
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub

    ''' <summary>
    ''' After moving, only Action and Prev are offered, so a step must be run and finished with Done
    ''' before Next returns.
    ''' </summary>
    Private Sub Button_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Next.Click
        ConfigStepNextPrev(1)
        Button_Action.Enabled = True
        Button_Done.Enabled = False
        Button_Next.Enabled = False
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub

    ''' <summary>
    ''' Leaves Prev enabled, so several steps can be walked back without running each one.
    ''' </summary>
    Private Sub Button_Prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Prev.Click
        ConfigStepNextPrev(-1)
        Button_Action.Enabled = True
        Button_Done.Enabled = False
        Button_Next.Enabled = False
        Button_Prev.Enabled = True
        ConfigWindowClose()
    End Sub

    ''' <summary>
    ''' Runs one named dome action through the late-bound driver, reusing the same object across
    ''' actions until OpenConfigWindow releases it.
    ''' </summary>
    Private Sub Ascom_Dome_Action(ByVal ActionName As String)
        ' This close does not call SaveSettings, unlike ConfigWindowClose.
        If (ConfigWindow IsNot Nothing) Then
            ConfigWindow.Close()
            ConfigWindow = Nothing
        End If

        Dim progid As String = "Ascom.SolraVex.DomeLS"
        If Dome Is Nothing Then
            ' GetObject with an empty path creates a new instance of the class registered under
            ' progid.
            Dome = GetObject("", progid)
        End If
        Dome.Connected = True
        ' Every action is preceded by a 1000 ms Dome_Pause on the same connection.
        Dome.Action("Dome_Pause", "1000")
        Dome.Action(ActionName, "")
    End Sub

    ''' <summary>
    ''' Opens a new Config form at a fixed offset, first saving any form still held and
    ''' disconnecting the dome so the two are never open together.
    ''' </summary>
    Private Sub OpenConfigWindow()
        If (ConfigWindow IsNot Nothing) Then
            ConfigWindow.SaveSettings()
            If ConfigWindow.Created = False Then
                ConfigWindow = Nothing
            End If
        End If
        ' The reference is dropped whatever Created returned, so the test below always passes and
        ' every call builds a new Config form.
        ConfigWindow = Nothing
        If (Dome IsNot Nothing) Then
            Dome.Connected = False
            Dome = Nothing
        End If
        If (ConfigWindow Is Nothing) Then

            ConfigWindow = New ASCOM.SolraVex.Config
            ConfigWindow.WindowState = FormWindowState.Normal
            ConfigWindow.Show()
            Dim p As Point
            p = New Point
            ' Placed 800 px right of this form's left edge. Setup_Load puts this form at the
            ' screen's top-left corner.
            p.X = Me.Location.X + 800
            p.Y = Me.Location.Y
            ConfigWindow.Location = p
        End If
    End Sub

    ''' <summary>
    ''' Opens a new Config form, switches to tab TabPageIdx and gives focus to the control named
    ''' ControlName; the step methods below use tabs 0, 1, 2 and 4.
    ''' </summary>
    Private Sub SelectControlInConfigWindow(ByVal TabPageIdx As Integer, ByVal ControlName As String)
        OpenConfigWindow()
        Dim _TabControl As TabControl
        ' The Config form must contain "ConfigTabs" and a control named ControlName, or First
        ' throws InvalidOperationException. TabPageIdx is zero-based.
        _TabControl = Me.ConfigWindow.Controls.Find("ConfigTabs", True).First()
        Dim TabPage As TabPage
        TabPage = _TabControl.TabPages.Item(TabPageIdx)
        _TabControl.SelectedTab = TabPage
        Dim Ctl As Control = Me.ConfigWindow.Controls.Find(ControlName, True).First
        Me.ConfigWindow.ActiveControl = Ctl
        Ctl.Focus()
        TabPage = Nothing
        _TabControl = Nothing
    End Sub

    ''' <summary>
    ''' Shows the current step's help page and enables Action and Next, so the first step can be
    ''' skipped without pressing Action.
    ''' </summary>
    Private Sub Welcome()
        WebBrowser.Url = GetUrl(ConfigStep)
        Button_Action.Enabled = True
        Button_Next.Enabled = True
    End Sub


    ''' <summary>
    ''' Steps that only place the focus in the Config form leave the edit to the user;
    ''' ConfigWindowClose saves it on Done, Next, Prev or a combo change.
    ''' </summary>
    Private Sub DomeRadius()
        SelectControlInConfigWindow(1, "Def_DomeRadius")
    End Sub

    Private Sub CardType()
        SelectControlInConfigWindow(0, "Def_Card_Type")
    End Sub


    Private Sub CalibrateEncoder()
        Ascom_Dome_Action("Dome_Calibrate_Encoder")
    End Sub

    ''' <summary>
    ''' The Az encoder reset is done by sending Dome_FindHome to the dome.
    ''' </summary>
    Private Sub ResetAzEncoder()
        Ascom_Dome_Action("Dome_FindHome")
    End Sub

    ''' <summary>
    ''' Only focuses the reset button in the Config form; the counter is reset when the user presses
    ''' it.
    ''' </summary>
    Private Sub ResetRotateEncoder()
        SelectControlInConfigWindow(0, "Button_ResetDerotateCounter")
    End Sub

    Private Sub CalibrateInertia()
        Ascom_Dome_Action("Dome_Calibrate_Motor_Inertia")
    End Sub

    Private Sub HomeSensorPositionSet()
        SelectControlInConfigWindow(1, "Def_DomeHomePosition")
    End Sub

    Private Sub SiteLocation()
        SelectControlInConfigWindow(4, "Def_Site_Latitude_Degrees")
    End Sub

    Private Sub XZYGem()
        SelectControlInConfigWindow(1, "Def_Scope_X0")
    End Sub

    ''' <summary>
    ''' Runs only on OK. The card type entered in the previous step was saved when that step's
    ''' window closed; the defaults are then restored for the new form's SelectedCardType.
    ''' </summary>
    Private Sub RestoreDefault()
        If MsgBox("Do you want restore dafault values", MsgBoxStyle.OkCancel, "Restore Default") = MsgBoxResult.Ok Then
            SelectControlInConfigWindow(1, "Def_DomeHomePosition")
            ConfigWindow.RestoreDefaultsSettings(ConfigWindow.SelectedCardType)
        End If
    End Sub


    Private Sub SelectHomeSensor()
        SelectControlInConfigWindow(0, "Def_Home_Sensor_Negative")
    End Sub

    Private Sub SelectShutterPower()
        SelectControlInConfigWindow(2, "Def_Shutter_Powered_By_Cable")
    End Sub


    ''' <summary>
    ''' Focuses the save button and also saves directly, so the settings are written even if the
    ''' button is not pressed.
    ''' </summary>
    Private Sub SaveConfigSettings()
        SelectControlInConfigWindow(0, "ButtonSaveSettings")
        ConfigWindow.SaveSettings()
    End Sub

    ''' <summary>
    ''' Points at the same Config control as SideOfPier.
    ''' </summary>
    Private Sub NextSteps()
        SelectControlInConfigWindow(4, "Def_SideOfPier_Use")
    End Sub

    Private Sub SideOfPier()
        SelectControlInConfigWindow(4, "Def_SideOfPier_Use")
    End Sub

    ''' <summary>
    ''' Opens the telescope driver's setup dialog; any exception, in construction or in the dialog,
    ''' ends in the same message box.
    ''' </summary>
    Private Sub SelectTelescope()
        Dim Telescope As ASCOM.SolraVex.Class_Telescope
        Try
            Telescope = New ASCOM.SolraVex.Class_Telescope("ASCOM CHOSER")
            Telescope.SetupDialog()
        Catch ex As Exception
            MsgBox("Probably you have some problem with ASCOM Platform")
        End Try
    End Sub


    ' Language Change
    Private Sub ComboBox_Language_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Language.SelectedIndexChanged
        ' A new empty list is needed because Define_ConfigList appends; reusing the old list would
        ' double it to 48 entries.
        ConfigList = Nothing
        ConfigList = New List(Of TConfigLine)
        Define_ConfigList(ComboBox_Language.Text)
        Dim iLine As Integer = 0
        For Each line As TConfigLine In ConfigList
            ' Reuses the labels created at load and only renames them; every language list must
            ' keep 24 entries, or First throws when no label with that name exists.
            Dim Lbl As Label = (Me.Controls.Find("Label" & iLine, True).First)
            Lbl.Text = Format(iLine, "##0") + ". " + line.Info
            iLine = iLine + 1
            Lbl = Nothing
        Next
        ' Restores the current step's enabled label, action button caption and help page in the
        ' new language.
        SetLabelsStep(ConfigStep)
    End Sub
End Class
