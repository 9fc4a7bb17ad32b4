' Client proxy for a SOAP service bound as admin_Binding, built on SoapHttpClientProtocol, so each
' remote call goes out as an HTTP request that passes through GetWebRequest. Two pieces of state
' shape every call: Token, which is read each time a request is built, and
' useDefaultCredentialsSetExplicitly, which the constructor, Url and UseDefaultCredentials share
' to decide when the Windows default credentials should be dropped. Set Token before calling an
' operation; a change affects only requests built after it. The XmlInclude of DynamicBase lets the
' XML serializer accept that type wherever the service's messages use it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="admin_Binding", [Namespace]:="http://www.solradex.com/admin"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DynamicBase))>  _
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one SendOrPostCallback slot per remote operation, matched by name to the
        ''' Completed events below. The constructor assigns none of them, so each starts as Nothing.
        ''' </summary>
        Private apiAdd_user_to_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiCreate_anagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiCreate_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiCreate_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiCreate_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiCreate_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_acla_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_acla_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_acla_company_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_acla_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_acla_portal_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiDisable_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_acla_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_acla_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_acla_company_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_acla_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_acla_portal_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiEnable_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_branch_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_branchesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_group_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_groupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_office_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_officesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_company_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_data_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_id_procs_usable_as_start_pageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_item_infoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_portal_companiesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_portal_group_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_portal_groupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_portal_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_reverse_proxy_confOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_user_infoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_user_info_for_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_user_menu_itemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_user_preferencesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiGet_user_session_xmlOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiJoin_proc_to_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_anagOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiModify_user_usernameOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiPull_out_user_from_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiPull_out_user_from_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiPut_user_in_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiPut_user_in_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_acla_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_acla_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_acla_company_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_acla_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_acla_portal_userOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_company_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_portal_groupOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiRemove_user_from_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiSet_reverse_proxy_confOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiSet_user_start_pageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiUnjoin_proc_to_companyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private apiUnset_user_start_pageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private authLoginOperationCompleted As System.Threading.SendOrPostCallback
        
        Private authLogoutOperationCompleted As System.Threading.SendOrPostCallback
        
        Private authUser_companiesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private controlRestart_apacheOperationCompleted As System.Threading.SendOrPostCallback
        
        Private get_verOperationCompleted As System.Threading.SendOrPostCallback
        
        Private installApplicationsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private installApplications_readyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private installApplications_uploadedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private installPortal_update_readyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private installPortal_update_uploadedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private licensesInstall_licensesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_companiesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_company_branchesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_company_groupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_company_officesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_portal_groupsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private list_usersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ssoCreate_tokenOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has chosen the credentials mode, or when the constructor's Url is not
        ''' a local file-system service. The Url setter checks it so that it only undoes a default
        ''' the constructor set, never a caller's explicit choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Session token sent as the X-TS-TOKEN header on every request built after it is set.
        ''' Leaving it Nothing or empty sends no header.
        ''' </summary>
        Public Token As String
        
        '''<summary>
        '''override GetWebRequest to add token header
        '''</summary>
        Protected Overrides Function GetWebRequest(ByVal p_uri As System.Uri) As System.Net.WebRequest
            ' The cast assumes the base class returns an HttpWebRequest, as it does for an http or
            ' https Url, so that Headers can be changed before the SOAP body is written.
            Dim l_WebRequest As System.Net.HttpWebRequest = CType(MyBase.GetWebRequest(p_uri),System.Net.HttpWebRequest)
            
            ' VB string comparison treats Nothing as equal to "", so both an unset and an empty
            ' Token skip the header. For example, Token = "abc" yields the header X-TS-TOKEN: abc.
            ' Each call gets a fresh request object, so the header is added once per call.
            If (Token<>"") Then
                l_WebRequest.Headers.Add("X-TS-TOKEN", Token)
            End If
            
            ' The caller receives the same request object the base created, with the header added.
            Return l_WebRequest
        End Function
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings. Assigning it through Me.Url runs the
            ' shadowed setter below rather than the base property directly.
            Me.Url = My.MySettings.Default.EVSAVAN_adminService_admin
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed UseDefaultCredentials setter, which
                ' marks the flag true. The next line must follow it to reset the flag, so the
                ' setting counts as a constructor default that a later Url change may undo.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, credentials are left as the base default and treated
                ' as explicit, so later Url changes never touch them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url only when the object is typed as admin. A reference typed as
        ''' SoapHttpClientProtocol sets the base Url and skips this credentials check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' The check compares the old Url, still in MyBase.Url, with the new value.
                ' Example: the constructor Url is local, so default credentials are on and the
                ' flag is false; setting a remote Url then turns default credentials off. Had the
                ' caller set UseDefaultCredentials first, the flag would be true and nothing would
                ' change.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new Url is stored only after the check, because the check needs the previous
                ' address.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also shadowed, so that assignments made through an admin reference record that the
        ''' credentials mode was chosen on purpose.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is true, no later Url change resets the value just stored.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event apiAdd_user_to_companyCompleted As apiAdd_user_to_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiCreate_anagCompleted As apiCreate_anagCompletedEventHandler
        
        '''<remarks/>
        Public Event apiCreate_companyCompleted As apiCreate_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiCreate_company_groupCompleted As apiCreate_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiCreate_portal_groupCompleted As apiCreate_portal_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiCreate_userCompleted As apiCreate_userCompletedEventHandler
        
        '''<remarks/>
        Public Event apiDisable_acla_companyCompleted As apiDisable_acla_companyCompletedEventHandler
        
    End Class
    
End Namespace
