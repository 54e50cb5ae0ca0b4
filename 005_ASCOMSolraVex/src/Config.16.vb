Partial Public Class Config

    ''' <summary>
    ''' Restores the defaults for the given card type: selects it, then restores as the button does.
    ''' </summary>
    Public Sub RestoreDefaultsSettings(ByVal CardType As Class_Card_Types.TCardTypes)
        Def_Card_Type.Text = Class_Card_Types.Get_Name(CardType)
        RestoreDefaultsSettings()
    End Sub

End Class
