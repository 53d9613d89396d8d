Namespace My
    ' The program's settings: createdat keeps the first start date of the trial (user scope);
    ' AmazonConnection is the database that FrmS01 works on (application scope, this machine).
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property createdat() As String
            Get
                Return CType(Me("createdat"), String)
            End Get
            Set(value As String)
                Me("createdat") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Server=localhost;Database=pdf_print;User ID=pdf_print;Password=pdf_print")> _
        Public ReadOnly Property AmazonConnection() As String
            Get
                Return CType(Me("AmazonConnection"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.pdf_print.My.MySettings
            Get
                Return Global.pdf_print.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
