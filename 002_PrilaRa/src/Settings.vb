Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono saves a setting that still holds its default as an empty value, which the next start
        ''' then reads back (an empty LogPath closes the program at once); each setting is given its
        ''' own value first, so that its value is what is saved, as on Windows.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each setting As Global.System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
        End Sub
    End Class
End Namespace
