''' <summary>
''' Help window placed against the given form's right edge, or at 0,0 with no form. With the help
''' setting off, the constructor skips InitializeComponent; closing clears quick_Help_Form.
''' </summary>
Public Class Quick_Help

    Public Sub New(ByVal form As Form)

        If My.Settings.Def_Quick_Help_On_Off = False Then Exit Sub

        ' This call is required by the designer.
        InitializeComponent()

        Dim Location As Point
        Location = New Point
        If Not form Is Nothing Then
            Location = form.Location
            Location.X = Location.X + form.Width
        Else
            Location.X = 0
            Location.Y = 0
        End If
        Me.Location = Location
    End Sub

    Public Sub OnClose() Handles Me.FormClosed
        quick_Help_Form = Nothing
    End Sub
End Class
