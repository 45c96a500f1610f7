Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Application settings. OleDbConnection holds the @DataSource@ and @Password@ placeholders that
    ''' DBWrapper.ConnOpen replaces.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=@DataSource@;Jet OLEDB:Database Password=@Password@")> _
        Public ReadOnly Property OleDbConnection() As String
            Get
                Return CType(Me("OleDbConnection"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.C_AltalioSim.My.MySettings
            Get
                Return Global.C_AltalioSim.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
