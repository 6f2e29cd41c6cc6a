Namespace My

    ''' <summary>
    ''' My.Settings, the settings of MySettings.Designer.vb.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        ''' <summary>
        ''' Each read hands back MySettings.Default, so My.Settings and MySettings.Default are the
        ''' same object.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.VortexSizer.My.MySettings
            Get
                Return Global.VortexSizer.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
