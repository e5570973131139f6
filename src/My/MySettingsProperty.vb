Namespace My

    ''' <summary>
    ''' My.Settings: the project's settings, saved on exit by MySettings' auto-save handler.
    ''' </summary>
    <HideModuleName()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
