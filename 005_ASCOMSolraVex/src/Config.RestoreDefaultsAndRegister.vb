Partial Public Class Config

    ''' <summary>
    ''' Restores the defaults for the given card type: selects it, then restores as the button does.
    ''' </summary>
    Public Sub RestoreDefaultsSettings(ByVal CardType As Class_Card_Types.TCardTypes)
        Def_Card_Type.Text = Class_Card_Types.Get_Name(CardType)
        RestoreDefaultsSettings()
    End Sub

    ''' <summary>
    ''' What the local server's register/unregister batch files do (the server's register switches).
    ''' </summary>
    Private Sub ASCOM_Local_Server_Register(ByVal bRegister As Boolean)
        LocalServer.ASCOM.SolraVex.Server.RegisterObjects(bRegister)
        My_Msg_Box(If(bRegister, "Drivers registered", "Drivers unregistered"), MsgBoxStyle.Information, "ASCOM")
    End Sub

End Class
