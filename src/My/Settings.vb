Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono saves a setting that still holds its default as an empty value, and the next start
        ''' reads that back; setting each value once after loading makes it save the value itself.
        ''' </summary>
        Private Sub MySettings_SettingsLoaded(ByVal sender As Object, ByVal e As System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            For Each value As System.Configuration.SettingsPropertyValue In PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

    End Class

End Namespace
