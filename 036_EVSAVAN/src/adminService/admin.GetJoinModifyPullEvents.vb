Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event apiGet_id_procs_usable_as_start_pageCompleted As apiGet_id_procs_usable_as_start_pageCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_item_infoCompleted As apiGet_item_infoCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_portal_companiesCompleted As apiGet_portal_companiesCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_portal_group_usersCompleted As apiGet_portal_group_usersCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_portal_groupsCompleted As apiGet_portal_groupsCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_portal_usersCompleted As apiGet_portal_usersCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_reverse_proxy_confCompleted As apiGet_reverse_proxy_confCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_user_infoCompleted As apiGet_user_infoCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_user_info_for_companyCompleted As apiGet_user_info_for_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_user_menu_itemsCompleted As apiGet_user_menu_itemsCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_user_preferencesCompleted As apiGet_user_preferencesCompletedEventHandler
        
        '''<remarks/>
        Public Event apiGet_user_session_xmlCompleted As apiGet_user_session_xmlCompletedEventHandler
        
        '''<remarks/>
        Public Event apiJoin_proc_to_companyCompleted As apiJoin_proc_to_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_anagCompleted As apiModify_anagCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_companyCompleted As apiModify_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_company_groupCompleted As apiModify_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_portal_groupCompleted As apiModify_portal_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_userCompleted As apiModify_userCompletedEventHandler
        
        '''<remarks/>
        Public Event apiModify_user_usernameCompleted As apiModify_user_usernameCompletedEventHandler
        
        '''<remarks/>
        Public Event apiPull_out_user_from_company_groupCompleted As apiPull_out_user_from_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiPull_out_user_from_portal_groupCompleted As apiPull_out_user_from_portal_groupCompletedEventHandler
        
    End Class
    
End Namespace
