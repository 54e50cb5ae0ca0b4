' A settings form that opens at the main form's position, fills its mode and port lists on load,
' and saves application settings whenever it closes.
Imports ArduinoLibrary
Public Class Config
    Inherits System.Windows.Forms.Form

    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = My.Forms.EvvoBex.Location

        Def_Communication_Mode.Items.Clear()
        ' The mode choices come from the enum's member names, so the list follows that enum.
        For Each communicationName As String In [Enum].GetNames(GetType(ArduinoDevice.Communication_Mode_Enum))
            Def_Communication_Mode.Items.Add(communicationName)
        Next
        Def_COM_Port.Items.AddRange(ArduinoDevice.comPort_List_Get)
    End Sub

    Private Sub Config_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closing

        ' Save settings 
        My.Settings.Save()
    End Sub

    Private Sub Button_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Exit.Click
        ' Closing the form raises Closing, which saves settings.
        Me.Close()
    End Sub
End Class
