using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Web;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Config;
using Ox.Framework.Sys.Utils;
using Ox.ProxyApplicationServices;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using Xunit;

namespace Ox.Tests
{
    /// <summary>
    /// The web services on this machine: an HttpListener on 127.0.0.1 that answers each posted
    /// method with the XML set for it, and keeps the last request.
    /// </summary>
    public sealed class FakeWebServices : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Thread thread;
        public readonly Dictionary<string, string> Replies = new Dictionary<string, string>();
        public string LastPath;
        public NameValueCollection LastForm;
        public int Posts;

        public FakeWebServices()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            Prefix = "http://127.0.0.1:" + port + "/";
            listener.Prefixes.Add(Prefix);
            listener.Start();
            thread = new Thread(Serve) { IsBackground = true };
            thread.Start();
            TestSettings.AppSettings["PelmeZa.Context"] = "URL=" + Prefix;
            TestSettings.Install();
        }

        public string Prefix { get; private set; }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                string reply = "<html/>";
                if (context.Request.HttpMethod == "POST")
                {
                    string body;
                    using (StreamReader reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                        body = reader.ReadToEnd();
                    NameValueCollection form = HttpUtility.ParseQueryString(body, Encoding.UTF8);
                    LastPath = context.Request.Url.AbsolutePath;
                    LastForm = form;
                    Posts++;
                    string method = form["Method"];
                    if (!Replies.TryGetValue(method ?? string.Empty, out reply))
                        reply = Result(500, "Unknown method " + method, null);
                }
                byte[] bytes = Encoding.UTF8.GetBytes(reply);
                context.Response.ContentType = "text/xml";
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        /// <summary>The XML of a result of the service.</summary>
        public static string Result(int status, string details, string dataXml)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><ResultService><StatusCode>" + status + "</StatusCode>"
                + (details == null ? "" : "<ErrorDetails>" + details + "</ErrorDetails>")
                + (dataXml ?? "") + "</ResultService>";
        }

        /// <summary>Signs in with the token; the service answers with the account data.</summary>
        public IWSIdentity SignIn()
        {
            Replies["TokenServices"] = Result(200, null, "<Data>12;My shop;1;fr;FR;false;true;shop@example.com;978</Data>");
            IDataResult<IWSIdentity> result = PelmeZaHelpers.Authentication("app-1", "token-1");
            Assert.False(result.IsError, result.ErrorDetails);
            return result.Data;
        }

        public void Dispose()
        {
            listener.Stop();
        }
    }

    /// <summary>The settings the tests give to the framework (app settings and sections).</summary>
    public sealed class TestSettings : IWrapperConfigManager
    {
        public static readonly Dictionary<string, string> AppSettings = new Dictionary<string, string>();
        public static readonly Dictionary<string, object> Sections = new Dictionary<string, object>();
        private static readonly TestSettings instance = new TestSettings();

        public static void Install()
        {
            ConfigurationUtils.InitConfigManager(instance);
        }

        public object GetApplicationSection(string sectionName)
        {
            object section;
            return Sections.TryGetValue(sectionName, out section) ? section : null;
        }

        public string GetAppSetting(string key)
        {
            string value;
            return AppSettings.TryGetValue(key, out value) ? value : null;
        }
    }

    [CollectionDefinition("WebServices")]
    public class WebServicesCollection : ICollectionFixture<FakeWebServices>
    {
    }

    [Collection("WebServices")]
    public class AuthenticationTests
    {
        private readonly FakeWebServices services;

        public AuthenticationTests(FakeWebServices services)
        {
            this.services = services;
        }

        [Fact]
        public void TokenIsSentAndTheAccountIsRead()
        {
            IWSIdentity identity = services.SignIn();
            Assert.Equal("/httpservices/TokenServices.aspx", services.LastPath);
            Assert.Equal("token-1", services.LastForm["Token"]);
            Assert.Equal("app-1", services.LastForm["AppId"]);
            Assert.Equal(12, identity.AccountId);
            Assert.Equal("My shop", identity.SiteName);
            Assert.True(identity.IsAdmin);
            Assert.Equal(978, identity.CurrencyCode);
            Assert.Equal(AuthenticationStatusCode.Authorized, identity.Status);
        }

        [Fact]
        public void RefusedTokenLeavesTheServicesClosed()
        {
            services.Replies["TokenServices"] = FakeWebServices.Result(StatusCodeHelperCodes.Unauthorized, "Invalid token", null);
            IDataResult<IWSIdentity> result = PelmeZaHelpers.Authentication("app-1", "bad");
            Assert.True(result.IsError);
            Assert.Equal(AuthenticationStatusCode.Unauthorized, result.Data.Status);
            Assert.Throws<PelmeZaAuthenticationNotCallException>(() => PelmeZaHelpers.NewServices<IOrderApplicationService>());
            services.SignIn();
        }
    }

    internal static class StatusCodeHelperCodes
    {
        public const int Unauthorized = Ox.Sys.Network.StatusCodeHelper.Unauthorized;
    }

    [Collection("WebServices")]
    public class OrderServiceTests
    {
        private readonly FakeWebServices services;

        public OrderServiceTests(FakeWebServices services)
        {
            this.services = services;
        }

        [Fact]
        public void OrderIsAskedByIdAndReadBack()
        {
            IWSIdentity identity = services.SignIn();
            services.Replies["OrderGet"] = FakeWebServices.Result(200, null, "<Data><OxID>42</OxID></Data>");
            IOrderIdEntity id = EntityFactories.OrderFactory.NewOrderIdEntity();
            id.OxId = 42;
            IDataResult<IOrderEntity> result = PelmeZaHelpers.NewServices<IOrderApplicationService>().OrderGet(identity, id);
            Assert.False(result.IsError, result.ErrorDetails);
            Assert.Equal("/httpservices/OrderServices.aspx", services.LastPath);
            Assert.Contains("<OxID>42</OxID>", services.LastForm["Data"]);
            Assert.Equal(42, result.Data.OxId);
        }
    }
}

namespace Ox.Tests
{
    using Ox.Sys.JalsaLio.Entity;

    /// <summary>A service contract called through its proxy, against the services on this machine: a call answered with a value, one with an entity.</summary>
    [Collection("WebServices")]
    public class ContractFamilyTests
    {
        private readonly FakeWebServices services;

        public ContractFamilyTests(FakeWebServices services)
        {
            this.services = services;
        }

        private static T S<T>() where T : Ox.Sys.JalsaLio.Entity.Services.IApplicationService
        {
            return PelmeZaHelpers.NewServices<T>();
        }

        private static T Id<T>(T entity, int id) where T : IValnetiaEntity
        {
            entity.OxId = id;
            return entity;
        }

        private static object[] Row(string family, Func<IWSIdentity, IResult> call, string method, string page, string data)
        {
            return new object[] { family, call, method, page, data };
        }

        public static IEnumerable<object[]> Families()
        {
            yield return Row("DiscountRule", i => S<IDiscountRuleApplicationService>().DiscountRuleDelete(i, Id(EntityFactories.DiscountRuleFactory.NewDiscountRuleIdEntity(), 3)), "DiscountRuleDelete", "DiscountRuleServices", "<Data>3</Data>");
            yield return Row("User", i => S<IUserApplicationService>().UserGet(i, Id(EntityFactories.UserFactory.NewUserIdEntity(), 23)), "UserGet", "UserServices", "<Data><OxID>23</OxID></Data>");
        }

        [Theory]
        [MemberData(nameof(Families))]
        public void AContractIsCalledThroughItsProxy(string family, Func<IWSIdentity, IResult> call, string method, string page, string data)
        {
            IWSIdentity identity = services.SignIn();
            services.Replies[method] = FakeWebServices.Result(200, null, data);
            IResult result = call(identity);

            Assert.False(result.IsError, family + ": " + result.ErrorDetails);
            Assert.Equal("/httpservices/" + page + ".aspx", services.LastPath);
            Assert.Equal(method, services.LastForm["Method"]);
            Assert.Equal("token-1", services.LastForm["Token"]);
            object value = result.GetType().GetProperty("Data").GetValue(result, null);
            if (data != null && data.StartsWith("<Data><OxID>"))
                Assert.Equal(int.Parse(data.Substring(12, data.IndexOf('<', 12) - 12)), ((IValnetiaEntity)value).OxId);
            else if (data != null)
                Assert.Equal(int.Parse(data.Substring(6, data.IndexOf('<', 6) - 6)), value);
        }
    }
}

namespace Ox.Tests
{
    using Ox.Sys.JalsaLio.Entity;

    /// <summary>How the proxy reports what goes wrong.</summary>
    [Collection("WebServices")]
    public class ProxyFaultTests
    {
        private readonly FakeWebServices services;

        public ProxyFaultTests(FakeWebServices services)
        {
            this.services = services;
        }

        private static IOrderIdEntity Order(int id)
        {
            IOrderIdEntity order = EntityFactories.OrderFactory.NewOrderIdEntity();
            order.OxId = id;
            return order;
        }

        [Fact]
        public void ServiceErrorComesBackAsAnErrorResult()
        {
            IWSIdentity identity = services.SignIn();
            services.Replies["OrderDelete"] = FakeWebServices.Result(StatusCodeHelper.QuotaReached, "Quota reached", null);
            IDataResult<int> result = PelmeZaHelpers.NewServices<IOrderApplicationService>().OrderDelete(identity, Order(1));
            Assert.True(result.IsError);
            Assert.Equal(StatusCodeHelper.QuotaReached, result.StatusCode);
            Assert.Equal("Quota reached", result.ErrorDetails);
        }

        [Fact]
        public void UnreadableAnswerGivesTheInternalErrorResult()
        {
            IWSIdentity identity = services.SignIn();
            services.Replies["OrderDelete"] = "Service down for maintenance";
            IDataResult<int> result = PelmeZaHelpers.NewServices<IOrderApplicationService>().OrderDelete(identity, Order(1));
            Assert.True(result.IsError);
            Assert.Equal("The answer of the web service could not be read.", result.ErrorDetails);
        }

        [Fact]
        public void InvalidEntityIsRefusedBeforeAnythingIsSent()
        {
            IWSIdentity identity = services.SignIn();
            int posts = services.Posts;
            IProductOptionLayoutEntity layout = EntityFactories.ProductOptionLayoutFactory.NewProductOptionLayoutEntity();
            layout.LayoutType = 9;
            IDataResult<int> result = PelmeZaHelpers.NewServices<IProductOptionLayoutApplicationService>().ProductOptionLayoutUpdate(identity, layout);
            Assert.True(result.IsError);
            Assert.Equal("The product option layout type is invalid (0, 2).", result.ErrorDetails);
            Assert.Equal(posts, services.Posts);
        }
    }
}
