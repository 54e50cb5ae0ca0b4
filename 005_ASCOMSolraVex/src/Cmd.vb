' Builds a table with one entry per CommandId member, pairing each value with its member name. The
' constructor fills Commands in declaration order, so a new instance lists Card_Connect first,
' with id 0.
Imports Microsoft.VisualBasic.CompilerServices

Public Class Cmd
    Enum CommandId
        Card_Connect
        Card_Disconnect
        Dome_Rotate_CW
        Dome_Rotate_CCW
        Dome_GoTo_Az
        Dome_GoTo_Enc
        Dome_Finde_Home
        Dome_Park
        Shutter_1_Open
        Shutter_1_Close
    End Enum

    Public Structure CommandItem
        Dim commandId As Integer
        Dim CommandName As String
        Public Sub New(id As CommandId, name As String)
            commandId = id
            CommandName = name
        End Sub
    End Structure

    Public Commands As New List(Of CommandItem)

    Public Sub New()
        For Each Item In System.Enum.GetValues(GetType(CommandId))
            Commands.Add(New CommandItem(Item, System.Enum.GetName(GetType(CommandId), Item)))
        Next
    End Sub
End Class
