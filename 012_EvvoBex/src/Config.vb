Imports ArduinoLibrary
Public Class Config
    Inherits System.Windows.Forms.Form

    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = My.Forms.EvvoBex.Location

        Ethernet.Items.Clear()
        For Each communicationName As String In [Enum].GetNames(GetType(ArduinoDevice.Communication_Mode_Enum))
            Ethernet.Items.Add(communicationName)
        Next
        ' Ports are appended after the designer's "none" entry.
        COM4.Items.AddRange(ArduinoDevice.comPort_List_Get)
    End Sub

    ''' <summary>
    ''' Bindings push each edit into the settings immediately, so saving here keeps them all, even
    ''' when closed without Exit.
    ''' </summary>
    Private Sub Config_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closing

        ' Save settings 
        My.Settings.Save()
    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        Me.Close()
    End Sub
End Class
