using System;
using System.Data.SqlClient;
using System.Linq;
using System.Security.Authentication;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Permissions;
using SolraDex.AlyCE.Extension.MetaData;
using SolraDex.AlyCE.Services;
using Xunit;

namespace Kernel.Tests
{
    /// <summary>
    /// Sessions, licence and plug-in registry through SessionProviderManager, with the SQL Server
    /// provider answered in memory (FakeDb.cs) and the connection settings of App.config.
    /// </summary>
    [Collection("Session")]
    public class SessionTests : IDisposable
    {
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };
        private static readonly object[] ExtensionColumns =
        {
            "Id:Guid", "ExtendedInterfaceFullName", "TargetType", "AssemblyName", "FullClassName", "ExtensibleKnownInterfaceId:Guid",
            "Priority:Int16", "IsRemoved:Boolean", "EkiId:Guid", "ObjectTypeId:Int32", "InterfaceFullName", "TargetGroupCode"
        };

        public SessionTests()
        {
            FakeDatabase.Install();
            FakeDatabase.Reset();
        }

        public void Dispose()
        {
            SessionProviderManager.Current.DestroyCurrentSession();
        }

        private static ISession OpenSession(string userName, string companyCode)
        {
            var account = new UserAccount { UserName = userName, Password = "secret" };
            var configuration = new UserConfiguration { CompanyCode = companyCode, WorkingDate = DateTime.Today };
            ((IUserConfiguration)configuration).ConnectionStringName = "AlyanteTest";
            return SessionProviderManager.Current.CreateSession(account, configuration);
        }

        private static object[] ExtensionRow(Type extension, string extendedInterface)
        {
            return new object[]
            {
                Guid.NewGuid(), extendedInterface, typeof(ISession).ToString(), extension.Assembly.GetName().Name, extension.FullName,
                Guid.NewGuid(), (short)5, false, Guid.NewGuid(), 0, typeof(IAppConfigInfo).FullName, "Session"
            };
        }

        [Fact]
        public void OpenSession_FromConnectionSetting_LoadsUserAndSessionData()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "en" });

            var session = OpenSession("mario", "1");

            Assert.Equal(SessionState.Connected, ((Session)session).State);
            Assert.Equal(12, session.UserAccount.UserId);
            Assert.True(session.UserAccount.IsAdmin);
            Assert.Equal("ADM", session.UserAccount.UserGroup.Code);
            Assert.Null(session.UserAccount.Password);
            Assert.Equal("en", session.UserConfiguration.Culture.Name);
            Assert.Equal("mario", FakeDatabase.Executed.Single(c => c.CommandText.Contains("FW07_APPUSER")).Parameter("userName"));

            // The connection comes from the ConnectionInfoCollection entry, with the kernel's defaults.
            var built = new SqlConnectionStringBuilder(((IWithConnectionString)session.ConnectionProvider).RealConnectionString);
            Assert.Equal("127.0.0.1", built.DataSource);
            Assert.Equal("ALYANTE", built.InitialCatalog);
            Assert.Equal("alyuser", built.UserID);
            Assert.True(built.MultipleActiveResultSets);
            Assert.Equal(7, built.ConnectTimeout);
            Assert.Equal(System.Data.ConnectionState.Closed, FakeDatabase.Connections.Single().State);

            // FrameworkServices hands out the same session and its data.
            Assert.Same(session, FrameworkServices.Session);
            Assert.Equal(1, FrameworkServices.SessionData.IdAziendaCorrente);
            Assert.Equal("mario", FrameworkServices.SessionData.UserAccount.UserName);
            FrameworkServices.SessionData.Storage.Set("k", 42);
            Assert.Equal(42, FrameworkServices.SessionData.Storage.Get("k"));

            SessionProviderManager.Current.DestroyCurrentSession();
            Assert.Null(FrameworkServices.Session);
        }

        [Fact]
        public void OpenSession_MultiDb_UsesTheGivenConnectionStringWithDefaults()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 0, null, null, null, null });
            var configuration = new UserConfiguration { CompanyCode = "x", IsMultiDb = true };
            ((IUserConfiguration)configuration).ConnectionString = "Data Source=127.0.0.1;Initial Catalog=DITTA2;Application Name=.Net SqlClient Data Provider";

            var session = SessionProviderManager.Current.CreateSession(new UserAccount { UserName = "luca" }, configuration);

            var built = new SqlConnectionStringBuilder(((IWithConnectionString)session.ConnectionProvider).RealConnectionString);
            Assert.Equal("DITTA2", built.InitialCatalog);
            Assert.Equal("StartupWEBAPI_luca", built.ApplicationName);
            Assert.Equal(90, built.ConnectTimeout);
            Assert.Equal(ApplicationGroup.Empty, session.UserAccount.UserGroup);
        }

        [Fact]
        public void SessionProvider_CreateSession_SavesTheSessionAsCurrentUnlessAskedNotTo()
        {
            var provider = new DefaultSessionProvider();

            var saved = provider.CreateSession(new UserAccount { UserName = "mario" }, new UserConfiguration { CompanyCode = "1" });
            Assert.Same(saved, ServerSession.Current);

            var unsaved = provider.CreateSession(new UserAccount { UserName = "anna" }, new UserConfiguration { CompanyCode = "1" }, false);
            Assert.NotSame(unsaved, ServerSession.Current);
            Assert.Same(saved, ServerSession.Current);
        }

        [Fact]
        public void OpenSession_UnknownUser_IsRefused()
        {
            Assert.Throws<AuthenticationException>(() => OpenSession("nobody", "1"));
            Assert.NotEqual(SessionState.Connected, ServerSession.Current.State);
        }

        [Fact]
        public void CheckPermission_DeniedAction_AddsErrorToMessageBag()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 5, 0, null, null, null, null });
            var session = OpenSession("anna", "x");
            ((ICanRefreshPermissions)session).RefreshPermission("ctx", new DenyAddProvider());

            Assert.True(session.CheckPermission("ArticoloBiz", ActionWithPermissionEnum.Read));
            Assert.False(session.CheckPermission("ArticoloBiz", ActionWithPermissionEnum.Create));
            Assert.True(session.ContainsErrors);
            Assert.True(session.CheckPermission("OtherBiz", ActionWithPermissionEnum.Remove));
        }

        [Fact]
        public void CheckLicense_MissingLicence_IsRefused()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            OpenSession("mario", "x");
            FakeDatabase.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 1, "01234567897", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            Assert.Null(LicenseChecker.CheckLicense(LicenseChecker.AlyanteEnterpriseCodeLicense));

            // The enterprise code is looked up first, then its start code.
            var codes = FakeDatabase.Executed.Where(c => c.CommandText.Contains("FW63_LICENZE")).Select(c => c.Parameter("pCodLicenza")).ToArray();
            Assert.Equal(new object[] { 5070L, 5068L }, codes);
        }

        [Fact]
        public void CheckLicense_WrongNumberAndKey_IsNotValid()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            OpenSession("mario", "x");
            FakeDatabase.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "11111111", "2222222222222222", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567897", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var license = LicenseChecker.CheckLicense(4711);

            Assert.NotNull(license);
            Assert.Equal(4711, license.CodLicenza);
            Assert.False(license.IsValid);
        }

        [Fact]
        public void PluginRegistry_FindsSessionExtensionsFromTheGivenList()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            OpenSession("mario", "x");
            FakeDatabase.Answer("FW_ExtensionDetails", ExtensionColumns,
                ExtensionRow(typeof(TestPluginAppConfigInfo), typeof(IAppConfigInfo).ToString()),
                ExtensionRow(typeof(SessionStorageProbe), typeof(IAppConfigInfo).ToString()));

            var found = new ExtensionDescriptorProvider().FindSessionExtensions().ToList();

            Assert.Equal(new[] { typeof(TestPluginAppConfigInfo).FullName, typeof(SessionStorageProbe).FullName },
                found.Select(e => e.ActivationInfo.FullClassName));
            Assert.Equal("Kernel.Tests", found[0].ActivationInfo.AssemblyName);
            Assert.Equal((short)5, found[0].Priority);
            Assert.Equal("Session", found[0].ExtensibleKnownInterface.TargetGroupCode);
            var query = FakeDatabase.Executed.Single(c => c.CommandText.Contains("FW_ExtensionDetails"));
            Assert.Equal(typeof(ISession).ToString(), query.Parameter("TargetType"));
        }

        [Fact]
        public void PluginRegistry_RowForAnotherInterface_IsRejected()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            OpenSession("mario", "x");
            FakeDatabase.Answer("FW_ExtensionDetails", ExtensionColumns, ExtensionRow(typeof(TestPluginAppConfigInfo), "Other.IInterface"));

            Assert.Throws<InvalidOperationException>(() => new ExtensionDescriptorProvider().FindSessionExtensions());
        }

        [Fact]
        public void OpenSession_WithCompany_LoadsTheRegisteredSessionPlugins()
        {
            FakeDatabase.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            FakeDatabase.Answer("FW_ExtensionDetails", ExtensionColumns, ExtensionRow(typeof(TestPluginAppConfigInfo), typeof(IAppConfigInfo).ToString()));

            var session = OpenSession("mario", "1");

            var plugin = (TestPluginAppConfigInfo)session.ApplicationConfiguration.GetConfiguration(TestPluginAppConfigInfo.Id);
            Assert.NotNull(plugin);
            Assert.Equal("mario", plugin.UserAtInit);
        }

        private sealed class DenyAddProvider : IPermissionsProvider
        {
            public System.Collections.Generic.Dictionary<string, System.Collections.Generic.IEnumerable<IPermission>> ReadPermissionsByContext(string context)
            {
                return new System.Collections.Generic.Dictionary<string, System.Collections.Generic.IEnumerable<IPermission>>
                {
                    { "ArticoloBiz", new IPermission[] { new Permission(ActionWithPermissionEnum.Add, false) } }
                };
            }
        }

        private sealed class Permission : IPermission
        {
            public Permission(ActionWithPermissionEnum action, bool canExecute) { Action = action; CanExecute = canExecute; }
            public ActionWithPermissionEnum Action { get; private set; }
            public bool CanExecute { get; private set; }
        }
    }

    /// <summary>A session plug-in as a module would register it in FW_ExtensionDetails.</summary>
    public class TestPluginAppConfigInfo : AppConfigInfo
    {
        public const string Id = "TestPluginAppConfigInfo";
        public override string ConfigInfoId { get { return Id; } }
        public string UserAtInit { get; private set; }
        public override void Init() { UserAtInit = ServerSession.Current.UserAccount.UserName; }
    }

    public class SessionStorageProbe : AppConfigInfo
    {
        public override string ConfigInfoId { get { return "SessionStorageProbe"; } }
        public override void Init() { }
    }
}
