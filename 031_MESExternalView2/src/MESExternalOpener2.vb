' Lets an outside host, through the COM interface IMESExternalOpener2, start a MES XAF Windows
' Forms application on a SQL Server database and open its dashboard views. The host calls in a
' fixed order: the constructor hooks assembly resolution, SetMESFolderPath sets the folder holding
' the binaries and TSMESBackEnd.cfg, InitXafApplication builds and logs on the application in
' _app, and then either open method may run. Both open methods set the current company on
' GlobalSettingsHelper and map the requested view type to a dashboard through CreateDashboard.
' Skin state is held in shared fields, so it is common to every instance in the process.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports DevExpress.ExpressApp
Imports DevExpress.ExpressApp.DC
Imports DevExpress.ExpressApp.Model
Imports DevExpress.ExpressApp.Utils
Imports DevExpress.ExpressApp.Xpo
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Xpo
Imports DevExpress.Xpo.DB
Imports MES.BusinessObjects
Imports BELREVIO.BackEnd
Imports MES.Utils
Imports MES.Module
Imports MES.Configuration

''' <summary>
''' A fixed GUID and ClassInterfaceType.None give COM clients a stable class identity and expose
''' members only through the implemented interface.
''' </summary>
<System.Runtime.InteropServices.Guid("0270c99f-e4a1-44c1-a6db-a5ee522c73fb")> _
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class MESExternalOpener2
    Implements IMESExternalOpener2

    ''' <summary>
    ''' Holds a BoolList keyed by template context that marks the contexts whose skin has been
    ''' applied. It is replaced in every InitXafApplication call, which resets the marks for all
    ''' instances.
    ''' </summary>
    Private Shared Property FSkinAssigned As Object = Nothing
    ''' <summary>
    ''' Stays True only until the first template is created in the process, so the skin is read from
    ''' the model once, even across instances.
    ''' </summary>
    Private Shared Property IsFirstLoad As Boolean = True
    Private Shared Property Skin As String

    ''' <summary>
    ''' Root folder searched for assemblies and the configuration file. It stays Nothing until
    ''' SetMESFolderPath is called.
    ''' </summary>
    Private _MESFolderPath As String = Nothing
    ''' <summary>
    ''' Declared As Object, so calls on it are bound at run time. It stays Nothing until
    ''' InitXafApplication succeeds, and the open methods test for that.
    ''' </summary>
    Private _app As Object = Nothing

    ''' <summary>
    ''' Resolves assemblies the runtime cannot find by searching the MES folder and its subfolders
    ''' for the name as a ".dll", then as an ".exe". It returns Nothing when neither exists, so the
    ''' load fails as it would without this handler. Before SetMESFolderPath it finds nothing.
    ''' </summary>
    Private Function ad_AssemblyResolve(sender As System.Object, args As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim FoundAssembly As System.Reflection.Assembly = Nothing
        ' args.Name is a full display name. Parsing it separates the simple file name from the
        ' culture, which FindFilePath uses to pick satellite assemblies.
        Dim AssemblyName As New System.Reflection.AssemblyName(args.Name)
        Dim FileName As String
        Dim FilePath As String

        FileName = AssemblyName.Name
        Dim culture As CultureInfo = AssemblyName.CultureInfo
        ' With no folder set, returning Nothing lets the load fail in the normal way.
        If (_MESFolderPath Is Nothing) Then Return Nothing
        'Check aplication's dlls
        FilePath = FindFilePath(_MESFolderPath, FileName & ".dll", culture)
        If (FilePath IsNot Nothing) Then
            FoundAssembly = System.Reflection.Assembly.LoadFile(FilePath)
        Else
            FilePath = FindFilePath(_MESFolderPath, FileName & ".exe", culture)
            If (FilePath IsNot Nothing) Then
                FoundAssembly = System.Reflection.Assembly.LoadFile(FilePath)
            End If
        End If

        Return FoundAssembly
    End Function

    ''' <summary>
    ''' Searches depth-first: the base folder first, then each subfolder in the order
    ''' Directory.GetDirectories returns, and the first match wins. When a culture with a name is
    ''' given, a file counts only if its folder name equals that culture name, ignoring case. For
    ''' example, "X.resources.dll" with culture "it" is accepted at root\it but not at root. With no
    ''' culture, or a neutral one whose Name is empty, the first file found anywhere is returned.
    ''' </summary>
    Private Shared Function FindFilePath(ByVal baseDirectory As String, ByVal fileName As String, ByVal culture As CultureInfo) As String
        Dim result As String = Path.Combine(baseDirectory, fileName)
        If File.Exists(result) Then
            If (culture IsNot Nothing) AndAlso (Not String.IsNullOrWhiteSpace(culture.Name)) Then
                If String.Equals(culture.Name.ToLower(), New DirectoryInfo(baseDirectory).Name.ToLower()) Then
                    Return result
                End If
            Else
                Return result
            End If
        End If

        ' Runs when the file is absent here or sits in a folder whose name does not match the
        ' culture.
        For Each subDirectory As String In Directory.GetDirectories(baseDirectory)
            result = FindFilePath(subDirectory, fileName, culture)
            If (result IsNot Nothing) Then Return result
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Each instance adds its own handler to the current AppDomain, and each handler searches that
    ''' instance's folder.
    ''' </summary>
    Public Sub New()
        With System.AppDomain.CurrentDomain
            AddHandler .AssemblyResolve, AddressOf ad_AssemblyResolve
        End With
    End Sub

    ''' <summary>
    ''' Must come before InitXafApplication, which throws without it, and before any assembly lookup
    ''' that depends on the folder.
    ''' </summary>
    Public Sub SetMESFolderPath(MESFolderPath As String) Implements IMESExternalOpener2.SetMESFolderPath
        _MESFolderPath = MESFolderPath
    End Sub

    ''' <summary>
    ''' The server and database name come from the caller, but the SQL login comes from the
    ''' configuration file. The user name and password passed in are the MES application
    ''' credentials.
    ''' </summary>
    Public Sub InitXafApplication(dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String) Implements IMESExternalOpener2.InitXafApplication
        If (_MESFolderPath Is Nothing) Then
            Throw New NullReferenceException("MESFolderPath")
        End If
        Dim ConfigFilePath As String = Path.Combine(_MESFolderPath, "TSMESBackEnd.cfg")
        If Not File.Exists(ConfigFilePath) Then
            Throw New NullReferenceException("TSMESBackEnd.cfg")
        End If
        ' Clears the per-context skin marks before the new application raises
        ' CreateCustomTemplate.
        FSkinAssigned = New BoolList

        Dim config As BackEndConfiguration = BackEndConfiguration.LoadFromFile(ConfigFilePath, False)

        '# Strings
        Dim connectionString As String

        Dim dbuser As String = config.DatabaseSettings.DBUser
        Dim pwd As String = config.DatabaseSettings.DBPassword

        '# Initializing XAF Application
        DevExpress.Skins.SkinManager.Default.RegisterAssembly(GetType(DevExpress.UserSkins.MESSkin).Assembly)
        connectionString = MSSqlConnectionProvider.GetConnectionString(dbServer, dbuser, pwd, dbName)
        Dim provider As IXpoDataStoreProvider = New ConnectionStringDataStoreProvider(connectionString)

        ' The same provider serves the logon object space below and Setup.
        Dim objectSpaceProvider As IObjectSpaceProvider = New XPObjectSpaceProvider(provider, XpoTypesInfoHelper.GetTypesInfo, XpoTypesInfoHelper.GetXpoTypeInfoSource)
        ' Registers EM90_UTENTI with the shared types info before the logon object space is
        ' created.
        CType(XpoTypesInfoHelper.GetTypesInfo, DC.TypesInfo).RegisterEntities(New Type() {GetType(EM90_UTENTI)})

        _app = New MESWindowsFormsApplication With {.Mode = "JalvotroEnterprise"}
        Dim Appl As MESWindowsFormsApplication = CType(_app, MESWindowsFormsApplication)

        ' Attached before BeginInit and Setup so that every template the application creates goes
        ' through the skin logic.
        AddHandler Appl.CreateCustomTemplate, AddressOf app_CreateCustomTemplate

        _app.BeginInit()
        ' With this strategy, OpenXafView's call to ShowView opens its views in modal windows.
        _app.ShowViewStrategy = New ModalShowViewStrategy(_app)
        _app.SplashScreen = Nothing
        ' Sets the credentials and logs on directly with a fresh object space, before Setup has
        ' run.
        _app.Security.LogonParameters.Password = PassUtente
        _app.Security.LogonParameters.User = UsernameUtente
        Dim objSpace As XPObjectSpace = CType(objectSpaceProvider.CreateObjectSpace, XPObjectSpace)
        _app.Security.Logon(objSpace)

        ' Carries both the database owner login from the configuration, with its password as a
        ' SecureString, and the MES user credentials into LoggingOnCore.
        Dim lp As New CustomLogonParameters

        With lp
            .Database = dbName
            .Server = dbServer
            .IntegratedSecurity = False
            .OwnerName = dbuser
            .OwnerPassword = pwd.ToSecureString
            .Password = PassUtente
            .User = UsernameUtente
        End With
        Dim AuthArgs As New LogonEventArgs(lp)

        _app.LoggingOnCore(AuthArgs)
        _app.Setup("MES", objectSpaceProvider)

        ' Loads the user's model differences after Setup and before EndInit closes the
        ' initialization bracket.
        _app.MyLoadUserDifferences()
        _app.EndInit()
    End Sub

    Public Sub OpenXafView(codAzienda As Integer, viewType As ViewTypeEnum2) Implements IMESExternalOpener2.OpenXafView

        If (_app Is Nothing) Then
            Throw New NullReferenceException("MES not inizialized.")
        End If

        Dim objectSpace As IObjectSpace = _app.CreateObjectSpace

        Dim svp As New ShowViewParameters

        ' The source frame is a new view-context frame with no triggering action.
        Dim svs As New ShowViewSource(_app.CreateFrame(TemplateContext.View), Nothing)

        ' Sets the global current company before the dashboard is created, and it stays set for
        ' any later code that reads it.
        GlobalSettingsHelper.Instance.AziendaCorrente = codAzienda

        Dim view As DashboardView = CreateDashboard(objectSpace, viewType)

        svp.CreatedView = view
        ' Combined with the modal strategy set in InitXafApplication, this shows the dashboard in
        ' a new modal window.
        svp.TargetWindow = TargetWindow.NewModalWindow

        _app.ShowViewStrategy.ShowView(svp, svs)
    End Sub

    ''' <summary>
    ''' Creates the dashboard view that viewType names, in the given object space, as a root view;
    ''' Nothing for a value that no case names. OpenXafView and OpenXafViewWithHandle both use it.
    ''' </summary>
    Private Function CreateDashboard(objectSpace As IObjectSpace, viewType As ViewTypeEnum2) As DashboardView
        Dim view As DashboardView = Nothing
        Select Case viewType
            Case ViewTypeEnum2.SinotticoImpianti
                view = _app.CreateDashboardView(objectSpace, "SinotticoImpianti_Dashboard", True)
            Case ViewTypeEnum2.SinotticoOperatori
                view = _app.CreateDashboardView(objectSpace, "SinotticoOperatori_Dashboard", True)
            Case ViewTypeEnum2.SitOrd
                view = _app.CreateDashboardView(objectSpace, "SitOrdFiltro_DashBoard", True)
            Case ViewTypeEnum2.OrdInMacc
                view = _app.CreateDashboardView(objectSpace, "IntOrdInMaccFiltro_DashBoard", True)
            Case ViewTypeEnum2.OrdSosp
                view = _app.CreateDashboardView(objectSpace, "IntOrdSospFiltro_DashBoard", True)
            Case ViewTypeEnum2.DichDiProd
                view = _app.CreateDashboardView(objectSpace, "IntDichDiProdFiltro_DashBoard", True)
            Case ViewTypeEnum2.FermiPerMacc
                view = _app.CreateDashboardView(objectSpace, "IntFermiPerMaccFiltro_DashBoard", True)
            Case ViewTypeEnum2.FermiPerOper
                view = _app.CreateDashboardView(objectSpace, "IntFermiPerOperFiltro_DashBoard", True)
            Case ViewTypeEnum2.Scarti
                view = _app.CreateDashboardView(objectSpace, "IntScartiFiltro_DashBoard", True)
            Case ViewTypeEnum2.MatScar
                view = _app.CreateDashboardView(objectSpace, "IntMatScarFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntLotti
                view = _app.CreateDashboardView(objectSpace, "IntLottiFiltro_DashBoard", True)
            Case ViewTypeEnum2.StatProd
                view = _app.CreateDashboardView(objectSpace, "StatProdFiltro_DashBoard", True)
            Case ViewTypeEnum2.StatFermi
                view = _app.CreateDashboardView(objectSpace, "StatFermiFiltro_DashBoard", True)
            Case ViewTypeEnum2.StatScarti
                view = _app.CreateDashboardView(objectSpace, "StatScartiFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntParamEstODL
                view = _app.CreateDashboardView(objectSpace, "IntParamEstODLFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntParamEstRis
                view = _app.CreateDashboardView(objectSpace, "IntParamEstRisFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntPresenze
                view = _app.CreateDashboardView(objectSpace, "IntPresenzeFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntOreDip
                view = _app.CreateDashboardView(objectSpace, "IntOreDipFiltro_DashBoard", True)
            Case ViewTypeEnum2.IntStatoImpDich
                view = _app.CreateDashboardView(objectSpace, "IntStatoImpDichFiltro_DashBoard", True)
            Case ViewTypeEnum2.EventiDiProdConf
                view = _app.CreateDashboardView(objectSpace, "IntEventiDiProdConfFiltro_DashBoard", True)
        End Select
        Return view
    End Function

    ''' <summary>
    ''' Builds an application window without the show-view strategy and returns the native form
    ''' handle as an Integer. With doSetParent True, it passes that handle and handleParent to
    ''' NativeMethods.SetParent so the host can embed the window.
    ''' </summary>
    Public Function OpenXafViewWithHandle(codAzienda As Integer, viewType As ViewTypeEnum2, Optional doSetParent As Boolean = False, Optional handleParent As Integer = 0) As Integer Implements IMESExternalOpener2.OpenXafViewWithHandle

        If (_app Is Nothing) Then
            Throw New NullReferenceException("MES not inizialized.")
        End If
        Dim handle As IntPtr
        Dim objectSpace As IObjectSpace = _app.CreateObjectSpace

        GlobalSettingsHelper.Instance.AziendaCorrente = codAzienda

        ' Creates the window with an empty list of extra controllers.
        Dim wind As DevExpress.ExpressApp.Win.WinWindow = _app.CreateWindow(TemplateContext.ApplicationWindow, New List(Of Controller)(), True)
        Dim view As DevExpress.ExpressApp.DashboardView = CreateDashboard(objectSpace, viewType)
        wind.SetView(view)
        ' Creates the view controls before the handle is read. Reading Form.Handle forces the
        ' native window to be created if it does not exist yet.
        view.CreateControls()

        handle = wind.Form.Handle()

        If (doSetParent) Then
            Dim hParent As New IntPtr(handleParent)
            NativeMethods.SetParent(handle, hParent)
        End If
        ' IntPtr.ToInt32 throws OverflowException when the handle does not fit in 32 bits.
        Return handle.ToInt32
    End Function

    ''' <summary>
    ''' Runs for every template the application asks for and only applies the skin, leaving the
    ''' template itself alone. For example, on the first context in the process it reads "Skin" from
    ''' the model's Options node, or falls back to "SkinSolraDex Verde" when that is empty. It then
    ''' enables form skins, applies the skin, writes it back and marks the context; a later template
    ''' of the same context skips every step.
    ''' </summary>
    Private Sub app_CreateCustomTemplate(sender As Object, e As CreateCustomTemplateEventArgs)
        Dim context As String = CType(e.Context, String)
        Dim assigned As Boolean = CBool(FSkinAssigned(context))

        If IsFirstLoad Then
            IsFirstLoad = False
            ' Because IsFirstLoad is shared, a later application in the same process keeps the
            ' skin read here, even if its model names another.
            Dim node As IModelNode = e.Application.Model.GetNode("Options")
            Skin = node.GetValue(Of String)("Skin")
            If String.IsNullOrEmpty(Skin) Then
                Skin = "SkinSolraDex Verde"
            End If
        End If
        If Not assigned Then
            SkinManager.EnableFormSkins()
            UserLookAndFeel.Default.SetSkinStyle(Skin)
            Dim node1 As IModelNode = e.Application.Model.GetNode("Options")
            ' Writes the applied skin back into the model, so the Options node also shows the
            ' fallback when it was used.
            node1.SetValue(Of String)("Skin", Skin)
            FSkinAssigned(context) = True
        End If
    End Sub
End Class
