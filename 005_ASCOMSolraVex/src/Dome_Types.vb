' Maps dome models to display names and back, fills a combo box with those names, and installs a
' model's default dome inertia table. Get_Id finds a model by calling Get_Name on each enum value,
' so display names must stay unique. Dome_Inertia_Table_Load_Default looks up the model through
' Get_Id, keeps a dated backup of the current table file and copies the model's default file in
' its place. It then resizes and reloads the shared table held by Dome_TopLevel_Command.
Option Explicit On
Imports System.Windows.Forms
Imports ASCOM.Utilities
Imports ASCOM.DeviceInterface
Public Class Dome_Types
    Enum Id
        MiveVia_2M
        MiveVia_3M
        MiveVia_4M
        MiveVia_55M
        Custom_Dome
        Roll_Off_Roof
    End Enum
    Public Function Get_Name(I As Id) As String
        Dim Name As String = "Unknown"
        Select Case I
            Case Id.MiveVia_2M
                Name = "2M"
            Case Id.MiveVia_3M
                Name = "3M"
            Case Id.MiveVia_4M
                Name = "4M"
            Case Id.MiveVia_55M
                Name = "55M"
            Case Id.Custom_Dome
                Name = "Custom Dome"
            Case Id.Roll_Off_Roof
                Name = "Roll Off Roof"
        End Select
        Return Name
    End Function
    Public Function Get_Id(name As String) As Id
        ' If no name matches, -1 is returned, which is not a declared member, and Get_Name turns
        ' it back into "Unknown".
        Dim I As Id = -1
        Dim Id_Names() As String = [Enum].GetNames(GetType(Id))
        For Each I1 As Id In [Enum].GetValues(GetType(Id))
            If name = Get_Name(I1) Then
                I = I1
                Exit For
            End If
        Next
        Return I
    End Function
    Public Function Get_List() As List(Of String)
        Dim Id_Names() As String = [Enum].GetNames(GetType(Id))
        Dim list As New List(Of String)
        Dim I As Id = Dome_Types.Id.MiveVia_2M
        ' Assumes enum values run consecutively from MiveVia_2M, so the list follows declaration
        ' order.
        For Each Id_Value As String In Id_Names
            list.Add(Get_Name(I))
            I += 1
        Next
        Return list
    End Function
    Public Sub Set_Combo_Box_List(ByRef Combo As ComboBox)
        Combo.Items.Clear()
        For Each List_Item As String In Get_List()
            Combo.Items.Add(List_Item)
        Next
    End Sub
    Public Sub Dome_Inertia_Table_Load_Default(Name As String)
        Dim Ref As String = ""
        ' Custom_Dome, Roll_Off_Roof and unmatched names leave Ref empty, so no file is copied but
        ' the table is still reset and reloaded below.
        Select Case Get_Id(Name)
            Case Id.MiveVia_2M
                Ref = "_Def_Config_Files\MiveVia_DomeInertia_Table_2M.txt"
            Case Id.MiveVia_3M
                Ref = "_Def_Config_Files\MiveVia_DomeInertia_Table_3M.txt"
            Case Id.MiveVia_4M
                Ref = "_Def_Config_Files\MiveVia_DomeInertia_Table_4M.txt"
            Case Id.MiveVia_55M
                Ref = "_Def_Config_Files\MiveVia_DomeInertia_Table_55M.txt"
        End Select
        ' Ins is the path two levels up from the executable path, ending in a backslash.
        Dim Ins As String = My.Computer.FileSystem.GetParentPath(My.Computer.FileSystem.GetParentPath(Application.ExecutablePath) & "\") & "\"
        Dim Last As Object = myDome.log.GetLogFileName(Ins & Dome_TopLevel_Command.Dome_Inertia_Table_FileName, Dome_TopLevel_Command.Dome_Inertia_Table_FileName)
        ' The backup name carries only today's date, so a second load on the same day replaces
        ' that day's backup.
        Dim New_Name As String = Format(Now, "yyyy_MM_dd") & "_" & Dome_TopLevel_Command.Dome_Inertia_Table_FileName
        Ref = Ins & Ref
        Try
            ' Ref equals Ins only when no default file was chosen.
            If Ref <> Ins Then
                If My.Computer.FileSystem.FileExists(Ins & New_Name) Then My.Computer.FileSystem.DeleteFile(Ins & New_Name)
                ' The current table is renamed to the backup first, so the copy below does not
                ' meet an existing target.
                If My.Computer.FileSystem.FileExists(CStr(Last)) Then My.Computer.FileSystem.RenameFile(CStr(Last), New_Name)
                My.Computer.FileSystem.CopyFile(Ref, CStr(Last))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' The table is reallocated with one entry per calibration step before the reload fills it.
        Dome_TopLevel_Command.Dome_Inertia_Table = New Long(My.Settings.Def_Dome_Inertia_Calibration_Steps - 1) {}
        Dome_TopLevel_Command.DomeInertia_Table_Load()
    End Sub
End Class
