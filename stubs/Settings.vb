' Stand-in for one behaviour of the run-time's settings, compiled into the plug-in: under Mono,
' ApplicationSettingsBase.Save writes each setting that still holds its default as empty text, and
' a later Reload reads that empty text instead of the default. Setting each value to itself before
' the save makes Save write the values themselves, defaults included.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Private Sub KeepDefaultsOnSave(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each Value As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                Value.PropertyValue = Value.PropertyValue
            Next
        End Sub
    End Class

End Namespace
