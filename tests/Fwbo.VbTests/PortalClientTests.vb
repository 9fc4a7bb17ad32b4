Imports EVSAVAN
Imports Xunit

Public Class PortalClientTests

    Private Const Admin As String = "http://www.solradex.com/webservices/admin/types"

    <Fact>
    Public Sub LoginThenPortalVersionTalkToTheAdminService()
        Using host As New SoapHost()
            host.Answers("authLogin") = "<authLoginResponse xmlns=""" & Admin & """><result><login_id>7</login_id><token>tok-1</token></result></authLoginResponse>"
            host.Answers("get_ver") = "<get_verResponse xmlns=""" & Admin & """><result><item xmlns=""""><application xmlns=""" & Admin & """>Alyante</application><version xmlns=""" & Admin & """>512</version></item></result></get_verResponse>"
            Dim auth As New CLSFW_ADMINAUTH() With {.EndPointUrl = host.Prefix & "admin.asmx"}

            Dim login As CLSFW_RET_PROCEDURA = auth.AuthLogin("mario", "segreta", 3)
            Assert.False(login.IsError, login.ExceptionData)
            Assert.Equal("tok-1", login.Token)
            Assert.Contains("<username>mario</username>", host.Requests(0).Item2)
            Assert.Contains("<company>3</company>", host.Requests(0).Item2)

            auth.CurrentToken = login.Token
            Dim ver As CLSFW_RET_PROCEDURA = auth.GetPortalVersion()
            Assert.False(ver.IsError, ver.ExceptionData)
            Dim item As CLSFW_VERSION = ver.Versions.Single()
            Assert.Equal("Alyante", item.Application)
            Assert.Equal("tok-1", host.Requests(1).Item3)
        End Using
    End Sub

    <Fact>
    Public Sub EmptyVersionListAndServiceFaultComeBackAsErrors()
        Using host As New SoapHost()
            host.Answers("get_ver") = "<get_verResponse xmlns=""" & Admin & """><result/></get_verResponse>"
            Dim auth As New CLSFW_ADMINAUTH() With {.EndPointUrl = host.Prefix & "admin.asmx"}
            Dim ver As CLSFW_RET_PROCEDURA = auth.GetPortalVersion()
            Assert.True(ver.IsError)
            Assert.Equal("99", ver.ErrCodField)

            Dim logout As CLSFW_RET_PROCEDURA = auth.AuthLogout("tok")
            Assert.True(logout.IsError)
            Assert.Contains("operazione sconosciuta authLogout", logout.ExceptionData)
        End Using
    End Sub

    <Fact>
    Public Sub AsyncCompanyListingsSendThePagingValues()
        Using host As New SoapHost()
            Dim admin As New adminService.admin() With {.Url = host.Prefix & "admin.asmx"}
            Dim done As New Threading.CountdownEvent(2)
            AddHandler admin.apiGet_company_groupsCompleted, Sub(s, e) done.Signal()
            AddHandler admin.apiGet_company_group_usersCompleted, Sub(s, e) done.Signal()
            admin.apiGet_company_groupsAsync(5, True, 0, False, 50, True, 2, True, "gruppi")
            admin.apiGet_company_group_usersAsync(5, True, 0, False, "VEND", True, True, 20, True, 3, True, "utenti")
            Assert.True(done.Wait(10000))

            Dim groups As String = host.Requests.Single(Function(r) r.Item1 = "apiGet_company_groups").Item2
            Assert.Contains("<page_len>50</page_len>", groups)
            Assert.Contains("<page>2</page>", groups)
            Dim users As String = host.Requests.Single(Function(r) r.Item1 = "apiGet_company_group_users").Item2
            Assert.Contains("<sigla_group>VEND</sigla_group>", users)
            Assert.Contains("<page_len>20</page_len>", users)
            Assert.Contains("<page>3</page>", users)
        End Using
    End Sub

    <Fact>
    Public Sub AsyncCallsSendEveryValueTheyTake()
        Using admHost As New SoapHost(), pwHost As New SoapHost()
            Dim admin As New adminService.admin() With {.Url = admHost.Prefix & "admin.asmx"}
            Dim pw As New PwServiceWSME.pw() With {.Url = pwHost.Prefix & "pw.asmx"}
            Dim done As New Threading.CountdownEvent(3)
            AddHandler admin.apiGet_user_infoCompleted, Sub(s, e) done.Signal()
            AddHandler admin.apiGet_user_info_for_companyCompleted, Sub(s, e) done.Signal()
            AddHandler pw.registra_proceduraCompleted, Sub(s, e) done.Signal()
            admin.apiGet_user_infoAsync(0, False, "mario", "utente")
            admin.apiGet_user_info_for_companyAsync(0, False, "mario", 0, False, 12, True, "azienda")
            pw.registra_proceduraAsync("PROD", "db", "SIG", "1", "proc", "10.0.0.1", "run.exe", "G", "gruppo", "<menu/>", "", "", "", "", "", "rdp", False, False, False, False, "admin", "segreta", True, True, "M01", "C:\lavoro")
            Assert.True(done.Wait(10000))

            Assert.Contains("<login_name>mario</login_name>", admHost.Requests.Single(Function(r) r.Item1 = "apiGet_user_info").Item2)
            Dim company As String = admHost.Requests.Single(Function(r) r.Item1 = "apiGet_user_info_for_company").Item2
            Assert.Contains("<login_name>mario</login_name>", company)
            Assert.Contains("<cod_company>12</cod_company>", company)
            Dim registra As String = pwHost.Requests.Single().Item2
            Assert.Contains("<user>admin</user>", registra)
            Assert.Contains("<flg_seam>true</flg_seam>", registra)
            Assert.Contains("<workdir>C:\lavoro</workdir>", registra)
        End Using
    End Sub

    <Fact>
    Public Sub MenuManagerUpdatesTheProcedureDsn()
        Using host As New SoapHost()
            host.Answers("aggiorna_dsn_procedura") = "<aggiorna_dsn_proceduraResponse xmlns=""http://www.solradex.com/webservices/pw/types""><result><errcod>ok</errcod><retcod>0</retcod></result></aggiorna_dsn_proceduraResponse>"
            Dim menu As New CLSFW_MENU_MANAGER() With {.EndPointUrl = host.Prefix & "pw.asmx"}
            Dim ret As CLSFW_RET_PROCEDURA = menu.AggiornaDSN(42, "DSN=NUOVO")
            Assert.False(ret.IsError, ret.ExceptionData)
            Assert.Equal("ok", ret.ErrCodField)
            Assert.Equal(0, ret.RetCodeField)
            Assert.Contains("<id_proc>42</id_proc>", host.Requests.Single().Item2)
            Assert.Contains("<dsn>DSN=NUOVO</dsn>", host.Requests.Single().Item2)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrySearchSendsTheAskedPage()
        Using host As New SoapHost()
            host.Answers("findAnag") = "<findAnagResponse xmlns=""http://www.solradex.com/webservices/au/types""><result><codice>0</codice><dati/></result></findAnagResponse>"
            Dim anag As New CLSFW_ANAGUNI() With {.EndPointUrl = host.Prefix & "au.asmx"}
            Dim ret As CLSFW_RET_PROCEDURA = anag.FindAnag("tok-9", denominazione:="Rossi", pagina:=3, lunghezzaPag:=25)
            Assert.False(ret.IsError, ret.ExceptionData)
            Assert.Contains("<pagina>3</pagina>", host.Requests.Single().Item2)
            Assert.Contains("<lunghezza_pag>25</lunghezza_pag>", host.Requests.Single().Item2)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrySearchReportsTheServiceError()
        Using host As New SoapHost()
            host.Answers("findAnag") = "<findAnagResponse xmlns=""http://www.solradex.com/webservices/au/types""><result><codice>5</codice><descrizione>token scaduto</descrizione></result></findAnagResponse>"
            Dim anag As New CLSFW_ANAGUNI() With {.EndPointUrl = host.Prefix & "au.asmx"}
            Dim ret As CLSFW_RET_PROCEDURA = anag.FindAnag("tok-9", partitaIva:="01234567890")
            Assert.True(ret.IsError)
            Assert.Equal("token scaduto", ret.ExceptionData)
            Assert.Equal("tok-9", host.Requests.Single().Item3)
            Assert.Contains("01234567890", host.Requests.Single().Item2)
            Assert.DoesNotContain("codice_fiscale", host.Requests.Single().Item2)
        End Using
    End Sub

End Class
