' Before each save every setting is handed its own value again: Mono's settings provider writes a
' setting that was only read, never assigned, as an empty value, so the next start lost it.

Namespace My

    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each v As System.Configuration.SettingsPropertyValue In PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
        End Sub

    End Class

End Namespace
