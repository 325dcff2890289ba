Namespace My
    Partial Friend NotInheritable Class MySettings
        ''' <summary>
        ''' Mono writes a setting that was not set in this run as an empty value, which reads back as ""
        ''' at the next start (an empty SK makes the licence file unreadable); each one is written with
        ''' its value instead.
        ''' </summary>
        Public Overrides Sub Save()
            For Each setting As System.Configuration.SettingsProperty In Properties
                Me(setting.Name) = Me(setting.Name)
            Next
            MyBase.Save()
        End Sub
    End Class
End Namespace
