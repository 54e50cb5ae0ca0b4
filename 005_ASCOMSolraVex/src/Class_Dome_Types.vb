' Maps the dome-type enumeration to display names, with underscores turned into spaces and back,
' and fills a combo box with those names. It also swaps in a bundled default inertia table for a
' chosen dome type. Dome_Inertia_Table_Load_Default resolves the name through Get_Id and copies
' the matching default over the card's current table file. It keeps a dated copy of the old file,
' then reloads the card's table.
Imports System.Windows.Forms
Imports ASCOM.Utilities

Public Class Class_Dome_Types
    Public Enum TDomeTypes
        unknown = 0
        MiveVia_2M = 1
        MiveVia_3M = 2
        MiveVia_4M = 3
        MiveVia_55M = 4
        MiveVia_RollOff_Roof = 5
        MiveVia_Clamshell_3M = 6
        Custom_Dome = 7
    End Enum

    Public Shared Function Get_Name(ByVal dome_Id As TDomeTypes) As String
        Get_Name = [Enum].GetName(GetType(TDomeTypes), dome_Id)
        ' Get_Id matches against this spaced form, so any change here must keep the two in
        ' step, e.g. MiveVia_RollOff_Roof becomes "MiveVia RollOff Roof".
        Get_Name = Get_Name.Replace("_", " ")
    End Function

    Public Function Get_Id(ByVal name As String) As TDomeTypes
        ' Returns -1 when no name matches. The match ignores case, so "mivevia 2m" gives
        ' MiveVia_2M.
        Get_Id = -1

        For Each Dome_Id As TDomeTypes In [Enum].GetValues(GetType(TDomeTypes))
            If name.ToLower = Get_Name(Dome_Id).ToLower Then
                Get_Id = Dome_Id
                Exit For
            End If
        Next
    End Function

    Public Function Get_List() As List(Of String)
        Dim Dome_Names() As String = [Enum].GetNames(GetType(TDomeTypes))

        Get_List = New List(Of String)

        ' The loop uses only the count of names and steps Dome_Id from 0 upward, so the list holds
        ' every type only while the enum values run 0, 1, 2 and so on without gaps.
        Dim Dome_Id As TDomeTypes = TDomeTypes.unknown

        For Each Dome_name As String In Dome_Names
            Get_List.Add(Get_Name(Dome_Id))
            Dome_Id = Dome_Id + 1
        Next
    End Function
    Public Sub Set_Combo_Box_List(ByRef Combo As ComboBox)
        Combo.Items.Clear()
        For Each Dome_Type As String In Get_List()
            Combo.Items.Add(Dome_Type)
        Next
    End Sub

    Public Sub Dome_Inertia_Table_Load_Default(ByVal Name As String)
        Dim F_name As String = ""
        ' Unknown, MiveVia_RollOff_Roof, MiveVia_Clamshell_3M and an unmatched name (Get_Id gives
        ' -1) all leave F_name empty, so the exit below skips all file work.
        Select Case Get_Id(Name)
            Case TDomeTypes.MiveVia_2M : F_name = "_Def_Config_Files\MiveVia_DomeInertia_Table_2M.txt"
            Case TDomeTypes.MiveVia_3M : F_name = "_Def_Config_Files\MiveVia_DomeInertia_Table_3M.txt"
            Case TDomeTypes.MiveVia_4M : F_name = "_Def_Config_Files\MiveVia_DomeInertia_Table_4M.txt"
            Case TDomeTypes.MiveVia_55M : F_name = "_Def_Config_Files\MiveVia_DomeInertia_Table_55M.txt"
            Case TDomeTypes.Custom_Dome : F_name = "_Def_Config_Files\MiveVia_DomeInertia_Table_CustomDome.txt"
        End Select

        ' Default files are found one level above the executable's folder.
        Dim Folder As String = My.Computer.FileSystem.GetParentPath(My.Application.Info.DirectoryPath) & "\"
        Dim Old_Name As String = Dome_TopLevel_Command.card.Dome_Inertia_Table_FileName
        Dim New_Name As String = Format(Now(), "yyyy_MM_dd") & "_" & My.Computer.FileSystem.GetName(Old_Name)
        If F_name = "" Then Exit Sub
        F_name = Folder & F_name

        Try
            ' A backup made earlier the same day is removed first so the rename does not meet an
            ' existing name.
            If My.Computer.FileSystem.FileExists(Folder & New_Name) Then
                My.Computer.FileSystem.DeleteFile(Folder & New_Name)
            End If

            If My.Computer.FileSystem.FileExists(Old_Name) Then
                My.Computer.FileSystem.RenameFile(Old_Name, New_Name)
            End If
            ' The default lands at the card's configured path, so the reload below reads it
            ' without changing the file name.
            My.Computer.FileSystem.CopyFile(F_name, Old_Name)
        Catch ex As Exception
            ' On any file error the card's table in memory is left as it was.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' The reload runs only when the copy above succeeded.
        Dim temp_table(My.Settings.Def_Dome_Inertia_Calibration_Steps - 1) As Int64
        Dome_TopLevel_Command.card.Dome_Inertia_Table = temp_table
        Dome_TopLevel_Command.card.DomeInertia_Table_Load(Dome_TopLevel_Command.card.Dome_Inertia_Table_FileName)
    End Sub
End Class
