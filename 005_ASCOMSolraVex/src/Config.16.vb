Imports System.Runtime.InteropServices

Partial Public Class Config

    ''' <summary>
    ''' Restores the defaults for the given card type: selects it, then restores as the button does.
    ''' </summary>
    Public Sub RestoreDefaultsSettings(ByVal CardType As Class_Card_Types.TCardTypes)
        Def_Card_Type.Text = Class_Card_Types.Get_Name(CardType)
        RestoreDefaultsSettings()
    End Sub

    ''' <summary>
    ''' What the local server's register/unregister batch files do: every class the server serves
    ''' (marked ServedClassName) is registered, or unregistered, in the ASCOM profile under its
    ''' ProgId, with its device type taken from the class name (Dome, Switch, SafetyMonitor,
    ''' ObservingConditions).
    ''' </summary>
    Private Sub ASCOM_Local_Server_Register(ByVal bRegister As Boolean)
        For Each served As Type In GetType(Config).Assembly.GetTypes()
            Dim attr = CType(Attribute.GetCustomAttribute(served, GetType(ServedClassNameAttribute)), ServedClassNameAttribute)
            If attr Is Nothing Then Continue For
            Dim progId As String = Marshal.GenerateProgIdForType(served)
            Using P As New ASCOM.Utilities.Profile() With {.DeviceType = served.Name}
                If bRegister Then
                    P.Register(progId, attr.DisplayName)
                Else
                    P.Unregister(progId)
                End If
            End Using
        Next
        My_Msg_Box(If(bRegister, "Drivers registered", "Drivers unregistered"), MsgBoxStyle.Information, "ASCOM")
    End Sub

End Class
