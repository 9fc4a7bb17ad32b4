' Missing generated code: the proxy of the "wapp" web service that CLSFW_WIDGETAPPSRV calls, written by
' hand in the plain form of the other proxies of this part (smartAppService), with only the operations
' and types that the class uses. The address comes from CLSFW_WIDGETAPPSRV.EndPointUrl.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wappService

    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="wapp_Binding", [Namespace]:="http://www.solradex.com/wapp")>
    Public Class wapp
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        Private Const Types As String = "http://www.solradex.com/webservices/wapp/types"

        <SoapDocumentMethod("SendData", RequestNamespace:=Types, ResponseNamespace:=Types, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SendData(ByVal id_wapp As Integer, ByVal xml_data As String, ByVal xml_detail As String) As <XmlElement("result")> objResponse
            Return CType(Me.Invoke("SendData", New Object() {id_wapp, xml_data, xml_detail})(0), objResponse)
        End Function

        <SoapDocumentMethod("WappInstall", RequestNamespace:=Types, ResponseNamespace:=Types, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function WappInstall(ByVal xml_menu As File, <XmlArrayItem("item")> ByVal wapp_files() As File, <XmlArrayItem("item")> ByVal wapp_images() As File, <XmlArrayItem("item")> ByVal cat_images() As File, ByVal id_proc As Integer, <XmlIgnore()> ByVal id_procSpecified As Boolean, ByVal sigla_procedura As String, ByVal ambiente As String, ByVal db_name As String) As <XmlElement("result")> objResponse
            Return CType(Me.Invoke("WappInstall", New Object() {xml_menu, wapp_files, wapp_images, cat_images, id_proc, id_procSpecified, sigla_procedura, ambiente, db_name})(0), objResponse)
        End Function

        <SoapDocumentMethod("SetConfig", RequestNamespace:=Types, ResponseNamespace:=Types, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SetConfig(ByVal id_istanza As Integer) As <XmlElement("result")> objResponse
            Return CType(Me.Invoke("SetConfig", New Object() {id_istanza})(0), objResponse)
        End Function

        <SoapDocumentMethod("GetTitle", RequestNamespace:=Types, ResponseNamespace:=Types, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetTitle(ByVal id_istanza As Integer) As <XmlElement("result")> dataResponse
            Return CType(Me.Invoke("GetTitle", New Object() {id_istanza})(0), dataResponse)
        End Function

        <SoapDocumentMethod("SetTitle", RequestNamespace:=Types, ResponseNamespace:=Types, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function SetTitle(ByVal id_istanza As Integer, ByVal title As String) As <XmlElement("result")> objResponse
            Return CType(Me.Invoke("SetTitle", New Object() {id_istanza, title})(0), objResponse)
        End Function
    End Class

    <XmlType([Namespace]:="http://www.solradex.com/webservices/wapp/types")>
    Public Class File
        Public Property filename() As String
        Public Property contenttype() As String
        <XmlElement(DataType:="base64Binary")>
        Public Property content() As Byte()
    End Class

    <XmlType([Namespace]:="http://www.solradex.com/webservices/wapp/types")>
    Public Class objResponse
        Public Property codice() As Integer
        Public Property descrizione() As String
    End Class

    <XmlType([Namespace]:="http://www.solradex.com/webservices/wapp/types")>
    Public Class dataResponse
        Public Property codice() As Integer
        Public Property descrizione() As String
        Public Property dato() As String
    End Class

End Namespace
