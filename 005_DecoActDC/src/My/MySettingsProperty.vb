Namespace My
''' <summary>
''' HideModuleName lets callers write My.Settings without the MySettingsProperty prefix.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(), Global.Microsoft.VisualBasic.HideModuleName()> _
Friend Module MySettingsProperty

    <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")> _
    Friend ReadOnly Property Settings() As My.MySettings
        Get
            Return My.MySettings.Default
        End Get
    End Property

End Module
End Namespace
