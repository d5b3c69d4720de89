Option Strict On
Option Explicit On

Namespace My

    ''' <summary>My.Settings: the client's settings object (it has no settings of its own).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.ZenriMex.My.MySettings
            Get
                Return Global.ZenriMex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
