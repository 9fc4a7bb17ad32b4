Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event apiPut_user_in_company_groupCompleted As apiPut_user_in_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiPut_user_in_portal_groupCompleted As apiPut_user_in_portal_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_acla_companyCompleted As apiRemove_acla_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_acla_company_groupCompleted As apiRemove_acla_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_acla_company_userCompleted As apiRemove_acla_company_userCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_acla_portal_groupCompleted As apiRemove_acla_portal_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_acla_portal_userCompleted As apiRemove_acla_portal_userCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_company_groupCompleted As apiRemove_company_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_portal_groupCompleted As apiRemove_portal_groupCompletedEventHandler
        
        '''<remarks/>
        Public Event apiRemove_user_from_companyCompleted As apiRemove_user_from_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiSet_reverse_proxy_confCompleted As apiSet_reverse_proxy_confCompletedEventHandler
        
        '''<remarks/>
        Public Event apiSet_user_start_pageCompleted As apiSet_user_start_pageCompletedEventHandler
        
        '''<remarks/>
        Public Event apiUnjoin_proc_to_companyCompleted As apiUnjoin_proc_to_companyCompletedEventHandler
        
        '''<remarks/>
        Public Event apiUnset_user_start_pageCompleted As apiUnset_user_start_pageCompletedEventHandler
        
        '''<remarks/>
        Public Event authLoginCompleted As authLoginCompletedEventHandler
        
        '''<remarks/>
        Public Event authLogoutCompleted As authLogoutCompletedEventHandler
        
        '''<remarks/>
        Public Event authUser_companiesCompleted As authUser_companiesCompletedEventHandler
        
        '''<remarks/>
        Public Event controlRestart_apacheCompleted As controlRestart_apacheCompletedEventHandler
        
        '''<remarks/>
        Public Event get_verCompleted As get_verCompletedEventHandler
        
        '''<remarks/>
        Public Event installApplicationsCompleted As installApplicationsCompletedEventHandler
        
        '''<remarks/>
        Public Event installApplications_readyCompleted As installApplications_readyCompletedEventHandler
        
        '''<remarks/>
        Public Event installApplications_uploadedCompleted As installApplications_uploadedCompletedEventHandler
        
    End Class
    
End Namespace
