' Draws a round dome radar image and connects the form's menus, buttons and icons to dome,
' shutter, relay, script and help actions. Most handlers pass m_ScriptName to shared routines in
' one of three ways: they queue a command with DomeAction_List_Add_Command, call a *_Top or
' *_Click routine directly, or hand a CardIo output role to Relay_Click. Draw_Dome_Radar reads
' shared state (DomeAz, DomeRotateCounter, m_Weather, Global_Telescope and settings), renders a
' new bitmap, puts it in PictureBox_Radar and returns it. The script editor saves the text box to
' the file named in ScriptName before running it, so execution always reads from disk.
Imports System.Runtime.CompilerServices
Imports WindowsControlLibrary
Imports System.IO.Ports
Imports ArduinoLibrary
Imports ASCOM.Utilities
Imports System.IO

Partial Public Class MiveViaMain
    Inherits System.Windows.Forms.Form

#Region "Radar"

    ''' <summary>
    ''' Draws into a new bitmap sized from the given box, but the result is always assigned to
    ''' PictureBox_Radar. GDI+ pie angles run clockwise from the right-hand side, so the -90 offsets
    ''' turn azimuth 0 to the top. The shutter wedge starts at -110+DomeAz and sweeps 40 degrees, so
    ''' it is centred on DomeAz-90. For example, with DomeAz=90 it spans -20 to 20 and sits on the E
    ''' side.
    ''' </summary>
    Public Function Draw_Dome_Radar(ByVal PictureBox As PictureBox) As Image

        Dim ReturnImage As Image
        ' The 24-bit format has no alpha channel, so the white Clear below is the real background.
        Dim MyBitmap As New Bitmap(PictureBox.Width, PictureBox.Height, Imaging.PixelFormat.Format24bppRgb)
        Dim Graphic As Graphics = Graphics.FromImage(MyBitmap)
        Dim X As Integer = 0
        Dim Y As Integer = 0


        Graphic.Clear(Color.White)
        X = 0
        Y = 0

        ' No clip region is set, so these equal the bitmap size in pixels.
        Dim Width As Single = Graphic.VisibleClipBounds.Width
        Dim Height As Single = Graphic.VisibleClipBounds.Height


        ' Assigning a Single quotient to an Integer rounds it, and VB rounds halves to even. A
        ' width of 151 gives 75.5, which becomes 76.
        Dim CenterX As Integer = Width / 2
        Dim CenterY As Integer = Height / 2


        Dim m_DomeAz As Integer = DomeAz
        Dim m_DomeHomePosition As Integer = My.Settings.Def_DomeHomePosition

        ' The converted counter has two uses: it is the sweep of the cable wedge and it is the
        ' number printed near the top of the radar.
        Dim m_DomeRotateCounter As Integer = GetDomeRotateAngle(DomeRotateCounter)

        Dim DomeSkyBrush As Brush = Brushes.PaleGoldenrod
        Dim DomeShutterBrush As Brush = Brushes.LightSteelBlue
        Dim MapLetterFont As Font = New Font("Arial", 7, FontStyle.Regular)
        Dim DomeLetterBrush As Brush = Brushes.Black

        Dim MapLeterColor As Brush = Brushes.Maroon

        'check if the dome is rotating more than 360 - if not there is a counter problem
        If (m_DomeRotateCounter < -360 Or m_DomeRotateCounter > 360) And My.Settings.Def_Shutter_Powered_By_Cable Then
            ' Beyond one full turn either way with a cable-powered shutter, the sky and shutter
            ' colours switch to dark tones as a warning. The Lavender wedge drawn next starts at
            ' the home position turned to the top and sweeps by the counter. A negative counter
            ' therefore sweeps anticlockwise.
            DomeSkyBrush = Brushes.Maroon
            DomeShutterBrush = Brushes.Brown
            DomeLetterBrush = Brushes.Black

        End If

        'gray color for the outside of the dome
        If My.Settings.Def_Shutter_Powered_By_Cable Then Graphic.FillPie(Brushes.Lavender, X, Y, Width, Height, -90 + m_DomeHomePosition, m_DomeRotateCounter)
        ' Draw The dome - then rectangle
        Graphic.FillPie(DomeShutterBrush, X, Y, Width, Height, -110 + m_DomeAz, 40)
        'Draw The Wind sync
        If My.Settings.Def_Weather_StationType <> "None" Then
            ' This is an 8-degree wedge centred on the wind direction, with -90 turning north to
            ' the top. For a direction of 270, the start is 176 and the centre is 180, which is
            ' the W side.
            If m_Weather IsNot Nothing Then Graphic.FillPie(Brushes.DarkRed, X, Y, Width, Height, CInt(m_Weather.HW_Wind_Direction) - 4 - 90, 8)
        End If

        'Draw The Scope Orientation
        If Global_Telescope IsNot Nothing Then
            ' The scope marker is drawn only for a connected telescope; otherwise no scope shape
            ' appears.
            If Global_Telescope.Connect = True Then

                ' The origin moves to the centre before rotating, so the marker turns about the
                ' middle of the radar. Rotating by 180 flips the downward-drawn marker to point
                ' north, and Az then turns it clockwise. Az=90 gives 270 degrees in total, which
                ' points east.
                Graphic.TranslateTransform(CenterX, CenterY)
                Graphic.RotateTransform(180 + Global_Telescope.Az)


                ' The tube is 7 px wide and runs from 8 to 28 px from the centre. The crossbar
                ' lies across it 17 to 20 px out.
                Graphic.FillRectangle(Brushes.Gray, -3, 8, 7, 20)
                Graphic.FillRectangle(Brushes.DarkGray, -4, 17, 9, 3)

                ' Without this reset the text and rings below would be drawn rotated about the
                ' centre.
                Graphic.ResetTransform()
            End If
        End If


        'write the angle 
        Dim AngleTextShift As Integer
        AngleTextShift = 0
        ' This shifts the text left about 3 px per extra character to roughly centre it. "-270"
        ' has length 4, giving a shift of 9, so the text starts at CenterX-14.
        AngleTextShift = (m_DomeRotateCounter.ToString().Length - 1) * 3
        Using AngleFont As New Font("Arial", 8, FontStyle.Bold)
            ' The angle text sits 12 px from the top, just under the N letter.
            Graphic.DrawString(m_DomeRotateCounter.ToString(), AngleFont, DomeLetterBrush, CInt(CenterX - AngleTextShift - 5), 12)
        End Using
        ' The compass letters sit at fixed pixel offsets from the edges. E uses Width-13 and S
        ' uses Height-16 so both stay inside the bitmap.
        Graphic.DrawString("W", MapLetterFont, MapLeterColor, 5, CInt(CenterY - 5))
        Graphic.DrawString("E", MapLetterFont, MapLeterColor, Width - 13, CInt(CenterY - 5))
        Graphic.DrawString("N", MapLetterFont, MapLeterColor, CInt(CenterX - 5), 4)
        Graphic.DrawString("S", MapLetterFont, MapLeterColor, CInt(CenterX - 5), Height - 16)

        ' Draw outline On The Form
        Dim RingPen As New Pen(Color.LightGray, 3)
        ' The ring is inset 4 px so the 3 px pen is not clipped at the bitmap edge.
        Graphic.DrawEllipse( _
        RingPen, _
        CInt(X + 4), CInt(Y + 4), Width - 8, Height - 8)

        ' A 1 px white line along the middle of the gray ring turns it into a double edge.
        Graphic.DrawEllipse( _
        Pens.White, _
        CInt(X + 4), CInt(Y + 4), Width - 8, Height - 8)

        ' This 14 px circle and the two 20 px lines below mark the centre point.
        Graphic.DrawEllipse( _
        Pens.LightGray, _
        CInt(CenterX - 7), CInt(CenterY - 7), CInt(14), CInt(14))

        ' The vertical and horizontal strokes each extend 10 px either side of the centre.
        Graphic.DrawLine( _
        Pens.LightGray, _
        CInt(CenterX), CInt(CenterY - 10), CInt(CenterX), CInt(CenterY + 10))
        Graphic.DrawLine( _
        Pens.LightGray, _
        CInt(CenterX - 10), CInt(CenterY), CInt(CenterX + 10), CInt(CenterY))


        '******** Draw the circle spines (90 bars NSWE and each 30 degrees)
        Dim TickPen As New Pen(Color.DarkGray, 2)
        ' X is reused as the angle after its use as the origin. The loop includes 360, which
        ' redraws the 0 tick. Each tick runs from one pixel past radius Width/2 inward to 5 px
        ' short of it. The outer end falls outside the bitmap and is clipped. Radius comes from
        ' Width at every angle, so the ticks meet the edge evenly only when the box is square.
        For X = 0 To 360 Step 90

            ' Every pass translates and rotates again from identity, because the reset at the end
            ' of each pass removes the previous rotation.
            Graphic.TranslateTransform(CenterX, CenterY)
            Graphic.RotateTransform(X)

            Graphic.DrawLine( _
            TickPen, _
            Width / 2 + 1, 0, _
            Width / 2 - 5, 0)


            ' Reset The Graphics (Remove Rotation)
            Graphic.ResetTransform()

        Next X

        ' The 30-degree ticks are 1 px wide and reach only 2 px inward. They are drawn after the
        ' 90-degree ticks and so cross over them at N, E, S and W.
        For X = 0 To 360 Step 30

            Graphic.TranslateTransform(CenterX, CenterY)
            Graphic.RotateTransform(X)

            Graphic.DrawLine( _
            Pens.DarkGray, _
            Width / 2 + 1, 0, _
            Width / 2 - 2, 0)


            ' Reset The Graphics (Remove Rotation)
            Graphic.ResetTransform()

        Next X


        ' Only the objects created here are disposed. Brushes and Pens members are shared and stay
        ' undisposed. The bitmap is kept because it is returned and displayed.
        MapLetterFont.Dispose()
        RingPen.Dispose()
        TickPen.Dispose()
        Graphic.Dispose()

        ReturnImage = MyBitmap
        PictureBox_Radar.Image = ReturnImage
        Return ReturnImage

    End Function

#End Region


    ''' <summary>
    ''' Copies the checkbox state straight into DomeInOpisitPosition, which other code reads.
    ''' </summary>
    Private Sub Oposite_Position_CheckedChanged(sender As Object, e As EventArgs) Handles Oposite_Position.CheckedChanged
        If Oposite_Position.Checked = True Then
            DomeInOpisitPosition = True
        Else
            DomeInOpisitPosition = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the CheckState enum value itself in the setting, not a Boolean derived from it.
    ''' </summary>
    Private Sub CheckBox_Map_Standard_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Map_Standard.CheckedChanged
        My.Settings.Def_MapPoint_UseMapPoint = CheckBox_Map_Standard.CheckState

    End Sub


#Region "Scripts"
    ''' <summary>
    ''' Clears only the editor. The script file keeps its content until a save.
    ''' </summary>
    Private Sub Button_ScriptClear_Click(sender As Object, e As EventArgs) Handles Button_ScriptClear.Click
        ScriptRichTextBox.Text = ""

    End Sub

    ''' <summary>
    ''' The save must come first because ExecuteScript reads the file. Without it, the last saved
    ''' version would run instead of the edited text. The local processor is used only for saving.
    ''' </summary>
    Private Sub Button_Script_Run_Click(sender As Object, e As EventArgs) Handles Button_Script_Run.Click
        Dim DomeScript As New DomeScriptProcesor

        'save the sript into a file 
        DomeScript.Script_Save_From_RichTextBox(ScriptName.Text, ScriptRichTextBox)
        'execute script from file
        ExecuteScript(ScriptName.Text)
    End Sub

    ''' <summary>
    ''' Each selection uses a fresh processor, so lines from an earlier script cannot carry over.
    ''' The editor is emptied before the lines are written back.
    ''' </summary>
    Private Sub ScriptName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ScriptName.SelectedIndexChanged
        ScriptRichTextBox.Text = ""
        Dim DomeScript As New DomeScriptProcesor

        DomeScript.ScriptLoad(ScriptName.Text, DomeScript)
        For Each ScriptLine As DomeScriptProcesor.TScriptLine In DomeScript.m_Script
            ' Each line is rebuilt as command, space, parameter 1, space, parameter 2. The "" adds
            ' nothing, and empty parameters leave trailing spaces.
            ScriptRichTextBox.Text = ScriptRichTextBox.Text + ScriptLine.ScriptCommand + " " + ScriptLine.CommandParam1 + " " + ScriptLine.CommandParam2 + "" + vbNewLine
        Next

    End Sub


    ''' <summary>
    ''' Saves through the shared Script object, whereas the run handler saves through a new
    ''' instance.
    ''' </summary>
    Private Sub ButtonScript_Save_Click(sender As Object, e As EventArgs) Handles ButtonScript_Save.Click
        Script.Script_Save_From_RichTextBox(ScriptName.Text, ScriptRichTextBox)
    End Sub

    Private Sub Button_Add_Line_Click(sender As Object, e As EventArgs) Handles Button_Add_Line.Click
        ' Builds the same space-separated format the loaders produce, so added lines read back the
        ' same way. Empty parameters still leave two separators.
        Dim Dummy As String = ComboBox_Script_Command.Text + " " + ComboBoxScript_Parameter1.Text + " " + ComboBoxScript_Parameter2.Text
        ScriptRichTextBox.Text = ScriptRichTextBox.Text + Dummy + vbNewLine
    End Sub

    ''' <summary>
    ''' Clears the parameter boxes so values chosen for the previous command are not appended to the
    ''' new one.
    ''' </summary>
    Private Sub ComboBox_Script_Command_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_Script_Command.SelectedIndexChanged
        ComboBoxScript_Parameter1.Text = ""
        ComboBoxScript_Parameter2.Text = ""
    End Sub
    ''' <summary>
    ''' Unlike the selection handler, this appends to the editor without clearing it, and it loads
    ''' into the shared Script object, emptied first so an earlier load's lines are not shown again.
    ''' </summary>
    Private Sub ButtonScript_Load_Click(sender As Object, e As EventArgs) Handles ButtonScript_Load.Click
        Script.m_Script.Clear()
        Script.ScriptLoad(ScriptName.Text, Script)
        For Each ScriptLine As DomeScriptProcesor.TScriptLine In Script.m_Script
            ScriptRichTextBox.Text = ScriptRichTextBox.Text + ScriptLine.ScriptCommand + " " + ScriptLine.CommandParam1 + " " + ScriptLine.CommandParam2 + "" + vbNewLine
        Next
    End Sub

#End Region


#Region "Help menu"

    ''' <summary>
    ''' The help items build a path under App_Root_Directory\Doc and pass it to Process.Start.
    ''' Windows then opens the file with the program associated with its extension.
    ''' </summary>
    Private Sub ToolStripMenuItemHowToUpgrade_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_How_To_Upgrade.Click
        Dim FileNameLocation As String = ""

        FileNameLocation = App_Root_Directory + "\Doc\Software_installation_instructions_EN.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub ToolStripMenuItemScopeSync_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_ScopeSync.Click
        Dim FileNameLocation As String = ""

        FileNameLocation = App_Root_Directory + "\Doc\Dome Geometry - Additional Information.pdf"

        Process.Start(FileNameLocation)
    End Sub

    ''' <summary>
    ''' Opens a new modeless instance on each click, so repeated clicks open several boxes.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click

        Dim AboutBox As New MiveViaAboutBox
        AboutBox.Show()
    End Sub

    ''' <summary>
    ''' Process.Start with a web address opens it in the default browser.
    ''' </summary>
    Private Sub MiveViaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MiveViaToolStripMenuItem.Click
        Process.Start("http://www.domemaker.example")
    End Sub

    Private Sub ASCOMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ASCOMToolStripMenuItem.Click
        ' Opens the ASCOM standards site in the default browser.
        Process.Start("http://www.ascom-standards.org")
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim FileNameLocation As String = ""

        ' The file name includes a manual number, so it must match the document installed in the
        ' Doc folder.
        FileNameLocation = App_Root_Directory + "\Doc\MiveVia Driver Manual 5.5.5.19 ENG.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub ToolStripMenuItem_Card_Manual_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Card_Manual.Click
        Dim FileNameLocation As String = ""

        FileNameLocation = App_Root_Directory + "\Doc\MiveVia_Arduino_Card_Manual_EN.pdf"

        Process.Start(FileNameLocation)
    End Sub


    Private Sub ToolStripMenuItem_Home_Sensor_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Home_Sensor_Adjustment.Click
        Dim FileNameLocation As String = ""

        FileNameLocation = App_Root_Directory + "\Doc\Home Sensor Adjustment.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub ToolStripMenuItem_Card_Commands_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Card_Commands_Manual.Click
        Dim FileNameLocation As String = ""

        FileNameLocation = App_Root_Directory + "\Doc\MiveVia_Arduino_Info_6_1.pdf"

        Process.Start(FileNameLocation)
    End Sub

#End Region

#Region "DomeMainMenu"

    ''' <summary>
    ''' Opens the setup dialog like button_Config. Unlike that button, it does not save counters or
    ''' refresh the interface afterwards.
    ''' </summary>
    Private Sub ConfigToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigToolStripMenuItem.Click
        OpenConfigWindow()
    End Sub


    ''' <summary>
    ''' Close raises the form's closing events, just as the exit button does after its queue step.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
    End Sub


    ''' <summary>
    ''' Always passes Checked rather than toggling, so this menu item can only switch scope sync on.
    ''' </summary>
    Private Sub SyncWithScopeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SyncWithScopeToolStripMenuItem.Click
        myDome_Sync_Scope_Top(CheckState.Checked, m_ScriptName)
    End Sub

    ''' <summary>
    ''' Holding the menu item rotates the dome and releasing it stops the dome. This matches the CCW
    ''' and CW buttons but goes through the _Top routines.
    ''' </summary>
    Private Sub CCWToolStripMenuItem_MouseDown(sender As Object, e As EventArgs) Handles CCWToolStripMenuItem.MouseDown
        myDome_Rotate_CCW_Top(m_ScriptName)
    End Sub

    Private Sub CCWToolStripMenuItem_MouseUp(sender As Object, e As EventArgs) Handles CCWToolStripMenuItem.MouseUp
        MyDome_Stop_Top(m_ScriptName)
    End Sub

    Private Sub CWToolStripMenuItem_MouseDown(sender As Object, e As EventArgs) Handles CWToolStripMenuItem.MouseDown
        myDome_Rotate_CW_Top(m_ScriptName)
    End Sub

    Private Sub CWToolStripMenuItem_MouseUp(sender As Object, e As EventArgs) Handles CWToolStripMenuItem.MouseUp
        MyDome_Stop_Top(m_ScriptName)
    End Sub

    ''' <summary>
    ''' Home and Park are queued with empty parameters rather than run directly, so they run in turn
    ''' with other queued actions.
    ''' </summary>
    Private Sub HomeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomeToolStripMenuItem.Click
        DomeAction_List_Add_Command(Action_Command.Dome_GoToHomePosition, "", "", m_ScriptName)
    End Sub

    Private Sub ParkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParkToolStripMenuItem.Click
        DomeAction_List_Add_Command(Action_Command.Dome_GoToParkPosition, "", "", m_ScriptName)
    End Sub

    ''' <summary>
    ''' Stops the dome directly instead of queuing a stop behind other actions.
    ''' </summary>
    Private Sub DomeStopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DomeStopToolStripMenuItem.Click
        MyDome_Stop_Top(m_ScriptName)
    End Sub

    ''' <summary>
    ''' The menu's shutter On and Off act only on shutter 1, as Open and Close commands.
    ''' </summary>
    Private Sub ShutterOnToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShutterOnToolStripMenuItem.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_1_Open, "", "", m_ScriptName)
    End Sub

    Private Sub ShutterOffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShutterOffToolStripMenuItem.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_1_Close, "", "", m_ScriptName)
    End Sub

    Private Sub ShutterStopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShutterStopToolStripMenuItem.Click
        ' The first argument selects shutter 1.
        myDomeShutter_Stop_Top(1, m_ScriptName)
    End Sub


    ''' <summary>
    ''' Uses the same GoToList call as ButtonGoTo, with the raw text of the target box.
    ''' </summary>
    Private Sub GoToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoToToolStripMenuItem.Click
        GoToList(CurrentDomeGoToPosition.Text, m_ScriptName)
    End Sub

    Private Sub ToolStripMenuItem_RotateLimits_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_RotateLimits.Click
        Dim FileNameLocation As String = App_Root_Directory

        FileNameLocation = FileNameLocation + "\Doc\Dome_Rotate_Limits_EN.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub ToolStripMenuItem_Scripts_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Scripts.Click
        Dim FileNameLocation As String = App_Root_Directory
        FileNameLocation = FileNameLocation + "\Doc\Scripts_Guide_5.5.21_ENG.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub ToolStripMenuItem_MapPoint_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_MapPoint.Click
        Dim FileNameLocation As String = App_Root_Directory
        FileNameLocation = FileNameLocation + "\Doc\MapPoint_EN.pdf"

        Process.Start(FileNameLocation)
    End Sub

    Private Sub VersionHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionHistoryToolStripMenuItem.Click
        ' Version.txt is read from the program's own folder, not from App_Root_Directory above it.
        Dim FileNameLocation As String = My.Application.Info.DirectoryPath

        FileNameLocation = FileNameLocation + "\Version.txt"

        Process.Start(FileNameLocation)
    End Sub

    ''' <summary>
    ''' Opens the firmware video page in the default browser.
    ''' </summary>
    Private Sub ToolStripMenuItem_Firmware_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Firmware.Click
        Process.Start("https://www.domemaker.example/videos/firmware")
    End Sub

#End Region

#Region "Dome"

#Region "Dome Main"
    ''' <summary>
    ''' If the card already reports CCW rotation, the handler exits before logging or queuing.
    ''' Repeated MouseDown events therefore add no duplicate commands. The log records DomeAzCounter
    ''' before the command is queued.
    ''' </summary>
    Private Sub ButtonCCW_MouseDown(sender As Object, e As EventArgs) Handles ButtonCCW.MouseDown

        If card.DomeRotateCCW = CheckState.Checked Then Exit Sub
        log.AddToLog(Action_Command.Dome_Rotate_CCW, DomeAzCounter, m_ScriptName)
        DomeAction_List_Add_Command(Action_Command.Dome_Rotate_CCW, "", "", m_ScriptName)

    End Sub

    ''' <summary>
    ''' Release logs a stop and stops the dome immediately rather than queuing the stop behind other
    ''' commands.
    ''' </summary>
    Private Sub ButtonCCW_MouseUp(sender As Object, e As EventArgs) Handles ButtonCCW.MouseUp
        log.AddToLog(Action_Command.Dome_Stop, DomeAzCounter, m_ScriptName)
        myDome_StopDome_Click(m_ScriptName)
    End Sub

    Private Sub ButtonCW_MouseDown(sender As Object, e As EventArgs) Handles ButtonCW.MouseDown
        If card.DomeRotateCW = CheckState.Checked Then Exit Sub
        log.AddToLog(Action_Command.Dome_Rotate_CW, DomeAzCounter, m_ScriptName)
        DomeAction_List_Add_Command(Action_Command.Dome_Rotate_CW, "", "", m_ScriptName)

    End Sub

    Private Sub ButtonCW_MouseUp(sender As Object, e As EventArgs) Handles ButtonCW.MouseUp
        log.AddToLog(Action_Command.Dome_Stop, DomeAzCounter, m_ScriptName)

        myDome_StopDome_Click(m_ScriptName)
    End Sub


    ''' <summary>
    ''' Stops everything. It clears the error number and sync modes, then empties both action lists
    ''' before stopping dome and shutter, so queued commands cannot restart motion. A running script
    ''' is cancelled only in script mode. The mode is then reset and the config button re-enabled.
    ''' </summary>
    Private Sub Button_ASCOM_Shutter_Stop_Click(sender As Object, e As EventArgs) Handles Button_ASCOM_Shutter_Stop.Click
        DriverError.ErrorNum = 0
        Disable_Sync_Modes_Top()
        DomeAction_List.Clear()
        Telescope_Action_List.Clear()
        myDome_StopDome_Click(m_ScriptName)
        myDome_StopShutter_Click(m_ScriptName)

        If Mode = Action_Mode.Script_Execution Then DomeScriptProcesor.CancelScriptExecution = True
        Mode = Action_Mode.Dome_Do_Nothing
        button_Config.Enabled = True

    End Sub

    ''' <summary>
    ''' Opening and closing go through the script-aware routines, which receive the current script
    ''' name.
    ''' </summary>
    Private Sub Button_ASCOM_Shutter_Open_Click(sender As Object, e As EventArgs) Handles Button_ASCOM_Shutter_Open.Click
        Shutter_ASCOM_Open_With_Scripts(m_ScriptName)
    End Sub

    Private Sub Button_ASCOM_Shutter_Close_Click(sender As Object, e As EventArgs) Handles Button_ASCOM_Shutter_Close.Click
        Shutter_Ascom_Close_With_Scripts(m_ScriptName)
    End Sub

#End Region

#Region "Dome Map"

    Private Sub ButtonGoTo_Click(sender As Object, e As EventArgs) Handles ButtonGoTo.Click
        GoToList(CurrentDomeGoToPosition.Text, m_ScriptName)
    End Sub

    ''' <summary>
    ''' Passes the raw encoder text unparsed; any conversion happens in MyDome_ENC_GoTo_Click.
    ''' </summary>
    Private Sub Button_ENC_GoTo_Click(sender As Object, e As EventArgs) Handles Button_ENC_GoTo.Click
        MyDome_ENC_GoTo_Click(GoTo_Encoder_Value.Text, m_ScriptName)
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Toggles scope sync from the card's current state. Unlike sky track, wind sync and weather
    ''' protect, it does not stop the dome first.
    ''' </summary>
    Private Sub ButtonSyncScope_Click(sender As Object, e As EventArgs) Handles ButtonSyncScope.Click
        MyDome_ScopeSync_Click(ToggleCheckstate(card.ScopeSync), m_ScriptName)
    End Sub

    ''' <summary>
    ''' The order is stop, wait for rest, then toggle the mode, so the new mode starts from a
    ''' stopped dome.
    ''' </summary>
    Private Sub ButtonSkyTrack_Click(sender As Object, e As EventArgs) Handles ButtonSkyTrack.Click
        MyDome_Stop_Top(m_ScriptName)
        Wait_For_Dome_Stop(m_ScriptName)
        myDome_TrackSky_Click(ToggleCheckstate(card.TrackSky), m_ScriptName)
    End Sub

    Private Sub ButtonWindSync_Click(sender As Object, e As EventArgs) Handles ButtonWindSync.Click
        MyDome_Stop_Top(m_ScriptName)
        Wait_For_Dome_Stop(m_ScriptName)
        myDome_WindSync_Click(ToggleCheckstate(card.WindSync), m_ScriptName)
    End Sub

    Private Sub Button_Weather_Protect_Click(sender As Object, e As EventArgs) Handles Button_Weather_Protect.Click
        MyDome_Stop_Top(m_ScriptName)
        Wait_For_Dome_Stop(m_ScriptName)
        myDome_Weather_Protect_Click(ToggleCheckstate(card.WeatherProtect), m_ScriptName)
    End Sub

    ''' <summary>
    ''' Creates the map form once and reuses it on later clicks.
    ''' </summary>
    Private Sub Button_DomeMap_Click(sender As Object, e As EventArgs) Handles Button_DomeMap.Click
        If F_DomeMap Is Nothing Then
            F_DomeMap = New DomeMap()
        End If
        F_DomeMap.Show()
    End Sub

#Region "Exit"
    ''' <summary>
    ''' The program-end command is queued before Close, so it is already in the action list when
    ''' closing begins.
    ''' </summary>
    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click

        DomeAction_List_Add_Command(Action_Command.Info_Program_End, "", "", m_ScriptName)

        Close()


    End Sub


#End Region
#End Region

#Region "Config"

    ''' <summary>
    ''' Saves the main form's position before the setup dialog opens.
    ''' </summary>
    Public Sub OpenConfigWindow()
        Form_Location_Point_Save(Me, FormNameId.MiveViaMain)
        Setup_Dialog_Open()
    End Sub

    ''' <summary>
    ''' Unlike the menu item, this button also saves the dome counters and rebuilds the interface
    ''' after the dialog returns.
    ''' </summary>
    Private Sub button_Config_Click(sender As Object, e As EventArgs) Handles button_Config.Click
        OpenConfigWindow()

        'restore settings
        SaveDomeCounters()
        Set_Interface()
    End Sub

#End Region
#End Region

#Region "Status Tabs"

    Private Sub Button_Restart_Card_Click(sender As Object, e As EventArgs) Handles Button_Restart_Card.Click

        ' The card reconnect is called with False.
        Dome_Card_Reconnect_Top(False)



    End Sub

#End Region

#Region "Setup Tabs"

#Region "Relais"

    ''' <summary>
    ''' Each icon maps to one CardIo output role. The Relay_ handlers further down map some of the
    ''' same roles, so both sets of controls drive the same outputs.
    ''' </summary>
    Private Sub ico_Master_Motor_Heater_Click(sender As Object, e As EventArgs) Handles ico_Main_Motor_Heater.Click
        Relay_Click(CardIo.TOutRole.Heater_Main_Motor)
    End Sub

    Private Sub ico_Slave_Motor_Heater_Click(sender As Object, e As EventArgs) Handles ico_Slave_Motor_Heater.Click
        Relay_Click(CardIo.TOutRole.Heater_Shutter_Motor)
    End Sub

    Private Sub ico_Main_Box_Heater_Click(sender As Object, e As EventArgs) Handles ico_Main_Box_Heater.Click
        Relay_Click(CardIo.TOutRole.Heater_Main_InBox)
    End Sub

    Private Sub ico_Slave_Box_Heater_Click(sender As Object, e As EventArgs) Handles ico_Slave_Box_Heater.Click
        Relay_Click(CardIo.TOutRole.Heater_Shutter_InBox)
    End Sub

    Private Sub ico_Master_Pwm1_Click(sender As Object, e As EventArgs) Handles ico_Main_Pwm1.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_1_Main)
    End Sub

    Private Sub ico_Master_Pwm2_Click(sender As Object, e As EventArgs) Handles ico_Main_Pwm2.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_2_Main)
    End Sub

    Private Sub ico_Slave_Pwm1_Click(sender As Object, e As EventArgs) Handles ico_Slave_Pwm1.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_1_Slave)
    End Sub

    Private Sub ico_Slave_Pwm2_Click(sender As Object, e As EventArgs) Handles ico_Slave_Pwm2.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_2_Slave)
    End Sub

    Private Sub ico_Main_Reset_Click(sender As Object, e As EventArgs) Handles ico_Main_Reset.Click
        Relay_Click(CardIo.TOutRole.Power_Reset_Main)
    End Sub

    Private Sub ico_Slave_Reset_Click(sender As Object, e As EventArgs) Handles ico_Slave_Reset.Click
        Relay_Click(CardIo.TOutRole.Power_Reset_Shutter)
    End Sub

#End Region

#Region "Shutter"

#Region "Shutter1"

    ''' <summary>
    ''' Zeroes shutter 1's counter and sets its recorded maximum to 1 rather than 0.
    ''' </summary>
    Private Sub Shutter_1_Counter_Reset_Click(sender As Object, e As EventArgs) Handles Button_Shutter_1_Counter_Reset.Click
        card.Shutter_Counter_Set(1, 0)
        card.Shutter_Counter_MaxValue(1) = 1
    End Sub

    Private Sub Button_Shutter_1_Open_Click(sender As Object, e As EventArgs) Handles Button_Shutter_1_Open.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_1_Open, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_1_Close_Click(sender As Object, e As EventArgs) Handles Button_Shutter_1_Close.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_1_Close, "", "", m_ScriptName)
    End Sub

    ''' <summary>
    ''' The parsed angle goes into the shared Shutter_1_GoTo_Angle and is also passed as the
    ''' command's first parameter.
    ''' </summary>
    Private Sub Button_Shutter_1_Angle_GoTo_Click(sender As Object, e As EventArgs) Handles Button_Shutter_1_Angle_GoTo.Click
        Shutter_1_GoTo_Angle = My_CDbl(Shutter_1_Angle_GoTo.Text, "TempDecimal", "TempGroup")
        DomeAction_List_Add_Command(Action_Command.Shutter_1_GoToAlt, Shutter_1_GoTo_Angle, "", m_ScriptName)
    End Sub
#End Region

#Region "Shutter2"
    ''' <summary>
    ''' Same reset as shutter 1, applied to shutter 2's counter and maximum.
    ''' </summary>
    Private Sub Shutter_2_Counter_Reset_Click(sender As Object, e As EventArgs) Handles Button_Shutter_2_Counter_Reset.Click
        card.Shutter_Counter_Set(2, 0)
        card.Shutter_Counter_MaxValue(2) = 1
    End Sub

    Private Sub Button_Shutter_2_Open_Click(sender As Object, e As EventArgs) Handles Button_Shutter_2_Open.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_2_Open, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_2_Close_Click(sender As Object, e As EventArgs) Handles Button_Shutter_2_Close.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_2_Close, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_2_Angle_GoTo_Click(sender As Object, e As EventArgs) Handles Button_Shutter_2_Angle_GoTo.Click
        ' As with shutter 1, the parsed angle is stored in shared state and also queued as the
        ' first parameter.
        Shutter_2_GoTo_Angle = My_CDbl(Shutter_2_Angle_GoTo.Text, "TempDecimal", "TempGroup")
        DomeAction_List_Add_Command(Action_Command.Shutter_2_GoToAlt, Shutter_2_GoTo_Angle, "", m_ScriptName)
    End Sub

#End Region

#Region "Shutter3"

    ''' <summary>
    ''' Same reset as shutter 1, applied to shutter 3.
    ''' </summary>
    Private Sub Shutter_3_Counter_Reset_Click(sender As Object, e As EventArgs) Handles Button_Shutter_3_Counter_Reset.Click
        card.Shutter_Counter_Set(3, 0)
        card.Shutter_Counter_MaxValue(3) = 1
    End Sub

    Private Sub Button_Shutter_3_Open_Click(sender As Object, e As EventArgs) Handles Button_Shutter_3_Open.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_3_Open, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_3_Close_Click(sender As Object, e As EventArgs) Handles Button_Shutter_3_Close.Click
        DomeAction_List_Add_Command(Action_Command.Shutter_3_Close, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_3_Angle_GoTo_Click(sender As Object, e As EventArgs) Handles Button_Shutter_3_Angle_GoTo.Click
        ' As with shutter 1, the parsed angle is stored in shared state and also queued as the
        ' first parameter.
        Shutter_3_GoTo_Angle = My_CDbl(Shutter_3_Angle_GoTo.Text, "TempDecimal", "TempGroup")
        DomeAction_List_Add_Command(Action_Command.Shutter_3_GoToAlt, Shutter_3_GoTo_Angle, "", m_ScriptName)
    End Sub

#End Region
#End Region

#Region "Extension"

    ''' <summary>
    ''' Unlike open and close, stop sets Mode and clears DomeAction before queuing the stop command.
    ''' </summary>
    Private Sub Button_Shutter_1_Stop_Click(sender As Object, e As EventArgs) Handles Button_Shutter_1_Stop.Click
        Mode = Action_Mode.Shutter_1_Stop
        DomeAction = Action_Command.Dome_Do_Nothing
        DomeAction_List_Add_Command(Action_Command.Shutter_1_Stop, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_2_Stop_Click(sender As Object, e As EventArgs) Handles Button_Shutter_2_Stop.Click
        Mode = Action_Mode.Shutter_2_Stop
        DomeAction = Action_Command.Dome_Do_Nothing
        DomeAction_List_Add_Command(Action_Command.Shutter_2_Stop, "", "", m_ScriptName)
    End Sub

    Private Sub Button_Shutter_3_Stop_Click(sender As Object, e As EventArgs) Handles Button_Shutter_3_Stop.Click
        Mode = Action_Mode.Shutter_3_Stop
        DomeAction = Action_Command.Dome_Do_Nothing
        DomeAction_List_Add_Command(Action_Command.Shutter_3_Stop, "", "", m_ScriptName)
    End Sub


    ''' <summary>
    ''' LcdState records the last command sent and is not read back from the card. With LcdState
    ''' False, the first click sends LEDON.
    ''' </summary>
    Private Sub Button_LCD_Click(sender As Object, e As EventArgs) Handles Button_LCD.Click
        If LcdState = False Then
            card.Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.display, "LEDON", "", "", "", "", "", "")
            LcdState = True
        Else
            card.Arduino_Command(CardIo.TBoardRole.Main, ArduinoLibrary.Arduino.Commands.display, "LEDOFF", "", "", "", "", "", "")
            LcdState = False
        End If
    End Sub

#End Region

#Region "Scope, CCD, Heating and extension"

    ''' <summary>
    ''' These handlers switch card outputs through Relay_Click directly and do not use the action
    ''' list.
    ''' </summary>
    Private Sub Relay_CCW_Click(sender As Object, e As EventArgs) Handles Relay_Dome_CCW.Click
        Relay_Click(CardIo.TOutRole.RotateCCW)
    End Sub

    Private Sub Relay_CW_Click(sender As Object, e As EventArgs) Handles Relay_Dome_CW.Click
        Relay_Click(CardIo.TOutRole.RotateCW)
    End Sub

    Private Sub Relay_Power_Reset_Main_Click(sender As Object, e As EventArgs) Handles Relay_Power_Reset_Dome.Click
        Relay_Click(CardIo.TOutRole.Power_Reset_Main)
    End Sub

    Private Sub Relay_Scope_Click(sender As Object, e As EventArgs) Handles Relay_Scope.Click
        Relay_Click(CardIo.TOutRole.TelescopeOnOff)
    End Sub

    Private Sub Relay_CCD_Click(sender As Object, e As EventArgs) Handles Relay_CCD.Click
        Relay_Click(CardIo.TOutRole.CCDOnOff)
    End Sub

    Private Sub Relay_Heating_Main_Box_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Main_Box.Click
        Relay_Click(CardIo.TOutRole.Heater_Main_InBox)
    End Sub

    Private Sub Relay_Heating_Main_Motor_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Main_Motor.Click
        Relay_Click(CardIo.TOutRole.Heater_Main_Motor)
    End Sub

    Private Sub Relay_Heating_Main_PWM1_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Main_PWM1.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_1_Main)
    End Sub

    Private Sub Relay_Heating_Main_PWM2_Click(sender As Object, e As EventArgs) Handles Relay_Heating_Main_PWM2.Click
        Relay_Click(CardIo.TOutRole.Heater_PWM_2_Main)
    End Sub


    ''' <summary>
    ''' The shutter relays act on shutter 1's open and close outputs only.
    ''' </summary>
    Private Sub Relay_Shutter_1_Open_Click(sender As Object, e As EventArgs) Handles Relay_Shutter_1_Open.Click
        Relay_Click(CardIo.TOutRole.Shutter_1_Open)
    End Sub

    Private Sub Relay_Shutter_1_Close_Click(sender As Object, e As EventArgs) Handles Relay_Shutter_1_Close.Click
        Relay_Click(CardIo.TOutRole.Shutter_1_Close)
    End Sub



    ''' <summary>
    ''' Drives the same Power_Reset_Shutter role as the ico_Slave_Reset icon.
    ''' </summary>
    Private Sub Relay_Power_Reset_Slave_Click(sender As Object, e As EventArgs) Handles Relay_Power_Reset_Shutter.Click
        Relay_Click(CardIo.TOutRole.Power_Reset_Shutter)
    End Sub


#End Region
#End Region


End Class
