' Wraps an administration web service so COM clients can log in, page through companies, groups
' and users, read user data and preferences, create companies and registry records, link
' procedures to companies and push a reverse-proxy configuration. Every public method builds a
' fresh service proxy through initialize_admin, points it at EndPointUrl and attaches a token. It
' then folds the reply or any exception into a CLSFW_RET_PROCEDURA, so callers check IsError
' rather than catching. EndPointUrl must be set before any call. AuthLogin does not store the
' token it receives, so the caller must copy it into CurrentToken before using the other calls.
' Listing calls fetch pages of 1000 records until the reported total is covered.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports EVSAVAN.adminService
Imports EVSAVAN.PwService
Imports System.IO

''' <summary>
''' Exposes the class to COM under the three GUIDs below, so its public members form the COM
''' interface.
''' </summary>
<ComClass(CLSFW_ADMINAUTH.ClassId, CLSFW_ADMINAUTH.InterfaceId, CLSFW_ADMINAUTH.EventsId)>
Public Class CLSFW_ADMINAUTH
#Region "COM GUIDs"
    ''' <summary>
    ''' These GUIDs identify the class, its interface and its events to COM clients; changing any of
    ''' them breaks existing registrations.
    ''' </summary>
    Public Const ClassId As String = "08507197-20da-4cf2-a5eb-c31b90455ff9"
    Public Const InterfaceId As String = "867cc2b3-2341-401c-8f8b-7fab7e88c514"
    Public Const EventsId As String = "0df64a0b-de20-4e3a-89fd-1aadcfd2c0d0"
#End Region

    ''' <summary>
    ''' Replaced by initialize_admin on every public call, so nothing set on it, such as Token,
    ''' carries over from one call to the next.
    ''' </summary>
    Private _adminsrv As EVSAVAN.adminService.admin
    Private _service As EVSAVAN.PwService.pw_TeamService
    Private _userName As String
    Private _password As String
    ''' <summary>
    ''' Read by initialize_admin as the proxy URL on every call, so a change takes effect on the
    ''' next call.
    ''' </summary>
    Private _endPointUrl As String
    ''' <summary>
    ''' Token attached to every call except AuthLogin and AuthLogout; nothing in this class fills
    ''' it, so the caller copies it from AuthLogin's result.
    ''' </summary>
    Private _currenttoken As String
    Public Property EndPointUrl() As String
        Get
            Return _endPointUrl
        End Get
        Set(ByVal value As String)
            _endPointUrl = value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Public Property CurrentToken() As String
        Get
            Return _currenttoken
        End Get
        Set(ByVal value As String)
            _currenttoken = value
        End Set
    End Property

    ''' <summary>
    ''' Logs in against the current EndPointUrl, with the company defaulting to 1, and returns
    ''' login_id and token in the result. There is no status check here, so success is reported
    ''' whenever the call returns without an exception.
    ''' </summary>
    Public Function AuthLogin(ByVal username As String, ByVal password As String, Optional company As Integer = 1) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA()
        Dim resp As New adminService.LoginResult

        Try
            initialize_admin()
            resp = _adminsrv.authLogin(username, password, company)
            ret.login_id = resp.login_id
            ret.Token = resp.token
            ret.ErrCodField = "ok"
        Catch ex As Exception
            ret.IsError = True
            ' Message and stack trace are joined by "::", the same format used by every method
            ' below.
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Uses the token passed in rather than CurrentToken, so any session can be closed. The call
    ''' returns nothing to inspect, so only an exception marks failure.
    ''' </summary>
    Public Function AuthLogout(ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA()

        Try
            initialize_admin()
            _adminsrv.Token = token
            _adminsrv.authLogout()
            ret.ErrCodField = "ok"
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Pages through all portal companies 1000 at a time, adding each row to the result. A non-zero
    ''' status on any page returns at once with the rows gathered so far and the error set.
    ''' </summary>
    Public Function GetPortalCompanies() As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            ' The loop ends once 1000 × pages fetched reaches total_recs. With 2500 records, pages
            ' 1, 2 and 3 are read and the test 2500 > 3000 stops it; with exactly 1000, only page
            ' 1 is read.
            Do
                ' Pages are numbered from 1, because idx is raised before the first request.
                idx += 1
                resp = _adminsrv.apiGet_portal_companies(True, True, 1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    ' Only the first service message is kept as the error text.
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                For Each item In resp.recs
                    ' The row's columns are passed in reverse order: the third, then the second,
                    ' then the first value.
                    ret.AddCompany(item.items(2).v, item.items(1).v, item.items(0).v)
                Next
            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ' Takes the status of the last page, which is 0 here because every page passed the
            ' check above.
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Uses the same paging as GetPortalCompanies, for one company's users. pEnable is passed
    ''' through to the service, and the 0 with its False flag fills an argument this method does not
    ''' set.
    ''' </summary>
    Public Function GetCompanyUsers(ByVal pidCompany As Integer, ByVal pEnable As Boolean) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            Do
                idx += 1
                resp = _adminsrv.apiGet_company_users(pidCompany, True, 0, False, pEnable, True, 1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                For Each item In resp.recs
                    ' Passes the first and second column of each row to AddUser.
                    ret.AddUser(item.items(0).v, item.items(1).v)
                Next
            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Makes a single request with no paging. Each key/value pair of the reply's data is copied
    ''' into ret.Data in reply order, and a success with no data still reports ok with an empty
    ''' Data.
    ''' </summary>
    Public Function GetUserInfo(ByVal pidUser As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New ResponseApiServices
        Dim idx As Long

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiGet_user_info(pidUser, True)
            If resp.status = 0 Then
                If resp.data IsNot Nothing Then
                    For idx = 0 To resp.data.items.Count - 1
                        ret.Data.AddElement(resp.data.items(idx).k, resp.data.items(idx).v)
                    Next
                End If
                ret.ErrCodField = "ok"
                ret.RetCodeField = resp.status
            Else
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Works like GetUserInfo but scoped to one company; the Nothing and 0/False arguments fill
    ''' parameters this method does not set.
    ''' </summary>
    Public Function GetUserInfoForCompany(ByVal pidUser As Integer, ByVal pidCompany As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New ResponseApiServices
        Dim idx As Long

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiGet_user_info_for_company(pidUser, True, Nothing, pidCompany, True, 0, False)
            If resp.status = 0 Then
                If resp.data IsNot Nothing Then
                    For idx = 0 To resp.data.items.Count - 1
                        ret.Data.AddElement(resp.data.items(idx).k, resp.data.items(idx).v)
                    Next
                End If
                ret.ErrCodField = "ok"
                ret.RetCodeField = resp.status
            Else
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Pages through a company's groups in the same way, storing the first and third column of each
    ''' row through AddGroup.
    ''' </summary>
    Public Function GetCompanyGroups(ByVal pidCompany As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            Do
                idx += 1
                resp = _adminsrv.apiGet_company_groups(pidCompany, True, 1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                For Each item In resp.recs
                    ret.AddGroup(item.items(0).v, item.items(2).v)
                Next
            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Pages through the users of one group within a company, selecting the group by the string
    ''' code pSiglaGroup.
    ''' </summary>
    Public Function GetCompanyGroupUsers(ByVal pidCompany As Integer, ByVal pSiglaGroup As String) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            Do
                idx += 1
                resp = _adminsrv.apiGet_company_group_users(pidCompany, True, pSiglaGroup, True, False, 1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                ' Unlike the company and portal listings, a page with no recs or a row with no
                ' items is skipped rather than read, so an empty group yields ok with no users.
                If resp.recs IsNot Nothing Then
                    For Each item In resp.recs
                        If item.items IsNot Nothing Then
                            ret.AddUser(item.items(0).v, item.items(1).v)
                        End If
                    Next
                End If

            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Not paged and with no status field: the reply is an array of application/version pairs.
    ''' </summary>
    Public Function GetPortalVersion() As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As Application()

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.get_ver()
            ' With no service status to report, an empty array is treated as failure with the
            ' fixed code 99 and a fixed Italian error text.
            If resp.Length <= 0 Then
                ret.IsError = True
                ret.ErrCodField = 99
                ret.ExceptionData = "Errore generico in recupero versioni portale"
                Return ret
            End If

            For Each item In resp
                ret.AddAppVersion(item.application, item.version)
            Next
            ret.ErrCodField = "ok"
            ' Set to 0 directly, because this reply carries no status.
            ret.RetCodeField = 0
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Builds the request from one of two parameter sets and sends it. On success it copies the
    ''' reply data's key/value pairs into ret.data.
    ''' </summary>
    Public Function CreateCompany(ByVal pRagSoc As String, ByVal pPIva As String, ByVal pCodFisc As String, ByVal pCodAzienda As Integer,
                                  ByVal pIdAnagAzienda As Integer, ByVal pIdProc As Integer, ByVal pFlgPersFisica As Boolean,
                                  Optional pUicCode As Integer = 86) As CLSFW_RET_PROCEDURA

        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices
        Dim paramObj As DataObject = New DataObject
        Dim idx As Long

        Try
            ' A positive pIdAnagAzienda selects the short form, which refers to an existing
            ' registry record by id together with code and procedure. Zero or negative sends the
            ' full company details instead; only the arguments of the chosen form are sent.
            If pIdAnagAzienda > 0 Then
                ' GetDataItem takes strings, so integers arrive as their decimal text; for
                ' example, 86 is sent as "86".
                paramObj.items = {GetDataItem("id_anag", pIdAnagAzienda),
                                  GetDataItem("codice", pCodAzienda),
                                  GetDataItem("id_proc", pIdProc)}
            Else
                ' pUicCode defaults to 86, and the person flag goes out as "1" or "0".
                paramObj.items = {GetDataItem("ragione_sociale", pRagSoc),
                                  GetDataItem("partita_iva", pPIva),
                                  GetDataItem("cod_fiscale", pCodFisc),
                                  GetDataItem("codice", pCodAzienda),
                                  GetDataItem("id_proc", pIdProc),
                                  GetDataItem("uic_code", pUicCode),
                                  GetDataItem("flg_persona_fisica", If(pFlgPersFisica, "1", "0"))}
            End If

            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiCreate_company(paramObj)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            If resp.data IsNot Nothing Then
                For idx = 0 To resp.data.items.Count - 1
                    ret.data.AddElement(resp.data.items(idx).k, resp.data.items(idx).v)
                Next
            End If
            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Sends cognome_ragsoc first, followed by every pair of pOptionalParams in its own order. Keys
    ''' are not checked, so a duplicate or a second cognome_ragsoc is sent as given.
    ''' </summary>
    Public Function CreateAnag(ByVal pCognomeRagSoc As String, ByVal pOptionalParams As CLSFW_DATA) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices
        Dim paramObj As DataObject = New DataObject
        Dim idx As Long
        Dim allParams() As DataItem

        Try
            allParams = {GetDataItem("cognome_ragsoc", pCognomeRagSoc)}
            ' A Nothing argument or a Nothing element list sends only the name.
            If pOptionalParams IsNot Nothing AndAlso
                pOptionalParams.elements IsNot Nothing Then
                For Each paramItem In pOptionalParams.elements
                    ' Grows the array by one slot, which the next line fills; with two optional
                    ' pairs the array goes from 1 to 2 to 3 items.
                    ReDim Preserve allParams(allParams.Length)
                    allParams(allParams.Length - 1) = GetDataItem(paramItem.key, paramItem.value)
                Next
            End If
            paramObj.items = allParams

            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiCreate_anag(paramObj)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            If resp.data IsNot Nothing Then
                For idx = 0 To resp.data.items.Count - 1
                    ret.data.AddElement(resp.data.items(idx).k, resp.data.items(idx).v)
                Next
            End If
            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Links procedure IdProc to a company identified by a registry id. The id goes in the first
    ''' value/flag pair with True, while the second and third pairs are sent as 0 with False.
    ''' </summary>
    Public Function JoinProcToCompanyByIdAnag(ByVal pIdAnag As Integer, ByVal IdProc As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            ' JoinProcToCompany makes the same call but sets the second pair instead of the first.
            resp = _adminsrv.apiJoin_proc_to_company(pIdAnag, True, 0, False, 0, False, IdProc, True)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Mirrors JoinProcToCompanyByIdAnag, sending the same argument pattern to the unjoin
    ''' operation.
    ''' </summary>
    Public Function UnjoinProcToCompanyByIdAnag(ByVal pIdAnag As Integer, ByVal IdProc As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiUnjoin_proc_to_company(pIdAnag, True, 0, False, 0, False, IdProc, True)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Pages through all portal groups, keeping the first and third column of each row as
    ''' GetCompanyGroups does.
    ''' </summary>
    Public Function GetPortalGroups() As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            Do
                idx += 1
                resp = _adminsrv.apiGet_portal_groups(1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                For Each item In resp.recs
                    ret.AddGroup(item.items(0).v, item.items(2).v)
                Next
            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Pages through the users of one portal group, chosen either by id or by code.
    ''' </summary>
    Public Function GetPortalGroupUsers(Optional pIdGroup As Integer = -1, Optional pSiglaGroup As String = Nothing) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New adminService.ResponseGetApiServices
        Dim idx As Integer

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            Do
                idx += 1
                ' The flag after pIdGroup is True only when no code is given. A call with just a
                ' code therefore sends the id flag as False, and a call with neither argument
                ' sends -1 with True.
                resp = _adminsrv.apiGet_portal_group_users(pIdGroup, IsNothing(pSiglaGroup), pSiglaGroup, 1000, True, idx, True)
                If resp.status <> 0 Then
                    ret.IsError = True
                    ret.ErrCodField = resp.status
                    If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                        ret.ExceptionData = resp.messages(0).msg.ToString()
                    End If
                    Return ret
                End If
                If resp.recs IsNot Nothing Then
                    For Each item In resp.recs
                        If item.items IsNot Nothing Then
                            ret.AddUser(item.items(0).v, item.items(1).v)
                        End If
                    Next
                End If

            Loop While resp.total_recs > (1000 * idx)

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Copies the user's preference pairs into ret.Data, leaving the third parameter as Nothing. An
    ''' empty item list is skipped and still reports ok.
    ''' </summary>
    Public Function GetUserPreferences(ByVal pidUser As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As New ResponseApiServices
        Dim lstKeys As New List(Of String)
        Dim idx As Long

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiGet_user_preferences(pidUser, True, Nothing)
            If resp.status = 0 Then
                If resp.data IsNot Nothing AndAlso resp.data.items.Count > 0 Then
                    For idx = 0 To resp.data.items.Count - 1
                        ret.Data.AddElement(resp.data.items(idx).k, resp.data.items(idx).v)
                    Next
                End If
                ret.ErrCodField = "ok"
                ret.RetCodeField = resp.status
            Else
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Makes the same join as JoinProcToCompanyByIdAnag, but identifies the company by its id in
    ''' the second value/flag pair.
    ''' </summary>
    Public Function JoinProcToCompany(ByVal pIdCompany As Integer, ByVal IdProc As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiJoin_proc_to_company(0, False, pIdCompany, True, 0, False, IdProc, True)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Unjoin counterpart of JoinProcToCompany, using the same argument pattern.
    ''' </summary>
    Public Function UnjoinProcToCompany(ByVal pIdCompany As Integer, ByVal IdProc As Integer) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices = New ResponseApiServices

        Try
            initialize_admin()
            _adminsrv.Token = CurrentToken
            resp = _adminsrv.apiUnjoin_proc_to_company(0, False, pIdCompany, True, 0, False, IdProc, True)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Reads the file before contacting the service, so a read error stops the call early and is
    ''' recorded by the Catch below. A missing file sends Nothing as the configuration.
    ''' </summary>
    Public Function Set_Reverse_proxy_config(ByVal Reverse_proxy_filepath As String) As CLSFW_RET_PROCEDURA
        Dim ret As New CLSFW_RET_PROCEDURA
        Dim resp As ResponseApiServices
        Try
            Dim objects = GetProxyElements(Reverse_proxy_filepath)
            initialize_admin()
            _adminsrv.Token = CurrentToken
            ' Sends the whole file in one request, one DataObject per line, with the second
            ' argument left as Nothing.
            resp = _adminsrv.apiSet_reverse_proxy_conf(objects, Nothing)
            If resp.status <> 0 Then
                ret.IsError = True
                ret.ErrCodField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
                Return ret
            End If

            ret.ErrCodField = "ok"
            ret.RetCodeField = resp.status

        Catch ex As Exception
            ret.IsError = True
            ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Builds a new proxy on each call, so every public method sets Token after calling this. The
    ''' SecurityProtocol setting is process-wide, so it also governs other connections made through
    ''' ServicePointManager in the same process.
    ''' </summary>
    Private Sub initialize_admin()
        _adminsrv = New admin()
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12 Or System.Net.SecurityProtocolType.Tls11 Or System.Net.SecurityProtocolType.Tls
        _adminsrv.Url = EndPointUrl

    End Sub
    ''' <summary>
    ''' Wraps one key/value pair in the service's DataItem. Every request parameter in this class
    ''' goes through it, except the rows built in GetProxyElements.
    ''' </summary>
    Private Function GetDataItem(ByVal k As String, ByVal v As String) As DataItem
        Dim itm As DataItem

        itm = New DataItem() With {
            .k = k,
            .v = v
        }

        Return itm
    End Function

    ''' <summary>
    ''' Returns one DataObject per line of the file, so the array length always equals the line
    ''' count. Returns Nothing when the file does not exist; a read failure is raised to the caller.
    ''' </summary>
    Private Function GetProxyElements(ByVal Reverse_proxy_filepath As String) As DataObject()
        Try
            If Not IO.File.Exists(Reverse_proxy_filepath) Then Return Nothing
            Dim lines = IO.File.ReadAllLines(Reverse_proxy_filepath)
            ' An empty file gives lines.Count - 1 = -1, which declares a zero-length array, so an
            ' empty file sends an empty array.
            Dim dataobject(lines.Count - 1) As DataObject
            Dim riga As Integer = 0
            For Each line In lines
                Dim data As List(Of DataItem) = New List(Of DataItem)
                ' Splitting on a single space means "a b" yields two parts. A line with two
                ' spaces, such as "a  b", or with a third word yields three parts and gets no
                ' pairs.
                Dim source = line.Split(" ")
                If source.Length = 2 Then
                    ' Trim strips surrounding whitespace, such as a tab or a trailing carriage
                    ' return, from each part.
                    Dim remote_path = source(0).Trim
                    Dim conf_path = source(1).Trim
                    Dim mydata As DataItem = New DataItem
                    mydata.k = "source_path"
                    mydata.v = remote_path
                    data.Add(mydata)
                    mydata = New DataItem
                    mydata.k = "url_dest"
                    mydata.v = conf_path
                    data.Add(mydata)
                End If
                ' A DataObject is stored even for a line that did not match, so a blank or
                ' malformed line becomes an empty items array rather than being dropped.
                dataobject(riga) = New DataObject()
                dataobject(riga).items = data.ToArray
                riga += 1
            Next
            Return dataobject
        Catch ex As Exception
            ' Throw without an argument rethrows the exception with its original stack trace,
            ' which Set_Reverse_proxy_config then records.
            Throw
        End Try
    End Function

End Class
