''' <summary>
''' Maps the card type enumeration to readable names and back. Get_Name builds each display string,
''' Get_List and Set_Combo_Box_List turn those strings into combo box choices, and Get_Id turns a
''' chosen string back into its enum value.
''' </summary>
Public Class Class_Card_Types
    Public Enum TCardTypes
        MiveVia_Arduino_Dome_v10_f13 = 0
        MiveVia_Arduino_Clamshell_v10_f13 = 1
        MiveVia_Arduino_RollOffRoof_v10_f13 = 2
    End Enum

    ''' <summary>
    ''' Turns the member name into a display name, so MiveVia_Arduino_Dome_v10_f13 becomes
    ''' "MiveVia Arduino Dome v10 f13". An undefined value gives no name, and Replace then throws.
    ''' </summary>
    Public Shared Function Get_Name(card_Id As TCardTypes) As String
        Dim name As String
        name = System.Enum.GetName(GetType(TCardTypes), card_Id)
        name = name.Replace("_", " ")
        Return name
    End Function

    Public Function Get_Id(name As String) As TCardTypes
        ' Starts at -1, which is no member, so a name that matches no card type comes back as -1.
        ' Both sides are lowercased, so differently cased text still matches.
        Dim _id As TCardTypes = -1
        Dim ids As String() = [Enum].GetNames(GetType(TCardTypes))
        For Each Item As TCardTypes In [Enum].GetValues(GetType(TCardTypes))
            If name.ToLower = Get_Name(Item).ToLower Then
                _id = Item
                Exit For
            End If
        Next
        Return _id
    End Function

    Public Function Get_List() As List(Of String)
        Dim names = [Enum].GetNames(GetType(TCardTypes))
        Dim result = New List(Of String)
        ' Counts over the member names but advances the value by one each pass, so the list is
        ' right only while the members stay numbered 0, 1, 2 with no gaps.
        Dim id = TCardTypes.MiveVia_Arduino_Dome_v10_f13
        For Each Item In names
            result.Add(Get_Name(id))
            id += 1
        Next
        Return result
    End Function

    Public Sub Set_Combo_Box_List(ByRef Combo As Windows.Forms.ComboBox)
        Combo.Items.Clear()
        For Each Item In Get_List()
            Combo.Items.Add(Item)
        Next
    End Sub

End Class
