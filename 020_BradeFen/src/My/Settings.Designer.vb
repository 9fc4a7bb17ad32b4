Option Strict On
Option Explicit On

' The project's settings (the designer file was missing): the default addresses of the two Lince
' services. Callers set Url from Address, so the defaults point at this machine.
Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080/WSCorporate_1/ThreeStepService")>  _
        Public ReadOnly Property BradeFen_it_lince_wscorp_ThreeStepWS() As String
            Get
                Return CType(Me("BradeFen_it_lince_wscorp_ThreeStepWS"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080/WSCorporate_1/RetrieveReportService")>  _
        Public ReadOnly Property BradeFen_it_lince_ws_corp_RetrieveReport_RetrieveReportWS() As String
            Get
                Return CType(Me("BradeFen_it_lince_ws_corp_RetrieveReport_RetrieveReportWS"),String)
            End Get
        End Property
    End Class
End Namespace
