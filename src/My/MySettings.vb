Namespace My

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty

        ''' <summary>
        ''' Every use of My.Settings returns the same MySettings.Default object, so all callers
        ''' share one set of settings.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.OrganonAnalysis_Lite_jalrolia.My.MySettings
            Get
                Return Global.OrganonAnalysis_Lite_jalrolia.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
