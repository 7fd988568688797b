Namespace My

    Partial Public NotInheritable Class MySettings

        ' Under Mono, Save writes a setting that still holds its default value as an empty one, and
        ' the three boxes would come back blank. Each value is set again first, as an entered one.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each v As Configuration.SettingsPropertyValue In PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
        End Sub
    End Class
End Namespace
