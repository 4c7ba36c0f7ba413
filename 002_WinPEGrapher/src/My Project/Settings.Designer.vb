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

        ' The folder Browse started from last (frmSchedule.butBrowse_Click).
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property lastDir() As String
            Get
                Return CType(Me("lastDir"), String)
            End Get
            Set(value As String)
                Me("lastDir") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.WinPEGrapher.My.MySettings
            Get
                Return Global.WinPEGrapher.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
