''' <summary>
''' Wraps two generated SOAP clients of a remote portal service so that COM callers can publish
''' procedures, update their menus, DSN and details, upload translation catalogs, and create users,
''' groups and menu permissions. Each remote operation builds a fresh client, either through
''' initialize (pw_TeamService, with credentials in its headers) or initialize_WSME (pw, with a
''' per-call token). It then makes one remote call and copies the reply's status fields into a new
''' CLSFW_RET_PROCEDURA. EndPointUrl, and for the older client UserName and Password, must be set
''' before any call, because the clients read them when they are built. Translations need
''' CreateNewCatalog, then AddCatalogItem for each entry, then CaricaTraduzioni, all working on the
''' shared _catalog list. The obsolete CaricaDettagliProcedura always raises; the other remote
''' operations catch exceptions and return them as IsError with the message and stack trace in
''' ExceptionData.
''' </summary>
<ComClass(CLSFW_MENU_MANAGER.ClassId, CLSFW_MENU_MANAGER.InterfaceId, CLSFW_MENU_MANAGER.EventsId)> _
Public Class CLSFW_MENU_MANAGER
#Region "COM GUIDs"
    ''' <summary>
    ''' These three GUIDs fix the COM identity of the class, its interface and its events interface,
    ''' so changing any of them breaks COM clients registered against the current values.
    ''' </summary>
    Public Const ClassId As String = "bd1ba041-b2d2-4555-8940-021ae15af863"
    Public Const InterfaceId As String = "f7b8b024-ef35-45e7-bcc1-c7c88888ec3b"
    Public Const EventsId As String = "ee3a1fc8-808e-45fb-9394-370648f05dde"
#End Region

#Region "Private Field"
    ''' <summary>
    ''' Client for the newer service. It is replaced on each initialize_WSME call, so a Token set by
    ''' one operation does not carry over to the next.
    ''' </summary>
    Private _WSMEService As PwServiceWSME.pw
    ''' <summary>
    ''' Client for the older service. It is replaced on each initialize call, which copies the
    ''' current UserName and Password into its headers.
    ''' </summary>
    Private _service As PwService.pw_TeamService
    ''' <summary>
    ''' Used only by initialize to fill the older client's headers; the WSME operations authenticate
    ''' with their token argument instead.
    ''' </summary>
    Private _userName As String
    Private _password As String
    ''' <summary>
    ''' Read by both initialize methods at the moment a client is built, so a change to EndPointUrl
    ''' affects only operations started afterwards.
    ''' </summary>
    Private _endPointUrl As String
#End Region

#Region "Properties"
    ''' <summary>
    ''' Endpoint router
    ''' http://xxxxxxxx/TeamWork/${ambiente}/wscript/fw_menu_manager.asmx
    ''' http://xxxxxxxx/TeamWork/${ambiente}/wscript/pw.asmx
    ''' </summary>
    Public Property EndPointUrl() As String
        Get
            Return _endPointUrl
        End Get
        Set(ByVal value As String)
            _endPointUrl = value
        End Set
    End Property
    ''' <summary>
    ''' userName
    ''' </summary>
    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
        End Set
    End Property

    ''' <summary>
    ''' Password in chiaro, copiata dalla sessione SITEDESK
    ''' </summary>
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds the older client for a single operation. ServicePointManager.SecurityProtocol and
    ''' ServerCertificateValidationCallback are process-wide settings, so assigning them here
    ''' affects every later HTTPS request in the application domain, not only this client, and every
    ''' call assigns them again. The callback accepts a server certificate only when SslPolicyErrors
    ''' is None.
    ''' </summary>
    Private Sub initialize()
        _service = New PwService.pw_TeamService()

        ' workaraund per .net vecchi e team portal dalla 20130916
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12 _
                                                        Or Net.SecurityProtocolType.Tls11 _
                                                        Or Net.SecurityProtocolType.Tls

        ' Add CallBack
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(obj As Object,
                                                                       certificate As Security.Cryptography.X509Certificates.X509Certificate,
                                                                       chain As Security.Cryptography.X509Certificates.X509Chain,
                                                                       errors As Net.Security.SslPolicyErrors) errors = Net.Security.SslPolicyErrors.None

        _service.Url = EndPointUrl
        ' A new Headers object is built on every call, so the credentials sent are whatever
        ' UserName and Password held just before this operation.
        _service.HeadersValue = New PwService.Headers
        _service.HeadersValue.username = _userName
        _service.HeadersValue.password = _password
    End Sub


    ''' <summary>
    ''' Applies the same process-wide TLS and certificate settings as initialize, but for the newer
    ''' client, which carries no user name or password header.
    ''' </summary>
    Private Sub initialize_WSME()
        _WSMEService = New PwServiceWSME.pw()

        ' workaraund per .net vecchi e team portal dalla 20130916
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12 _
                                                        Or Net.SecurityProtocolType.Tls11 _
                                                        Or Net.SecurityProtocolType.Tls

        ' Add CallBack
        Net.ServicePointManager.ServerCertificateValidationCallback = Function(obj As Object,
                                                                       certificate As Security.Cryptography.X509Certificates.X509Certificate,
                                                                       chain As Security.Cryptography.X509Certificates.X509Chain,
                                                                       errors As Net.Security.SslPolicyErrors) errors = Net.Security.SslPolicyErrors.None

        _WSMEService.Url = EndPointUrl
        ' Token starts empty on every build. The APISERVICES and details operations overwrite it
        ' with their token argument right after this call, while UpdateMenu_WSME,
        ' PubblicaProcedura_WSME, CaricaTraduzioni and AggiornaDSN send it empty.
        _WSMEService.Token = ""
    End Sub

    ''' <summary>
    ''' Replaces the menu of procedure idProcedura on the older service, with proc_mod defaulting to
    ''' "rdp".
    ''' </summary>
    Function UpdateMenu(ByVal idProcedura As Integer, ByVal xmlMenuData As String, Optional proc_mod As String = "rdp") As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service
            initialize()

            ' The older client takes the id as text, so 42 is sent as "42".
            Dim retdict As PwService.ReturnDict2 = _service.aggiorna_menu_procedura(idProcedura.ToString(), xmlMenuData, proc_mod)

            ' retcod is nullable on this client. When the reply omits it, RetCodeField keeps the
            ' value CLSFW_RET_PROCEDURA was created with instead of being set to zero.
            If retdict.retcod.HasValue Then _ret.RetCodeField = retdict.retcod.Value
            _ret.ErrCodField = retdict.errcod
        Catch ex As Exception
            _ret.IsError = True
            ' Message and stack trace are joined by "::", for example "Timeout::   at ...", and
            ' the same format is used by every catch in this class.
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Publishes a procedure together with its menu and group on the older service, passing each
    ''' argument straight through.
    ''' </summary>
    Function PubblicaProcedura(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String,
                               ByVal descrizione_proc As String, ByVal ip_server As String,
                               ByVal cmd_startup As String, ByVal gruppo As String,
                               ByVal desc_gruppo As String,
                               ByVal menu As String, Optional proc_mod As String = "rdp") As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service


            initialize()
            ' All arguments except proc_mod are plain strings passed by position, so a swapped
            ' pair here would compile and still send wrong data.
            Dim retdict As PwService.ReturnDict = _service.pubblica_procedura(ambiente, dbname, sigla, versione,
                                                                               descrizione_proc,
                                                                               ip_server, cmd_startup, gruppo,
                                                                               desc_gruppo, menu, proc_mod)

            If retdict.retcod.HasValue Then _ret.RetCodeField = retdict.retcod.Value
            ' bp090_id is copied only when present, so check RetCodeField or IsError before
            ' relying on bp090_idField.
            If retdict.bp090_id.HasValue Then _ret.bp090_idField = retdict.bp090_id.Value
            _ret.ErrCodField = retdict.errcod


        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Performs the same menu update against the newer client, which takes the id as an Integer.
    ''' </summary>
    Function UpdateMenu_WSME(ByVal idProcedura As Integer, ByVal xmlMenuData As String, Optional proc_mod As String = "rdp") As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service
            initialize_WSME()

            ' CInt of the id's own ToString gives back the same number, so 42 is sent as 42.
            Dim retdict As PwServiceWSME.ReturnDict2 = _WSMEService.aggiorna_menu_procedura(CInt(idProcedura.ToString()), xmlMenuData, proc_mod)

            ' On this client retcod is a plain Integer, so zero cannot be told apart from an
            ' absent value. A zero leaves RetCodeField at its initial value, while a non-zero code
            ' such as 3 is copied.
            If retdict.retcod <> 0 Then _ret.RetCodeField = retdict.retcod
            _ret.ErrCodField = retdict.errcod
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Registers a procedure on the newer service. The optional arguments after proc_mod default to
    ''' empty strings or False, and each Boolean is passed next to its matching *Specified flag, so
    ''' a caller setting one should set the other as well.
    ''' </summary>
    Function PubblicaProcedura_WSME(ByVal ambiente As String, ByVal dbname As String, ByVal sigla As String, ByVal versione As String,
                               ByVal descrizione_proc As String, ByVal ip_server As String,
                               ByVal cmd_startup As String, ByVal gruppo As String,
                               ByVal desc_gruppo As String,
                               ByVal menu As String, Optional proc_mod As String = "rdp",
                               Optional rsa_key As String = "",
                               Optional url_auth As String = "",
                               Optional dsn As String = "",
                               Optional tipodb As String = "",
                               Optional url_servizio As String = "",
                               Optional disable_crypt As Boolean = False,
                               Optional disable_cryptSpecified As Boolean = False,
                               Optional rm_tmp_dir As Boolean = False,
                               Optional rm_tmp_dirSpecified As Boolean = False) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service


            initialize_WSME()
            ' registra_procedura takes a different order from this signature: rsa_key through
            ' url_servizio come before proc_mod, which is then followed by the four Boolean flags.
            Dim retdict As PwServiceWSME.ReturnDict = _WSMEService.registra_procedura _
                                                              (ambiente,
                                                              dbname,
                                                              sigla,
                                                              versione,
                                                              descrizione_proc,
                                                              ip_server,
                                                              cmd_startup,
                                                              gruppo,
                                                              desc_gruppo,
                                                              menu,
                                                             rsa_key,
                                                              url_auth,
                                                               dsn,
                                                               tipodb,
                                                              url_servizio, proc_mod, disable_crypt, disable_cryptSpecified, rm_tmp_dir, rm_tmp_dirSpecified)

            If retdict.retcod <> 0 Then _ret.RetCodeField = retdict.retcod
            ' bp090_id follows the same rule as retcod: a zero is not copied.
            If retdict.bp090_id <> 0 Then _ret.bp090_idField = retdict.bp090_id
            _ret.ErrCodField = retdict.errcod


        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Translation entries shared by CreateNewCatalog, AddCatalogItem and CaricaTraduzioni. The
    ''' list stays Nothing until CreateNewCatalog runs, and it keeps its entries after an upload, so
    ''' a second CaricaTraduzioni resends them unless a new catalog is started.
    ''' </summary>
    Private _catalog As List(Of PwServiceWSME.I18nCatalogItem)
    ''' <summary>
    ''' Starts an empty catalog. Any earlier list is emptied before its reference is dropped.
    ''' </summary>
    Function CreateNewCatalog() As Boolean
        If _catalog IsNot Nothing Then
            _catalog.RemoveRange(0, _catalog.Count)
            _catalog = Nothing
        End If
        _catalog = New List(Of PwServiceWSME.I18nCatalogItem)
    End Function

    ''' <summary>
    ''' Appends one pair, with the original text as k and the translation as v, and returns True. If
    ''' CreateNewCatalog has not run, _catalog is Nothing, Add throws and the method returns False.
    ''' Duplicates are not checked, so the same originale can be added twice.
    ''' </summary>
    Function AddCatalogItem(ByVal originale As String, ByVal traduzione As String) As Boolean
        Dim _item As PwServiceWSME.I18nCatalogItem = Nothing
        Try
            _item = New PwServiceWSME.I18nCatalogItem
            _item.k = originale
            _item.v = traduzione
            _catalog.Add(_item)
            Return True
        Catch ex As Exception
            _item = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uploads the catalog as translations for language lang of procedure idProcedura, with replace
    ''' passed straight through. CreateNewCatalog must run first; otherwise ToArray on Nothing
    ''' throws and the result comes back with IsError set.
    ''' </summary>
    Function CaricaTraduzioni(ByVal idProcedura As Integer, ByVal lang As String, ByVal replace As Boolean) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service
            initialize_WSME()

            Dim _traduzioni As PwServiceWSME.I18nCatalog = New PwServiceWSME.I18nCatalog
            ' ToArray takes a snapshot, so items added after this line are not part of this
            ' upload.
            _traduzioni.items = _catalog.ToArray
            Dim retdict As PwServiceWSME.ResponseCaricaTraduzioniProc = _WSMEService.carica_traduzioni_procedura(_traduzioni, lang, idProcedura, replace)

            ' A non-zero status puts the service message in ExceptionData but leaves IsError as
            ' created, so callers detect this failure through RetCodeField or ErrCodField.
            If retdict.status <> 0 Then
                _ret.RetCodeField = retdict.status
                _ret.ExceptionData = retdict.msg
            End If
            ' ErrCodField always holds the status as text, for example "0" or "5", and never "ok"
            ' as in the APISERVICES methods.
            _ret.ErrCodField = CStr(retdict.status)

        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

#Region "APISERVICES_NEW"
    ''' <summary>
    ''' Imports favourites XML for user id_user of procedure id_proc, authenticated by the caller's
    ''' token. Status 0 gives RetCodeField 0 and ErrCodField "ok". Any other status sets IsError,
    ''' copies the status and takes the text of the first service message.
    ''' </summary>
    Public Function Import_Favourites(id_proc As Integer, id_user As Integer, xml_fav As String, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesImport_favourites(id_proc, id_user, xml_fav)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                ' Only the first message is read. An empty messages array or a Nothing msg makes
                ' this line throw, and the catch then fills ExceptionData with that exception's
                ' text instead.
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Creates group code_group, sending its description as a single DataItem keyed "descrizione".
    ''' </summary>
    Function CreateGroup(id_proc As Integer, code_group As String, descr_group As String, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim dattr As PwServiceWSME.DataItem() = New PwServiceWSME.DataItem(0) {}
            Dim data As New PwServiceWSME.DataObject
            dattr(0) = New PwServiceWSME.DataItem()
            dattr(0).k = "descrizione"
            dattr(0).v = descr_group
            data.items = dattr
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesCreate_group(id_proc, code_group, data)
            ' Status 107 is handled exactly like 0. In both cases the first data item of the reply
            ' is read as the returned id and stored in login_id; if the reply has no data items,
            ' that read throws and the catch reports it as an error.
            If resp.status = 0 Or resp.status = 107 Then
                _ret.RetCodeField = 0
                _ret.ErrCodField = "ok"
                _ret.login_id = resp.data.items(0).v.ToString()
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Creates a user of id_proc from a six-entry DataObject plus password_type and
    ''' change_password, taking the new id from the reply as CreateGroup does.
    ''' </summary>
    Function CreateUser(id_proc As Integer,
                        username As String,
                        nome As String,
                        cognome As String,
                        password As String,
                        password_type As String,
                        token As String,
                        Optional change_password As Boolean = False,
                        Optional lang As String = "",
                        Optional email As String = "") As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            ' Upper bound 5 gives six slots, 0 to 5.
            Dim dattr As PwServiceWSME.DataItem() = New PwServiceWSME.DataItem(5) {}
            Dim data As New PwServiceWSME.DataObject
            dattr(0) = New PwServiceWSME.DataItem()
            dattr(0).k = "username"
            dattr(0).v = username
            dattr(1) = New PwServiceWSME.DataItem()
            dattr(1).k = "nome"
            dattr(1).v = nome
            dattr(2) = New PwServiceWSME.DataItem()
            dattr(2).k = "cognome"
            dattr(2).v = cognome
            dattr(3) = New PwServiceWSME.DataItem()
            dattr(3).k = "lang"
            dattr(3).v = lang

            ' When email is empty, slot 4 is still sent as a DataItem with k and v left unset, so
            ' the array always has six entries and password stays at index 5.
            dattr(4) = New PwServiceWSME.DataItem()
            If email <> "" Then
                dattr(4).k = "email"
                dattr(4).v = email
            End If

            dattr(5) = New PwServiceWSME.DataItem()
            dattr(5).k = "password"
            dattr(5).v = password
            data.items = dattr
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesCreate_user(id_proc, data, password_type, change_password, change_password)
            ' As in CreateGroup, status 107 counts as success and the id from the first data item
            ' goes to login_id.
            If resp.status = 0 Or resp.status = 107 Then
                _ret.RetCodeField = 0
                _ret.ErrCodField = "ok"
                _ret.login_id = resp.data.items(0).v.ToString()
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Adds user id_user to group code_group. Unlike the create methods, only status 0 counts as
    ''' success.
    ''' </summary>
    Function AddUserToGroup(id_proc As Integer, id_user As Integer, code_group As String, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesAdd_user_to_group(id_proc, id_user, code_group)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Sets the permission for menu entry code_menu on group code_group, with allow passed through
    ''' as given; only status 0 counts as success.
    ''' </summary>
    Function SetAclaToGroup(id_proc As Integer, code_group As String, code_menu As String, allow As Boolean, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesSet_acla_to_group(id_proc, code_group, code_menu, allow)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Sets the permission for menu entry code_menu on user id_user. It uses the same status
    ''' handling as SetAclaToGroup.
    ''' </summary>
    Function SetAclaToUser(id_proc As Integer, id_user As Integer, code_menu As String, allow As Boolean, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesSet_acla_to_user(id_proc, id_user, code_menu, allow)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Removes every permission of user id_user within id_proc in one remote call.
    ''' </summary>
    Function DeleteACLAFromUser(id_proc As Integer, id_user As Integer, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesRemove_all_acla_to_user(id_proc, id_user)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function
    ''' <summary>
    ''' Removes every permission of group code_group within id_proc in one remote call.
    ''' </summary>
    Function DeleteACLAFromGroup(id_proc As Integer, code_group As String, ByVal token As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            initialize_WSME()
            _WSMEService.Token = token
            Dim resp As PwServiceWSME.ResponseApiServices = _WSMEService.import_servicesRemove_all_acla_to_group(id_proc, code_group)
            If resp.status = 0 Then
                _ret.RetCodeField = resp.status
                _ret.ErrCodField = "ok"
            Else
                _ret.IsError = True
                _ret.RetCodeField = resp.status
                If resp.messages IsNot Nothing AndAlso resp.messages(0) IsNot Nothing Then
                    _ret.ExceptionData = resp.messages(0).msg.ToString()
                End If
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

#End Region

    ''' <summary>
    ''' Permette di aggiornare il dsn di connessione di un applicativo
    ''' utile quando si implementano macero nuova architettura dei db su cloud
    ''' </summary>
    Public Function AggiornaDSN(idProcedura As Integer, newdsn As String) As CLSFW_RET_PROCEDURA
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service
            initialize_WSME()
            'Aggiorno il DSN della procedura
            Dim retdict As PwServiceWSME.ReturnDict2 = _WSMEService.aggiorna_dsn_procedura(idProcedura, newdsn)
            ' Presence is signalled by retcodSpecified here rather than by a non-zero check, so a
            ' returned zero is copied as zero, unlike in UpdateMenu_WSME.
            If retdict.retcodSpecified Then _ret.RetCodeField = retdict.retcod
            _ret.ErrCodField = retdict.errcod
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Never calls the service and ignores its arguments. It always raises error -99 pointing to
    ''' CaricaDettagliProcedura_EXT, and with no Try here the error reaches the caller.
    ''' </summary>
    Public Function CaricaDettagliProcedura(idProcedura As Integer, token As String, Optional ByVal pColor As String = "#0D47A1", Optional ByVal pIconName As String = "alyante", Optional ByVal pMDI As Boolean = True, Optional HasHomePage As Boolean = False) As CLSFW_RET_PROCEDURA
        Err.Raise(-99, , "Metodo obsoleto. Usare CaricaDettagliProcedura_EXT")
    End Function

    'gestre parametro codicefunzione
    Public Function CaricaDettagliProcedura_EXT(idProcedura As Integer, token As String, CodiceFunzione As String, Optional ByVal pColor As String = "#0D47A1", Optional ByVal pIconName As String = "alyante", Optional ByVal pMDI As Boolean = True, Optional HasHomePage As Boolean = True) As CLSFW_RET_PROCEDURA
        ' Loads procedure details through the newer client with the caller's token, forwarding
        ' colour, icon name, MDI, home page and CodiceFunzione. HasHomePage defaults to True here,
        ' unlike in the obsolete method.
        Dim _ret As New CLSFW_RET_PROCEDURA
        Try
            'Istanzio e inizializzo il client del Team Portal Service
            initialize_WSME()
            _WSMEService.Token = token
            ' The remaining arguments of carica_dettagli_procedura are fixed literals passed by
            ' position, so any change to the remote signature must be mirrored in this list.
            Dim retdict As PwServiceWSME.ReturnDict2 = _WSMEService.carica_dettagli_procedura(idProcedura, pColor, pIconName, False, True, pMDI, True, HasHomePage, True, Nothing, 0, False, CodiceFunzione)
            ' retcod 0 gives "ok" with IsError False. Any other value sets IsError and copies
            ' errcod. Unlike UpdateMenu_WSME, a zero reply is written into RetCodeField.
            If retdict.retcod = 0 Then
                _ret.RetCodeField = retdict.retcod
                _ret.ErrCodField = "ok"
                _ret.IsError = False
            Else
                _ret.RetCodeField = retdict.retcod
                _ret.ErrCodField = retdict.errcod
                _ret.IsError = True
            End If
        Catch ex As Exception
            _ret.IsError = True
            _ret.ExceptionData = String.Format("{0}::{1}", ex.Message, ex.StackTrace)
        End Try
        Return _ret
    End Function


End Class
