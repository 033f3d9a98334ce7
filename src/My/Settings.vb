Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Under Mono a StringCollection that still holds its default value and is changed in place
        ' (as OptionsForm.ApplyChanges does) is saved empty; assigning it marks it for saving.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Me.Playlist = Me.Playlist
        End Sub

    End Class

End Namespace
