Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono writes a setting never assigned as an empty value: each one still on its default gets its own value before the save.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each valore As System.Configuration.SettingsPropertyValue In PropertyValues
                If valore.UsingDefaultValue Then Me(valore.Name) = valore.PropertyValue
            Next
        End Sub

    End Class

End Namespace
