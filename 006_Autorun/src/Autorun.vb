''' <summary>
''' Launcher form whose button Click handlers each pick one document, installer, help file or folder
''' and pass it to OpenFile. OpenFile hands the path to Process.Start and shows a message box if
''' that call throws. The handlers share no state and can run in any order, and each click follows
''' the same path: path string, then OpenFile, then Process.Start. Every path except the driver
''' setup one is relative, so those paths resolve against the process's current working directory,
''' not the executable's folder. Only the driver setup handler checks that its file exists before
''' launching, and it shows its own install hint when the file is missing.
''' </summary>
Public Class Autorun
    ''' <summary>
    ''' Takes any path: a document, an executable or a folder. Process.Start with a bare path lets
    ''' the Windows shell choose the action, so a PDF opens in its registered viewer, a .chm opens
    ''' in the help viewer, an .exe runs and a folder opens in Explorer. A relative FileName such as
    ''' "Dome\4M\Video" is resolved against the current working directory, so starting the program
    ''' from another directory makes every relative button fail.
    ''' </summary>
    Private Sub OpenFile(ByVal FileName As String)
        Try
            Process.Start(FileName)
        Catch ex As Exception
            MsgBox("File: '" & FileName & "' not found")
        End Try
    End Sub
    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub

    Private Sub Button_4M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Dome_Manual.Click
        Dim FN As String = "Dome\4M\Assembly_Instruction\MiveVia_4M_Manual_EN_1.1.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_55M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Dome_Manual.Click
        Dim FN As String = "Dome\55M\Assembly_Instruction\MiveVia_Manual_55M_ver_1.3_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Card_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Manual.Click
        ' Spaces in this and other file names need no quoting, because the whole string is the
        ' file name and not a command line that would be split into arguments.
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Manual\MiveVia USB Card ver. 2.0 - Manual EN ver 2.2.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Browse_CD_ROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browse_CD_ROM.Click
        ' "." is the current working directory, so this button opens in Explorer whatever
        ' directory the process was started in, which is the same base all relative paths here
        ' resolve against.
        Call OpenFile(".")
    End Sub

    Private Sub Button_Install_Instruction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Install_Instruction.Click
        Dim FN As String = "Software\Software_installation_instructions_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Install_Driver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Install_Driver.Click
        ' The installer is run directly, not opened as a document. If Windows asks for elevation
        ' and the user declines, Process.Start throws, and OpenFile reports it as a missing file.
        Dim FN As String = "Software\SolraVexDriver ver 5.0.0.07.exe"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Driver_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Driver_Setup.Click
        ' The only absolute path in the class, so unlike the other buttons it does not depend on
        ' the current working directory.
        Dim FN As String = "c:\MiveVia\Driver\setup.exe"
        ' The existence check comes first so a machine without the installed driver gets the
        ' install hint instead of OpenFile's generic message. Windows paths ignore case, so the
        ' hint's "C:\mivevia" names the same folder.
        If My.Computer.FileSystem.FileExists(FN) Then
            Call OpenFile(FN)
        Else
            MsgBox("Please instal the driver into C:\mivevia directory")
        End If
    End Sub

    Private Sub Button_Driver_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Driver_Help.Click
        ' A compiled help file. It opens only if the machine has a handler registered for .chm.
        Dim FN As String = "Software\Help_Files\MiveViaDomeDriverHelp.chm"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Rotate_Limits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Rotate_Limits.Click
        Dim FN As String = "Software\Documentation\Dome_Rotate_Limits_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_MapPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_MapPoint.Click
        Dim FN As String = "Software\Documentation\MapPoint_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_4M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Manual_Photo.Click
        ' Folder targets have no extension, and the shell opens them in Explorer. The string has
        ' to match the folder name on disk, but Windows ignores case.
        Call OpenFile("Dome\4M\Photo\Assembly_Instruction_Photo")
    End Sub

    Private Sub Button_4M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Additional_Photo.Click
        ' Button_Sample_4M opens this same folder, so renaming it on disk means updating both
        ' handlers.
        Call OpenFile("Dome\4M\Photo\John_Smith_observatory_building_pictures")
    End Sub

    Private Sub Button_4M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_4M_Video.Click
        Call OpenFile("Dome\4M\Video")
    End Sub

    Private Sub Button_55M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Manual_Photo.Click
        Call OpenFile("Dome\55M\Photo\Assembly_Instruction_Photo")
    End Sub

    Private Sub Button_55M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Additional_Photo.Click
        ' This folder is named Additional_Photo, while the 3M V3 handler uses Additional_Photos.
        ' Each string must match its own model's folder rather than a shared pattern.
        Call OpenFile("Dome\55M\Photo\Additional_Photo")
    End Sub

    Private Sub Button_55M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_55M_Video.Click
        Call OpenFile("Dome\55M\Video")
    End Sub

    Private Sub Button_Card_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Photo.Click
        Call OpenFile("MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Photo")
    End Sub

    Private Sub Button_Card_PlugAndPlay_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Photo.Click
        ' Opens the folder that holds the individual plug-and-play PDFs, which the Diagram_55M,
        ' Diagram_3M and Diagram_2M buttons open directly by full path.
        Call OpenFile("MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card")
    End Sub

    Private Sub Button_Card_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Video.Click
        Call OpenFile("MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Video")
    End Sub

    Private Sub Button_Building_Plans_3M_Ground_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Ground_A.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Obserwatory_Project_01a.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_3M_Ground_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Ground_B.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Obserwatory_Project_01b.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_3M_Tower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_Tower.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Observatory_TOWER_TYPE.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_3M_School_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_3M_School.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_3M\MiveVia_Observatory_SCHOOL_TYPE.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_4M_Tower_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_4M_Tower.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_4M\4M_Tower.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_55M_AstroCenter_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_55M_AstroCenter_A.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_55M\55M_Dome_Visualisation.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Building_Plans_55M_AstroCenter_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Building_Plans_55M_AstroCenter_B.Click
        Dim FN As String = "Dome_Buildings_Plans\Dome_55M\55M_Dome_Plans_For_Architects.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Card_PlugAndPlay_Diagram_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Diagram_55M.Click
        ' Lies inside the folder opened by Button_Card_PlugAndPlay_Photo, so moving or renaming
        ' that folder breaks this button and the two diagram buttons below it.
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_55M_Dome.pdf"
        Call OpenFile(FN)

    End Sub

    Private Sub Button_Card_PlugAndPlay_Diagram_3M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Diagram_3M.Click
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_3M_V3_Dome.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Card_PlugAndPlay_Diagram_2M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_PlugAndPlay_Diagram_2M.Click
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Plug_And_Play_Wiring_For_2.0_Card\MiveVia_USB_Card_v2.0_PlugAndPlay_For_2M_Dome_ver_1.0.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Sample_4M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_4M.Click
        ' Same target as Button_4M_Additional_Photo, so this button and that one always open the
        ' same folder.
        Call OpenFile("Dome\4M\Photo\John_Smith_observatory_building_pictures")

    End Sub

    Private Sub Button_Sample_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_55M.Click
        ' The 55M sample points at a subfolder of Dome\55M\Photo, unlike Button_Sample_2M, which
        ' opens the whole Photo folder.
        Call OpenFile("Dome\55M\Photo\Dome_No_5")

    End Sub

    Private Sub Button_Dimention_3M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_3M.Click
        Dim FN As String = "Dome\3M_V3\Assembly_Instruction\MiveVia_3mV3_Dimentions.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Dimention_4M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_4M.Click
        Dim FN As String = "Dome\4M\Assembly_Instruction\MiveVia_4M_Dimentions.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Dimention_55M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_55M.Click
        Dim FN As String = "Dome\55M\Assembly_Instruction\MiveVia_55M_Dimentions.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Dimention_Compare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_Compare.Click
        ' Sits directly under Dome, not in any one model's folder, because it covers the 55M, 4M
        ' and 3M domes together.
        Dim FN As String = "Dome\MiveVia 55M 4M 3M dimentions compare.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Card_Heating_System_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Photo.Click
        ' Opens the heating-system folder itself. The v2.0 and v2.1 diagram buttons open single
        ' PDFs inside this folder.
        Call OpenFile("MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System")
    End Sub

    Private Sub Button_Card_Heating_System_Diagram_2_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Diagram_2_1.Click
        ' The v2.1 diagram. Button_Card_Heating_System_Diagram_2_0 opens the v2.0 file from the
        ' same folder, so the two buttons differ only in file name.
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System\MiveVia_USB_Card_v2.1_Heating_System_ver_1.1.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Card_Heating_System_Photo_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Photo_Add.Click
        ' A separate sibling folder next to the heating-system folder, not a subfolder of it. The
        ' string must keep the folder's spelling exactly as it is on disk.
        Call OpenFile("MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System_Additional_Poto")
    End Sub

    Private Sub Button_Scripts_Guide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Scripts_Guide.Click
        Dim FN As String = "Software\Documentation\Scripts_Guide_ENG.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_Roll_Off_Roof_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Roll_Off_Roof.Click
        Dim FN As String = "Software\Documentation\RollOfRoof_observatory_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_3M_V3_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Dome_Manual.Click
        Dim FN As String = "Dome\3M_V3\Assembly_Instruction\MiveVia_Manual_3_0_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_3M_V3_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Manual_Photo.Click
        Call OpenFile("Dome\3M_V3\Photo\Assembly_Instruction_Photo")
    End Sub

    Private Sub Button_3M_V3_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M_V3_Additional_Photo.Click
        ' For the 3M V3 dome the folder is Additional_Photos, with a trailing s, unlike the 4M and
        ' 55M naming.
        Call OpenFile("Dome\3M_V3\Photo\Additional_Photos")
    End Sub

    Private Sub Button_3M__V3_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_3M__V3_Video.Click
        Call OpenFile("Dome\3M_V3\Video")
    End Sub

    Private Sub Button_Sample_3M_V3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_3M_V3.Click
        ' The 3M V3 sample is a named subfolder of Photo, next to the assembly and additional
        ' photo folders used by the two 3M V3 photo buttons above.
        Call OpenFile("Dome\3M_V3\Photo\3M_V3_Dome_Building")
    End Sub

    Private Sub Button_Card_Heating_System_Diagram_2_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Card_Heating_System_Diagram_2_0.Click
        Dim FN As String = "MiveVia_USB_Cards\MiveVia_USB_Card_2_0\Dome_Electronics_And_Motors_Heating_System\MiveVia_USB_Card_v2.0_Heating_System.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_2M_Dome_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_2M_Dome_Manual.Click
        Dim FN As String = "Dome\2M\Assembly_Instruction\MiveVia_2M_Manual_ver_1_0_EN.pdf"
        Call OpenFile(FN)
    End Sub

    Private Sub Button_2M_Manual_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_2M_Manual_Photo.Click
        ' Each 2M photo button opens a subfolder whose name starts with an underscore.
        ' Button_Sample_2M opens their parent Photo folder instead.
        Call OpenFile("Dome\2M\Photo\_Prototype")
    End Sub

    Private Sub Button_2M_Additional_Photo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_2M_Additional_Photo.Click
        Call OpenFile("Dome\2M\Photo\_Automation_System")
    End Sub

    Private Sub Button_2M_Video_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_2M_Video.Click
        Call OpenFile("Dome\2M\Video")
    End Sub

    Private Sub Button_Sample_2M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Sample_2M.Click
        ' Opens the whole 2M Photo folder, so it also shows the _Prototype and _Automation_System
        ' subfolders opened by the two 2M photo buttons.
        Call OpenFile("Dome\2M\Photo")
    End Sub

    Private Sub Button_Dimention_2M_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dimention_2M.Click
        ' Unlike the other model dimension files, this name has no MiveVia prefix, so it cannot be
        ' built from the same pattern as its 3M, 4M and 55M counterparts.
        Dim FN As String = "Dome\2M\Assembly_Instruction\2M_Dimentions.pdf"
        Call OpenFile(FN)

    End Sub

End Class
