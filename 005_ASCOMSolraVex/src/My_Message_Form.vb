''' <summary>
''' Modal OK/Cancel dialog; Enter triggers OK and Esc triggers Cancel.
''' </summary>
Public Class My_Message_Form

    'Close the form with OK
    Private Sub Button_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Ok.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    'Close the form with Cancel
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

End Class
