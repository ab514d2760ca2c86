Namespace My

    ''' <summary>
    ''' HideModuleName lets code write My.Settings without naming this module.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ValviDor.My.MySettings
            Get
                ' Each read hands back MySettings.Default.
                Return Global.ValviDor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
