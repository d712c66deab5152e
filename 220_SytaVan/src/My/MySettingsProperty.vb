Option Strict On
Option Explicit On

' My.Settings for MySettings.Designer.vb (its save on exit names it); the settings module that
' goes with that designer file was not among the part's files.
Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.SytaVan.My.MySettings
            Get
                Return Global.SytaVan.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
