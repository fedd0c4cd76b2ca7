Namespace My

    ' The following events are available for MySettings:
    ' SettingChanging, PropertyChanged, SettingsLoaded, SettingsSaving.
    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            ' Mono writes a setting still at its default as empty, so each gets its own value again.
            For Each value As System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

    End Class

End Namespace
