Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property IEProxy() As Boolean
            Get
                Return CType(Me("IEProxy"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IEProxy") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.LordeRel.My.MySettings
            Get
                Return Global.LordeRel.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
