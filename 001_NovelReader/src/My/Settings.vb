Namespace My

    Partial Public NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            'Mono's settings provider writes a setting still at its default value as empty; set to its own value, it is written
            For Each prop As System.Configuration.SettingsProperty In Me.Properties
                Me(prop.Name) = Me(prop.Name)
            Next
        End Sub
    End Class
End Namespace
