Namespace Launcher.Support
''' <summary>
''' HideModuleName lets callers write Settings without the SettingsProvider prefix.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(), Global.Microsoft.VisualBasic.HideModuleName()> _
Friend Module SettingsProvider

    <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")> _
    Friend ReadOnly Property Settings() As My.MySettings
        Get
            Return My.MySettings.GetInstance()
        End Get
    End Property

End Module
End Namespace
