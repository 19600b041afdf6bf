Namespace MyDownloader.App

    Partial Friend NotInheritable Class Settings

        ''' <summary>
        ''' Mono's settings provider saves only the values that changed and writes every other one
        ''' empty, so each loaded value is marked as changed and Save keeps it as it is.
        ''' </summary>
        Private Sub Settings_SettingsLoaded(sender As Object, e As System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            For Each p As System.Configuration.SettingsProperty In Me.Properties
                Me(p.Name) = Me(p.Name)
            Next
        End Sub
    End Class

End Namespace
