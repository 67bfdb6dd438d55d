Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono writes a user setting still at its default value as an empty one, which would leave
        ' the copies box empty at the next start: setting it to itself has it written as it is.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            Default_copy = Default_copy
        End Sub
    End Class
End Namespace
