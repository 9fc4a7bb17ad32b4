' Missing generated code: the application settings of this library, written by hand in the plain form
' of the settings generator. They hold the addresses of the portal web services; the defaults point at
' this machine (127.0.0.1) and the program's .config file (section EVSAVAN.My.MySettings) can change them.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/TeamWork/ambiente/wscript/admin.asmx")>
        Public ReadOnly Property EVSAVAN_adminService_admin() As String
            Get
                Return CType(Me("EVSAVAN_adminService_admin"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/TeamWork/ambiente/wscript/pw.asmx")>
        Public ReadOnly Property EVSAVAN_PwService_pw_TeamService() As String
            Get
                Return CType(Me("EVSAVAN_PwService_pw_TeamService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/TeamWork/ambiente/wscript/pw.asmx")>
        Public ReadOnly Property EVSAVAN_PwServiceWSME_pw() As String
            Get
                Return CType(Me("EVSAVAN_PwServiceWSME_pw"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/TeamWork/ambiente/wscript/smartapp.asmx")>
        Public ReadOnly Property EVSAVAN_wappService21_smartapp() As String
            Get
                Return CType(Me("EVSAVAN_wappService21_smartapp"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/TeamWork/ambiente/wscript/anagUni.asmx")>
        Public ReadOnly Property EVSAVAN_anagUni_au() As String
            Get
                Return CType(Me("EVSAVAN_anagUni_au"), String)
            End Get
        End Property
    End Class

End Namespace
