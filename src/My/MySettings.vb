Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono's settings provider saves a setting that is empty or still holds its default as an
        ''' element of white space, and reads that white space back as the value; such a value is
        ''' taken as the setting's default.
        ''' </summary>
        Private Sub MySettings_SettingsLoaded(ByVal sender As Object, ByVal e As System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            For Each value As System.Configuration.SettingsPropertyValue In Me.PropertyValues
                If TypeOf value.PropertyValue Is String AndAlso CStr(value.PropertyValue).Trim().Length = 0 Then
                    value.PropertyValue = value.Property.DefaultValue
                End If
            Next
        End Sub
    End Class
End Namespace
