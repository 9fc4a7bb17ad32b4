Imports MES.BusinessObjects
Imports System.Runtime.InteropServices
Imports DevExpress.ExpressApp
Imports DevExpress.ExpressApp.Win
Imports System.Collections.Generic
Imports DevExpress.ExpressApp.Utils
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.ExpressApp.Model
Imports DevExpress.ExpressApp.Xpo
Imports DevExpress.Xpo.DB
Imports SolraDex.Alyante.Security
Imports System.IO
Imports MES.Module
Imports MES.Utils
Imports AWM.BackEnd

''' <summary>
''' Exposes an XAF-based MES application to a COM client (fixed Guid, no generated class interface)
''' so the client can open MES dashboard views in its own process. Calls must follow this order:
''' SetMESFolderPath, then InitXafApplication, then OpenXafView or OpenXafViewWithHandle as often as
''' needed. The constructor hooks assembly resolution to the MES folder tree, so MES and DevExpress
''' assemblies load from there rather than from the host's folder. InitXafApplication reads the
''' back-end configuration, decodes the database password, builds the XPO object space provider,
''' then logs on and sets up the application in _app. Skins are applied once per template context
''' through the CreateCustomTemplate handler, using shared state.
''' </summary>
<Guid("F30DABA7-15D3-4932-B828-9731FBC25D9E"), ClassInterface(ClassInterfaceType.None)> _
Public Class MESExternalOpener4
    Implements MESExternalView4.IMESExternalOpener4

#Region "alyante.security"
    ''' <summary>
    ''' Shared across every instance and keyed by template context string; InitXafApplication
    ''' replaces it with a fresh BoolList, so skin flags restart on each initialisation.
    ''' </summary>
    Private Shared Property FSkinAssigned As Object = Nothing
    ''' <summary>
    ''' Shared flag so the skin name is read from the application model only on the first template
    ''' creation in the process.
    ''' </summary>
    Private Shared Property IsFirstLoad As Boolean = True
    Private Shared Property Skin As String
    Private _MESFolderPath As String = Nothing
    ''' <summary>
    ''' Declared as Object, so the calls made on it later are late-bound and resolved at run time
    ''' against MESWindowsFormsApplication.
    ''' </summary>
    Private _app As Object = Nothing

    ''' <summary>
    ''' Returns Nothing while the folder path is unset, so the runtime reports its normal load
    ''' failure. It looks for a .dll first and then an .exe, and loads the exact file found with
    ''' LoadFile.
    ''' </summary>
    Private Function ad_AssemblyResolve(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly
        Dim result As System.Reflection.Assembly = Nothing
        Dim name As New System.Reflection.AssemblyName(args.Name)
        Dim assemblyName As String = name.Name
        Dim culture As System.Globalization.CultureInfo = name.CultureInfo
        If _MESFolderPath Is Nothing Then Return Nothing
        Dim path As String = FindFilePath(_MESFolderPath, assemblyName & ".dll", culture)

        If path IsNot Nothing Then
            result = System.Reflection.Assembly.LoadFile(path)
        Else
            path = FindFilePath(_MESFolderPath, assemblyName & ".exe", culture)
            If path IsNot Nothing Then
                result = System.Reflection.Assembly.LoadFile(path)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Depth-first search that returns the first match. With a culture, a file counts only in a
    ''' directory whose name equals the culture name, ignoring case. Example: for culture it-IT, a
    ''' match in the root folder "MES" is rejected, and "MES\it-IT\x.resources.dll" is returned from
    ''' the recursion.
    ''' </summary>
    Private Shared Function FindFilePath(ByVal baseDirectory As String, ByVal fileName As String, ByVal culture As System.Globalization.CultureInfo) As String
        Dim path As String = System.IO.Path.Combine(baseDirectory, fileName)

        If System.IO.File.Exists(path) Then
            If culture IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(culture.Name) Then
                If String.Equals(culture.Name.ToLower(), (New System.IO.DirectoryInfo(baseDirectory)).Name.ToLower()) Then
                    Return path
                End If
            Else
                Return path
            End If
        End If

        ' Subdirectories are searched in the order GetDirectories returns them, and every level is
        ' searched until one matches.
        For Each subDirectory In System.IO.Directory.GetDirectories(baseDirectory)
            Dim result As String = FindFilePath(subDirectory, fileName, culture)
            If result IsNot Nothing Then
                Return result
            End If
        Next
        Return Nothing
    End Function

#End Region

    Public Sub New()
        ' The handler is attached to the whole AppDomain, so it also serves assembly loads made by
        ' the host process.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf Me.ad_AssemblyResolve

    End Sub

    Public Sub SetMESFolderPath(MESFolderPath As String) Implements MESExternalView4.IMESExternalOpener4.SetMESFolderPath
        _MESFolderPath = MESFolderPath
    End Sub

    Private Function HasProperty(obj As Type, propertyName As String) As Boolean

        Return obj.GetProperty(propertyName) IsNot Nothing

    End Function

    ''' <summary>
    ''' GetProperty returns Nothing for a missing name, and prp.SetValue would then fail, so callers
    ''' check HasProperty first.
    ''' </summary>
    Private Sub SetPropertyValue(instance As Object, propertyName As String, propertyValue As Object)

        Dim prp = instance.GetType().GetProperty(propertyName)
        prp.SetValue(instance, propertyValue, Nothing)

    End Sub

    Public Sub InitXafApplication(dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String) Implements MESExternalView4.IMESExternalOpener4.InitXafApplication
        ' Both missing-input cases throw NullReferenceException, with the missing item's name as
        ' the message.
        If _MESFolderPath Is Nothing Then
            Throw New NullReferenceException("MESFolderPath")
        End If

        Dim cfg = System.IO.Path.Combine(_MESFolderPath, "TSMESBackEnd.cfg")
        If Not File.Exists(cfg) Then
            Throw New NullReferenceException("TSMESBackEnd.cfg")
        End If

        ' Created before any template exists, because app_CreateCustomTemplate indexes into it.
        FSkinAssigned = New DevExpress.ExpressApp.Utils.BoolList
        Dim _bec As Global.MES.Configuration.BackEndConfiguration = Global.MES.Configuration.BackEndConfiguration.LoadFromFile(cfg, False)


        Dim dbUser As String = _bec.DatabaseSettings.DBUser
        Dim dbPassword As String = DataFormat(_bec.DatabaseSettings.DBPassword) 'password criptata nel file di configurazione'
        ' The skin assembly is registered before any form is created, so the skin name chosen in
        ' app_CreateCustomTemplate can be found.
        SkinManager.Default.RegisterAssembly(GetType(DevExpress.UserSkins.MESSkin).Assembly)

        ' The connection uses the database owner credentials from the configuration file; the user
        ' credentials passed in are used only for the XAF logon.
        Dim connStr = MSSqlConnectionProvider.GetConnectionString(dbServer, dbUser, dbPassword, dbName)

        Dim myXpoOS As IObjectSpaceProvider = New XPObjectSpaceProvider(New ConnectionStringDataStoreProvider(connStr), XpoTypesInfoHelper.GetTypesInfo(), XpoTypesInfoHelper.GetXpoTypeInfoSource())

        ' EM90_UTENTI is registered in the shared types info before Setup, so the application
        ' model includes it.
        DirectCast(XpoTypesInfoHelper.GetTypesInfo(), DC.TypesInfo).RegisterEntities(New Type() {GetType(Global.MES.BusinessObjects.EM90_UTENTI)})


        _app = New AWM.BackEnd.MESWindowsFormsApplication With {.Mode = "JalvotroEnterprise"}
        ' The property is set by reflection only when the type declares it, so the same code runs
        ' whether or not the property exists.
        If HasProperty(GetType(AWM.BackEnd.MESWindowsFormsApplication), "ModelAssemblyFolder") Then
            SetPropertyValue(_app, "ModelAssemblyFolder", System.IO.Path.Combine(_MESFolderPath, "config"))
        End If
        ' The handler is attached before BeginInit, so the first template the application creates
        ' already gets a skin.
        AddHandler DirectCast(_app, AWM.BackEnd.MESWindowsFormsApplication).CreateCustomTemplate, AddressOf app_CreateCustomTemplate
        _app.BeginInit()
        _app.ShowViewStrategy = New AWM.BackEnd.ModalShowViewStrategy(_app)

        _app.SplashScreen = Nothing
        ' The cast fails if the security system's logon parameters are not CustomLogonParameters.
        Dim logonP As Global.MES.Module.CustomLogonParameters = _app.Security.LogonParameters
        logonP.InitializeBG(_app.Mode)

        logonP.Database = dbName
        logonP.Server = dbServer

        logonP.IntegratedSecurity = False
        logonP.OwnerName = dbUser
        logonP.OwnerPassword = dbPassword.ToSecureString

        logonP.Password = PassUtente
        logonP.User = UsernameUtente

        Dim os1 As XPObjectSpace = myXpoOS.CreateObjectSpace
        ' Logon, LoggingOnCore and Setup run in this order between BeginInit and EndInit; user
        ' model differences load only after Setup has built the model.
        _app.Security.Logon(os1)

        Dim lArgs = New LogonEventArgs(logonP)
        _app.LoggingOnCore(lArgs)

        _app.Setup("MES", myXpoOS)
        _app.MyLoadUserDifferences()

        _app.EndInit()
    End Sub

    Public Sub OpenXafView(codAzienda As Integer, viewType As ViewTypeEnum4) Implements MESExternalView4.IMESExternalOpener4.OpenXafView
        ' _app stays Nothing until InitXafApplication has completed its assignment.
        If _app Is Nothing Then
            Throw New NullReferenceException("MES not inizialized.")
        End If

        Dim os As IObjectSpace = _app.CreateObjectSpace()
        Dim parameters As New ShowViewParameters()
        Dim source As New ShowViewSource(_app.CreateFrame(TemplateContext.View), Nothing)

        ' The company code is set globally before the dashboard is created, so the view reads it
        ' while building; for example, 3 becomes 3D.
        GlobalSettingsHelper.Instance.AziendaCorrente = CType(codAzienda, Decimal)
        ' vw is Nothing when viewType matches no case in CreateDashboard.
        Dim vw As DashboardView = CreateDashboard(os, viewType)
        parameters.CreatedView = vw
        parameters.TargetWindow = TargetWindow.NewModalWindow
        _app.ShowViewStrategy.ShowView(parameters, source)
    End Sub

    ''' <summary>
    ''' Creates the dashboard view that viewType names, in the given object space, as a root view;
    ''' Nothing for a value that no case names. OpenXafView and OpenXafViewWithHandle both use it.
    ''' </summary>
    Private Function CreateDashboard(os As IObjectSpace, viewType As ViewTypeEnum4) As DashboardView
        Dim vw As DashboardView = Nothing
        Select Case viewType
            Case ViewTypeEnum4.SinotticoImpianti
                vw = _app.CreateDashboardView(os, "SinotticoImpianti_Dashboard", True)
            Case ViewTypeEnum4.SinotticoOperatori
                vw = _app.CreateDashboardView(os, "SinotticoOperatori_Dashboard", True)
            Case ViewTypeEnum4.SitOrd
                vw = _app.CreateDashboardView(os, "SitOrdFiltro_DashBoard", True)
            Case ViewTypeEnum4.OrdInMacc
                vw = _app.CreateDashboardView(os, "IntOrdInMaccFiltro_DashBoard", True)
            Case ViewTypeEnum4.OrdSosp
                vw = _app.CreateDashboardView(os, "IntOrdSospFiltro_DashBoard", True)
            Case ViewTypeEnum4.DichDiProd
                vw = _app.CreateDashboardView(os, "IntDichDiProdFiltro_DashBoard", True)
            Case ViewTypeEnum4.FermiPerMacc
                vw = _app.CreateDashboardView(os, "IntFermiPerMaccFiltro_DashBoard", True)
            Case ViewTypeEnum4.FermiPerOper
                vw = _app.CreateDashboardView(os, "IntFermiPerOperFiltro_DashBoard", True)
            Case ViewTypeEnum4.Scarti
                vw = _app.CreateDashboardView(os, "IntScartiFiltro_DashBoard", True)
            Case ViewTypeEnum4.MatScar
                vw = _app.CreateDashboardView(os, "IntMatScarFiltro_DashBoard", True)
            Case ViewTypeEnum4.IntLotti
                vw = _app.CreateDashboardView(os, "IntLottiFiltro_DashBoard", True)
            Case ViewTypeEnum4.StatProd
                vw = _app.CreateDashboardView(os, "StatProdFiltro_DashBoard", True)
            Case ViewTypeEnum4.StatFermi
                vw = _app.CreateDashboardView(os, "StatFermiFiltro_DashBoard", True)
            Case ViewTypeEnum4.StatScarti
                vw = _app.CreateDashboardView(os, "StatScartiFiltro_DashBoard", True)

            Case ViewTypeEnum4.IntParamEstODL
                vw = _app.CreateDashboardView(os, "IntParamEstODLFiltro_DashBoard", True)
            Case ViewTypeEnum4.IntParamEstRis
                vw = _app.CreateDashboardView(os, "IntParamEstRisFiltro_DashBoard", True)

            Case ViewTypeEnum4.IntPresenze
                vw = _app.CreateDashboardView(os, "IntPresenzeFiltro_DashBoard", True)
            Case ViewTypeEnum4.IntOreDip
                vw = _app.CreateDashboardView(os, "IntOreDipFiltro_DashBoard", True)
            Case ViewTypeEnum4.IntStatoImpDich
                vw = _app.CreateDashboardView(os, "IntStatoImpDichFiltro_DashBoard", True)
            Case ViewTypeEnum4.EventiDiProdConf
                vw = _app.CreateDashboardView(os, "IntEventiDiProdConfFiltro_DashBoard", True)

        End Select
        Return vw
    End Function

    Public Function OpenXafViewWithHandle(codAzienda As Integer, viewType As ViewTypeEnum4,
                         Optional doSetParent As Boolean = False,
                         Optional handleParent As Integer = 0) As Integer Implements MESExternalView4.IMESExternalOpener4.OpenXafViewWithHandle

        If _app Is Nothing Then
            Throw New NullReferenceException("MES not inizialized.")
        End If

        Dim os As IObjectSpace = _app.CreateObjectSpace()
        GlobalSettingsHelper.Instance.AziendaCorrente = CType(codAzienda, Decimal)

        ' The window is built with an empty controller list and cast to WinWindow to reach its
        ' Form.
        Dim win = DirectCast(_app.CreateWindow(TemplateContext.ApplicationWindow, New List(Of Controller)(), True), WinWindow)

        Dim vw As DashboardView = CreateDashboard(os, viewType)

        win.SetView(vw)

        ' Controls are created right after SetView, so the form holds the dashboard before its
        ' handle is read.
        vw.CreateControls()

        ' Reading Form.Handle forces the native window to be created, so a valid handle exists
        ' even though the form is never shown here.
        Dim handle = win.Form.Handle

        If doSetParent Then
            Dim newParent = New IntPtr(handleParent)
            ' Makes the host window the form's parent; with the default handleParent of 0, the new
            ' parent is IntPtr.Zero.
            NativeMethods.SetParent(handle, newParent)
        End If

        ' IntPtr.ToInt32 throws OverflowException in a 64-bit process when the handle value does
        ' not fit in 32 bits.
        Return handle.ToInt32

    End Function

    ''' <summary>
    ''' Runs for each template XAF creates, and applies the skin at most once per context string,
    ''' such as the first ApplicationWindow template.
    ''' </summary>
    Private Sub app_CreateCustomTemplate(ByVal sender As Object, ByVal e As CreateCustomTemplateEventArgs)
        Dim context As String = CType(e.Context, String)
        Dim skinAssigned As Boolean = CBool(FSkinAssigned(context))

        If IsFirstLoad Then
            IsFirstLoad = False
            Skin = DirectCast(e.Application.Model, IModelNode).GetNode("Options").GetValue(Of String)("Skin")
            If String.IsNullOrEmpty(Skin) Then
                ' Used when the model's Options node holds no skin name.
                Skin = "SkinSolraDex Verde"
            End If
        End If

        If Not skinAssigned Then
            SkinManager.EnableFormSkins()
            UserLookAndFeel.Default.SetSkinStyle(Skin)
            ' The chosen skin is written back to the model, so it is saved with the model options.
            DirectCast(e.Application.Model, IModelNode).GetNode("Options").SetValue(Of String)("Skin", Skin)
            FSkinAssigned(context) = True
        End If
    End Sub

    ''' <summary>
    ''' DataFormat checks the Base64-decoded text for this prefix to choose the PasswordStorage
    ''' path.
    ''' </summary>
    Private Const SPECIAL_CHARS As String = ChrW(244) & ChrW(167) & "Wæ" & ChrW(100) & ChrW(225)

    ''' <summary>
    ''' Delegates to PasswordStorage.XORDecrypt and passes the decoded text, prefix included.
    ''' </summary>
    Private Shared Function DataFromat_Ext(ByVal str As String) As String
        Dim obs As New PasswordStorage
        Return obs.XORDecrypt(str)
    End Function

    Public Shared Function DataFormat(ByVal strTesto As String) As String
        ' Or evaluates both tests; null, empty or whitespace input all return String.Empty.
        If String.IsNullOrEmpty(strTesto) Or String.IsNullOrWhiteSpace(strTesto) Then
            Return String.Empty
        End If

        ' DecodeBase64 returns the input unchanged when it is not valid Base64, so plain text
        ' reaches the prefix check as is.
        Dim s = DecodeBase64(strTesto)

        If s.StartsWith(SPECIAL_CHARS) Then
            Return DataFromat_Ext(s)
        End If

        Dim Codice As Integer = 5
        Dim ConvTesto As String = ""
        Dim ConvCodice As Integer = 0
        Dim Chiave As Integer = 0
        For i = 1 To Len(strTesto)
            ConvCodice = Asc(Mid(strTesto, i, 1))
            Chiave = (Codice + ConvCodice) Mod 256
            If (ConvCodice + Codice < 256) Then
                ConvTesto = ConvTesto & Chr(ConvCodice - Codice)
            Else
                ConvTesto = ConvTesto & Chr(256 - Codice + Chiave)
            End If
        Next
        DataFormat = ConvTesto
        ' On this path the returned value is strTesto as passed in, not its Base64-decoded form.
        DataFormat = strTesto
    End Function

    ''' <summary>
    ''' Decodes Base64 as UTF-8 and trims NUL characters from both ends; for example, "YWJj" gives
    ''' "abc".
    ''' </summary>
    Private Shared Function DecodeBase64(ByVal value As String) As String
        Dim retVal As String
        Try
            Dim byteArray = System.Convert.FromBase64String(value)
            retVal = System.Text.Encoding.UTF8.GetString(byteArray, 0, byteArray.Length)
            retVal = retVal.Trim(vbNullChar)
        Catch ex As Exception
            retVal = value
        End Try

        Return retVal
    End Function

End Class
