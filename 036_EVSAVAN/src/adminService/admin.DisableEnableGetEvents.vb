' Declares the completion events of a SOAP web-service client class, one for each disable, enable
' or get operation on companies, users, groups, branches, offices and access lists. Because the
' class inherits SoapHttpClientProtocol, each instance holds the endpoint URL, credentials and
' timeout used for its HTTP calls. Each event has its own delegate type, so a handler written for
' one operation cannot be attached to another. Callers subscribe with AddHandler or through a
' WithEvents field. In Visual Basic, raising an event that has no subscribers does nothing.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace adminService
    
    Partial Public Class admin
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The disable events cover company and portal groups and users, plus whole companies and
        ''' users.
        ''' </summary>
        Public Event apiDisable_acla_company_groupCompleted As apiDisable_acla_company_groupCompletedEventHandler
        
        Public Event apiDisable_acla_company_userCompleted As apiDisable_acla_company_userCompletedEventHandler
        
        Public Event apiDisable_acla_portal_groupCompleted As apiDisable_acla_portal_groupCompletedEventHandler
        
        Public Event apiDisable_acla_portal_userCompleted As apiDisable_acla_portal_userCompletedEventHandler
        
        Public Event apiDisable_companyCompleted As apiDisable_companyCompletedEventHandler
        
        Public Event apiDisable_userCompleted As apiDisable_userCompletedEventHandler
        
        ''' <summary>
        ''' Enable has one event more than disable, apiEnable_acla_companyCompleted, which has no
        ''' disable counterpart here.
        ''' </summary>
        Public Event apiEnable_acla_companyCompleted As apiEnable_acla_companyCompletedEventHandler
        
        Public Event apiEnable_acla_company_groupCompleted As apiEnable_acla_company_groupCompletedEventHandler
        
        Public Event apiEnable_acla_company_userCompleted As apiEnable_acla_company_userCompletedEventHandler
        
        Public Event apiEnable_acla_portal_groupCompleted As apiEnable_acla_portal_groupCompletedEventHandler
        
        Public Event apiEnable_acla_portal_userCompleted As apiEnable_acla_portal_userCompletedEventHandler
        
        Public Event apiEnable_companyCompleted As apiEnable_companyCompletedEventHandler
        
        Public Event apiEnable_userCompleted As apiEnable_userCompletedEventHandler
        
        ''' <summary>
        ''' Each company unit here (branches, groups, offices) has its own users event.
        ''' </summary>
        Public Event apiGet_company_branch_usersCompleted As apiGet_company_branch_usersCompletedEventHandler
        
        Public Event apiGet_company_branchesCompleted As apiGet_company_branchesCompletedEventHandler
        
        Public Event apiGet_company_group_usersCompleted As apiGet_company_group_usersCompletedEventHandler
        
        Public Event apiGet_company_groupsCompleted As apiGet_company_groupsCompletedEventHandler
        
        Public Event apiGet_company_office_usersCompleted As apiGet_company_office_usersCompletedEventHandler
        
        Public Event apiGet_company_officesCompleted As apiGet_company_officesCompletedEventHandler
        
        Public Event apiGet_company_usersCompleted As apiGet_company_usersCompletedEventHandler
        
        Public Event apiGet_data_usersCompleted As apiGet_data_usersCompletedEventHandler
        
    End Class
    
End Namespace
