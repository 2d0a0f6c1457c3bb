Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The My.Settings entry to the settings class in MySettings.Designer.vb.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.NorlaTo.My.MySettings
            Get
                Return Global.NorlaTo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
