Imports DevExpress.ExpressApp
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Xpo.DB
Imports System.IO
Imports System.Reflection
Imports MES.Configuration
Imports DevExpress.ExpressApp.Updating
Imports MES.BusinessObjects
Imports System.Drawing
Imports AWM.BackEnd
Imports MES.Module
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports DevExpress.ExpressApp.Utils
Imports DevExpress.Xpo
Imports Alyante = SolraDex.Alyante.Security


''' <summary>
''' COM-visible class: with ClassInterfaceType.None, COM clients reach it only through
''' IMESExternalOpener5. Callers construct it, call SetMESFolderPath, then InitXafApplication, and
''' only then open views.
''' </summary>
<Guid("AD26D90E-0C1E-4BBA-972B-6654C73187A0")> _
<ClassInterface(ClassInterfaceType.None)> _
Public Class MESExternalOpener5
    Implements IMESExternalOpener5

    ''' <summary>
    ''' BoolList keyed by template context name that records which contexts already received the
    ''' skin. It is shared by all instances, and InitXafApplication replaces it, so contexts are
    ''' skinned again after each initialization.
    ''' </summary>
    Private Shared Property FSkinAssigned = Nothing
    ''' <summary>
    ''' Shared and never reset, so the skin name is read from the model only on the first template
    ''' creation in the process, even across several initializations.
    ''' </summary>
    Private Shared Property IsFirstLoad As Boolean = True
    ''' <summary>
    ''' Skin name chosen on first load and applied to every context that is not yet marked in
    ''' FSkinAssigned.
    ''' </summary>
    Private Shared Property Skin As String

    ''' <summary>
    ''' Root of the MES installation that both assembly resolution and configuration loading search
    ''' beneath. While it is Nothing, ad_AssemblyResolve declines every request and
    ''' InitXafApplication throws.
    ''' </summary>
    Private _MESFolderPath As String = Nothing
    ''' <summary>
    ''' Typed as Object, so members such as Mode, LoggingOnCore and MyLoadUserDifferences are bound
    ''' at run time. It holds a MESWindowsFormsApplication once InitXafApplication has run.
    ''' </summary>
    Private _app As Object = Nothing

#Region "Codice condiviso con WPFHome"

    ''' <summary>
    ''' The runtime calls this when it cannot locate an assembly. It searches the MES folder tree
    ''' for the simple name plus ".dll", then plus ".exe", and returns Nothing so resolution fails
    ''' when neither exists. For example, "MES.Module, Version=..., Culture=neutral" is searched as
    ''' "MES.Module.dll".
    ''' </summary>
    Private Function ad_AssemblyResolve(sender As Object, args As ResolveEventArgs) As Reflection.Assembly


        Dim requestedAssembly As Assembly = Nothing

        Dim requestedAssemblyName As New AssemblyName(args.Name)
        Dim assemblySimpleName = requestedAssemblyName.Name
        ' For neutral assemblies this is Nothing or has an empty Name, which FindFilePath accepts
        ' in any folder. For a satellite request with culture "it", only a file inside a folder
        ' named "it" qualifies.
        Dim assemblyCulture = requestedAssemblyName.CultureInfo

        If (_MESFolderPath Is Nothing) Then Return Nothing

        Dim foundFilePath = FindFilePath(_MESFolderPath, assemblySimpleName & ".dll", assemblyCulture)

        If (foundFilePath IsNot Nothing) Then
            ' LoadFile loads the exact path found, which is the first match in depth-first order.
            requestedAssembly = Assembly.LoadFile(foundFilePath)
        Else
            foundFilePath = FindFilePath(_MESFolderPath, assemblySimpleName & ".exe", assemblyCulture)

            If (foundFilePath IsNot Nothing) Then
                requestedAssembly = Assembly.LoadFile(foundFilePath)
            End If
        End If

        Return requestedAssembly

    End Function

    ''' <summary>
    ''' Depth-first search: it checks baseDirectory itself, then recurses into each subdirectory in
    ''' the order Directory.GetDirectories returns them. It returns Nothing when no folder in the
    ''' whole tree holds a matching file.
    ''' </summary>
    Private Shared Function FindFilePath(ByVal baseDirectory As String, ByVal fileName As String, ByVal culture As Globalization.CultureInfo) As String

        Dim resultPath = Path.Combine(baseDirectory, fileName)
        If (File.Exists(resultPath)) Then
            ' A culture match compares the culture name with the name of the containing folder,
            ' ignoring case. A file found in a non-matching folder is not returned, and the search
            ' goes on into subfolders.
            If (culture IsNot Nothing) AndAlso (Not String.IsNullOrWhiteSpace(culture.Name)) Then
                ' SE il nome del file CORRISPONDE alla cultura richiesta... allora BINGO!
                If (String.Equals(culture.Name.ToLower, New DirectoryInfo(baseDirectory).Name.ToLower)) Then
                    Return resultPath
                End If
            Else
                ' Cultura non predefinita ... qualunque file DLL soddisfa la richiesta
                Return resultPath
            End If
        End If

        ' Ricorsione se il file non è stato trovato
        For Each subDirectory In Directory.GetDirectories(baseDirectory)
            Dim result = FindFilePath(subDirectory, fileName, culture)
            If (result IsNot Nothing) Then
                Return result
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Registers the resolver at construction, so it is in place before any MES type is first
    ''' needed. It can only find files after SetMESFolderPath has run.
    ''' </summary>
    Public Sub New()
        ' Il tipo non viene caricato 
        Dim currentDomain = AppDomain.CurrentDomain
        AddHandler currentDomain.AssemblyResolve, AddressOf ad_AssemblyResolve
    End Sub

#End Region

    Public Sub SetMESFolderPath(MESFolderPath As String) Implements IMESExternalOpener5.SetMESFolderPath
        _MESFolderPath = MESFolderPath
    End Sub

    Private Function HasProperty(obj As Type, propertyName As String) As Boolean
        Return (obj.GetProperty(propertyName) IsNot Nothing)
    End Function

    ''' <summary>
    ''' Throws if the property does not exist, so callers check HasProperty first.
    ''' </summary>
    Private Sub SetPropertyValue(instance As Object, propertyName As String, propertyValue As Object)
        Dim prp As Reflection.PropertyInfo = instance.[GetType]().GetProperty(propertyName)
        prp.SetValue(instance, propertyValue, Nothing)
    End Sub

    ''' <summary>
    ''' Builds, configures and logs in the XAF application that the open methods use.
    ''' SetMESFolderPath must run first, and this call must finish before OpenXafView or
    ''' OpenXafViewWithHandle, which throw while _app is Nothing. The database connection uses the
    ''' owner credentials from the configuration file, while the user name and password passed in
    ''' are used only for the MES logon.
    ''' </summary>
    Public Sub InitXafApplication(dbServer As String, dbName As String, UsernameUtente As String, PassUtente As String) Implements IMESExternalOpener5.InitXafApplication

        If (_MESFolderPath Is Nothing) Then Throw New NullReferenceException("MESFolderPath")

        Dim configPath = Path.Combine(_MESFolderPath, "TSMESBackEnd.cfg")

        If (Not File.Exists(configPath)) Then
            ' Both missing-input cases throw NullReferenceException, with the name of the missing
            ' item as the message.
            Throw New NullReferenceException("TSMESBackEnd.cfg")
        End If

        ' MODIFICA PER GESTIRE IL CAMBIO LINGUA
        FSkinAssigned = New BoolList()

        Dim cfgFile As BackEndConfiguration = BackEndConfiguration.LoadFromFile(configPath, False)

        Dim UsernameDB = cfgFile.DatabaseSettings.DBUser
        ' Turns the stored password text into the plain form used for the connection string and
        ' for the owner password.
        Dim PassDB = DataFormat(cfgFile.DatabaseSettings.DBPassword)

        ' Registers the custom skin assembly before any form is created, so skin names applied
        ' later in app_CreateCustomTemplate can be resolved.
        SkinManager.Default.RegisterAssembly(GetType(DevExpress.UserSkins.MESSkin).Assembly)

        Dim conString = MSSqlConnectionProvider.GetConnectionString(dbServer, UsernameDB, PassDB, dbName)
        Dim dataStoreProvider As DevExpress.ExpressApp.Xpo.IXpoDataStoreProvider = New DevExpress.ExpressApp.Xpo.ConnectionStringDataStoreProvider(conString)
        Dim objectSpaceProvider As IObjectSpaceProvider = New DevExpress.ExpressApp.Xpo.XPObjectSpaceProvider(dataStoreProvider, DevExpress.ExpressApp.Xpo.XpoTypesInfoHelper.GetTypesInfo(), DevExpress.ExpressApp.Xpo.XpoTypesInfoHelper.GetXpoTypeInfoSource())

        ' Registers the user entity in the shared types info before the application object is
        ' created and set up.
        CType(DevExpress.ExpressApp.Xpo.XpoTypesInfoHelper.GetTypesInfo(), DevExpress.ExpressApp.DC.TypesInfo).RegisterEntities(
        {GetType(Global.MES.BusinessObjects.EM90_UTENTI)})
        ' Mode is read again below by InitializeBG.
        _app = New MESWindowsFormsApplication() With {.Mode = "JalvotroEnterprise"}


        ' Checked by reflection, so this works whether or not the application type defines
        ' ModelAssemblyFolder. When the property exists, it points model loading at the "config"
        ' subfolder.
        If (HasProperty(GetType(MESWindowsFormsApplication), "ModelAssemblyFolder")) Then
            SetPropertyValue(_app, "ModelAssemblyFolder", Path.Combine(_MESFolderPath, "config"))
        End If

        ' Attached before BeginInit, so every template the application creates passes through
        ' app_CreateCustomTemplate.
        AddHandler CType(_app, MESWindowsFormsApplication).CreateCustomTemplate, AddressOf app_CreateCustomTemplate

        _app.BeginInit()
        ' Views shown through this application open modally, and no splash screen is shown.
        _app.ShowViewStrategy = New ModalShowViewStrategy(_app)
        _app.SplashScreen = Nothing '--completamente

        ' Setup logon parameters.
        Dim lp As CustomLogonParameters = _app.Security.LogonParameters
        ' The logon parameters belong to the application's Security object. InitializeBG receives
        ' the Mode set above.
        lp.InitializeBG(_app.Mode)
        lp.Database = dbName
        lp.Server = dbServer
        lp.IntegratedSecurity = False

        'MODIFICA PER RDA CON NUOVI GRANTS
        lp.OwnerName = UsernameDB
        ' The owner password is converted to a SecureString, while the user's password stays a
        ' plain string.
        lp.OwnerPassword = PassDB.ToSecureString

        lp.Password = PassUtente
        lp.User = UsernameUtente

        ' Login.
        Dim objectSpace = CType(objectSpaceProvider.CreateObjectSpace(), DevExpress.ExpressApp.Xpo.XPObjectSpace)

        ' Order matters here: logon on a direct object space, then the logging-on step with the
        ' filled parameters, then Setup, then loading of user model differences. EndInit closes
        ' the BeginInit above.
        _app.Security.Logon(objectSpace)
        _app.LoggingOnCore(New LogonEventArgs(lp))
        _app.Setup("MES", objectSpaceProvider)
        _app.MyLoadUserDifferences()
        _app.EndInit()

    End Sub

    Public Sub OpenXafView(codAzienda As Integer, viewType As ViewTypeEnum5) Implements IMESExternalOpener5.OpenXafView
        If (Me._app Is Nothing) Then
            Throw New NullReferenceException("MES not inizialized.")
        End If

        Dim objectSpace As IObjectSpace = _app.CreateObjectSpace()

        ' Create the ShowViewParameters miscellaneous object.
        Dim svp As ShowViewParameters = New ShowViewParameters()
        ' The source frame is created in the View template context, with no triggering action.
        Dim show As ShowViewSource = New ShowViewSource(_app.CreateFrame(TemplateContext.View), Nothing)

        ' The company code is stored on the shared GlobalSettingsHelper.Instance before the view
        ' is created, and it stays set after this call returns.
        GlobalSettingsHelper.Instance.AziendaCorrente = codAzienda

        ' Set the view instance.
        Dim dv As DashboardView = CreateDashboard(objectSpace, viewType)

        svp.CreatedView = dv
        svp.TargetWindow = TargetWindow.NewModalWindow
        _app.ShowViewStrategy.ShowView(svp, show)

    End Sub

    ''' <summary>
    ''' Creates the dashboard view that viewType names, in the given object space, as a root view;
    ''' Nothing for a value that no case names. OpenXafView and OpenXafViewWithHandle both use it.
    ''' </summary>
    Private Function CreateDashboard(objectSpace As IObjectSpace, viewType As ViewTypeEnum5) As DashboardView
        Dim dv As DashboardView = Nothing
        Select Case viewType
            Case ViewTypeEnum5.SinotticoImpianti
                dv = _app.CreateDashboardView(objectSpace, "SinotticoImpianti_Dashboard", True)
            Case ViewTypeEnum5.SinotticoOperatori
                dv = _app.CreateDashboardView(objectSpace, "SinotticoOperatori_Dashboard", True)
            Case ViewTypeEnum5.SitOrd
                dv = _app.CreateDashboardView(objectSpace, "SitOrdFiltro_DashBoard", True)
            Case ViewTypeEnum5.OrdInMacc
                dv = _app.CreateDashboardView(objectSpace, "IntOrdInMaccFiltro_DashBoard", True)
            Case ViewTypeEnum5.OrdSosp
                dv = _app.CreateDashboardView(objectSpace, "IntOrdSospFiltro_DashBoard", True)
            Case ViewTypeEnum5.DichDiProd
                dv = _app.CreateDashboardView(objectSpace, "IntDichDiProdFiltro_DashBoard", True)
            Case ViewTypeEnum5.FermiPerMacc
                dv = _app.CreateDashboardView(objectSpace, "IntFermiPerMaccFiltro_DashBoard", True)
            Case ViewTypeEnum5.FermiPerOper
                dv = _app.CreateDashboardView(objectSpace, "IntFermiPerOperFiltro_DashBoard", True)
            Case ViewTypeEnum5.Scarti
                dv = _app.CreateDashboardView(objectSpace, "IntScartiFiltro_DashBoard", True)

            Case ViewTypeEnum5.MatScar
                dv = _app.CreateDashboardView(objectSpace, "IntMatScarFiltro_DashBoard", True)
            Case ViewTypeEnum5.IntLotti
                dv = _app.CreateDashboardView(objectSpace, "IntLottiFiltro_DashBoard", True)
            Case ViewTypeEnum5.StatProd
                dv = _app.CreateDashboardView(objectSpace, "StatProdFiltro_DashBoard", True)
            Case ViewTypeEnum5.StatFermi
                dv = _app.CreateDashboardView(objectSpace, "StatFermiFiltro_DashBoard", True)
            Case ViewTypeEnum5.StatScarti
                dv = _app.CreateDashboardView(objectSpace, "StatScartiFiltro_DashBoard", True)

            Case ViewTypeEnum5.IntParamEstODL
                dv = _app.CreateDashboardView(objectSpace, "IntParamEstODLFiltro_DashBoard", True)
            Case ViewTypeEnum5.IntParamEstRis
                dv = _app.CreateDashboardView(objectSpace, "IntParamEstRisFiltro_DashBoard", True)
            Case ViewTypeEnum5.IntPresenze
                dv = _app.CreateDashboardView(objectSpace, "IntPresenzeFiltro_DashBoard", True)
            Case ViewTypeEnum5.IntOreDip
                dv = _app.CreateDashboardView(objectSpace, "IntOreDipFiltro_DashBoard", True)

            Case ViewTypeEnum5.IntStatoImpDich
                dv = _app.CreateDashboardView(objectSpace, "IntStatoImpDichFiltro_DashBoard", True)
            Case ViewTypeEnum5.EventiDiProdConf
                dv = _app.CreateDashboardView(objectSpace, "IntEventiDiProdConfFiltro_DashBoard", True)


        End Select
        Return dv
    End Function

    ''' <summary>
    ''' Creates the dashboard inside a new application window instead of going through
    ''' ShowViewStrategy. It can optionally parent that window under a caller's window through Win32
    ''' SetParent, and it returns the form's native handle as an Int32.
    ''' </summary>
    Public Function OpenXafViewWithHandle(codAzienda As Integer, viewType As ViewTypeEnum5, Optional doSetParent As Boolean = False, Optional handleParent As Integer = 0) As Integer Implements IMESExternalOpener5.OpenXafViewWithHandle
        If (Me._app Is Nothing) Then
            Throw New NullReferenceException("MES not inizialized.")
        End If

        Dim objectSpace As IObjectSpace = _app.CreateObjectSpace()


        ' Set the view instance.
        Dim dv As DashboardView = Nothing

        GlobalSettingsHelper.Instance.AziendaCorrente = codAzienda


        ' Passes an empty controller list and True as the isMain argument.
        Dim iwin As DevExpress.ExpressApp.Win.WinWindow = _app.CreateWindow(TemplateContext.ApplicationWindow, New List(Of Controller)(), True)

        dv = CreateDashboard(objectSpace, viewType)

        iwin.SetView(dv)
        ' Controls are created explicitly, because the window is never shown by the application
        ' here.
        dv.CreateControls()

        ' Reading Form.Handle creates the native window if it does not exist yet.
        Dim currentHandle = iwin.Form.Handle

        If doSetParent Then
            ' The parent handle arrives as Integer and is widened to IntPtr for SetParent.
            Dim paretHandle As New IntPtr(handleParent)
            'windows form procedure
            NativeMethods.SetParent(currentHandle, paretHandle)
        End If

        Return currentHandle.ToInt32

    End Function



    ''' <summary>
    ''' Runs on every template creation and applies the skin at most once per context name, until
    ''' InitXafApplication replaces FSkinAssigned.
    ''' </summary>
    Private Sub app_CreateCustomTemplate(ByVal sender As [Object], ByVal e As CreateCustomTemplateEventArgs)

        Dim context As String = CType(e.Context, String)

        Dim isSkinAssigned As Boolean

        ' The entry for this context name in FSkinAssigned decides whether the skin is applied
        ' below.
        isSkinAssigned = CBool(FSkinAssigned(context))

        If IsFirstLoad Then
            IsFirstLoad = False
            Dim options As Model.IModelNode = e.Application.Model.GetNode("Options")
            ' Read from the model's Options node only once; an empty value falls back to the fixed
            ' skin name below.
            Skin = options.GetValue(Of String)("Skin")

            If String.IsNullOrEmpty(Skin) Then
                Skin = "SkinSolraDex Blu"
            End If
        End If

        If Not isSkinAssigned Then
            ' EnableFormSkins lets form borders take the skin, and SetSkinStyle on the default
            ' look and feel applies it to controls that use that default.
            SkinManager.EnableFormSkins()
            UserLookAndFeel.Default.SetSkinStyle(Skin)

            Dim options As Model.IModelNode = e.Application.Model.GetNode("Options")
            ' Writes the effective name back into the model, so a fallback name replaces an empty
            ' model value.
            options.SetValue(Of String)("Skin", Skin)
            FSkinAssigned(context) = True
        End If

    End Sub


#Region "Codice condiviso con WPFHome"

    '' 08/06/2023 AGGIUNTA SECURE STRING NELLA SERIALIZZAZIONE E DESERIZZAZIONE DELLA PASSWORD

    Private Const SPECIAL_CHARS As String = "ô§Wædá"

    Private Shared Function DataFromat_Ext(ByVal str As String) As String
        Dim p As New Alyante.PasswordStorage()
        Return p.XORDecrypt(str)
    End Function

    ''' <summary>
    ''' Empty, Nothing or whitespace input returns an empty string. Otherwise the text is
    ''' Base64-decoded, and if the result starts with the SPECIAL_CHARS marker, the whole decoded
    ''' text, marker included, goes to PasswordStorage.XORDecrypt.
    ''' </summary>
    Public Shared Function DataFormat(ByVal strTesto As String) As String

        If String.IsNullOrEmpty(strTesto) Or String.IsNullOrWhiteSpace(strTesto) Then
            Return String.Empty
        End If

        'Prima di criptare con XOR viene convertito in Base64, per cui accetta 
        Dim strBase64 = DecodeBase64(strTesto)
        ' Text that is not valid Base64 comes back unchanged from DecodeBase64, so it takes this
        ' branch only if it literally starts with the marker.
        If strBase64.StartsWith(SPECIAL_CHARS) Then
            'non serve ulteriore posso semplicemente ritornare la password
            Return DataFromat_Ext(strBase64)
        End If

        ' decodifica della password con l'algoritmo precedente
        Dim intDelta As Integer
        Dim intChar As Integer
        Dim intTempAsc As Integer
        Dim intTempChar As Integer
        Dim TesAsc As String
        Dim StrEncrypt As String = ""
        Dim Chiave As Integer = 5

        intDelta = Chiave
        For intChar = 1 To Len(strTesto)
            TesAsc = Mid(strTesto, intChar, 1)
            intTempAsc = Asc(TesAsc)
            intTempChar = (intDelta + intTempAsc) Mod 256
            If intTempAsc + intDelta < 256 Then
                StrEncrypt = StrEncrypt & Chr(intTempAsc - intDelta)
            Else
                StrEncrypt = StrEncrypt & Chr(256 - intDelta + intTempChar)
            End If
        Next
        DataFormat = StrEncrypt

        Return strTesto


    End Function

    ''' <summary>
    ''' Invalid Base64 is caught and the input is returned unchanged. Valid input is decoded as
    ''' UTF-8 with NUL characters trimmed from both ends; for example, "QUJD" gives the bytes 65,
    ''' 66, 67 and so the text "ABC".
    ''' </summary>
    Private Shared Function DecodeBase64(ByVal value As String) As String

        Try
            Dim ret = Convert.FromBase64String(value)
            Dim rstr = System.Text.UnicodeEncoding.UTF8.GetString(ret, 0, ret.Length)
            rstr = rstr.Trim(Chr(0))

            Return rstr
        Catch ex As Exception
            Return value
        End Try
    End Function


#End Region

End Class
