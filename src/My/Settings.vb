' Stand-in for members of the settings base class that are seen to fail under Mono: Save
' writes a setting that still holds its default as empty and misses changes made inside a
' StringCollection, and Reset keeps the stored values.
Namespace My
    Partial Friend NotInheritable Class MySettings
        Private Sub MarkValuesChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each Value As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                Value.PropertyValue = Value.PropertyValue
            Next
        End Sub

        Public Shadows Sub Reset()
            For Each Setting As Global.System.Configuration.SettingsProperty In Properties
                Me(Setting.Name) = New Global.System.Configuration.SettingsPropertyValue(Setting).PropertyValue
            Next
        End Sub
    End Class
End Namespace
