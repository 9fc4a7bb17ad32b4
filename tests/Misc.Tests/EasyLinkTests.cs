using System;
using System.Linq;
using System.Net.Http;
using System.Web;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.Contracts;
using SolraDex.EasyCRM.EasyLink.DataModels;
using SolraDex.EasyCRM.EasyLink.Implementors;
using SolraDex.EasyCRM.EasyLink.Utils;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// 166_SolraDexEasyCRMEasyLink against a fake EasyCRM web API on 127.0.0.1. Shares a collection
    /// with DorviTiaTests: both set the process-wide HttpUtils.HttpClientHandlerFactory.
    /// </summary>
    [Collection("EasyLink handler factory")]
    public class EasyLinkTests : IDisposable
    {
        private readonly FakeHttpServer _server = new FakeHttpServer();

        public void Dispose() => _server.Dispose();

        private IWebApiClient Client() =>
            WebApi.DefaultClientFactory.ConnectByApiKey(_server.BaseAddress, "TSEnterprise", "v1", "key-1");

        [Fact]
        public void ConnectByCredentials_logs_in_and_sends_the_bearer_token_afterwards()
        {
            _server.Handler = r => r.PathAndQuery == "/api/v1/Auth/Login"
                ? new FakeHttpServer.Reply(200, "{\"access_token\":\"AT\",\"refresh_token\":\"RT\",\"token_type\":\"bearer\"}")
                : new FakeHttpServer.Reply(200, "{\"userName\":\"mrossi\"}");

            var client = WebApi.DefaultClientFactory.ConnectByCredentials(_server.BaseAddress, "TSEnterprise", "v1", "mrossi", "pw").Result;
            var me = client.Users.GetMe().Result;

            var requests = _server.Take();
            Assert.Equal("POST", requests[0].Method);
            var login = JObject.Parse(requests[0].Body);
            Assert.Equal("mrossi", (string)login["username"]);
            Assert.Equal("password", (string)login["grant_type"]);
            Assert.Equal("TSEnterprise", requests[0].Headers["Crm-ApplicationName"]);
            Assert.Equal("/api/v1/Auth/Me", requests[1].PathAndQuery);
            Assert.Equal("Bearer AT", requests[1].Headers["Authorization"]);
            Assert.Equal("mrossi", (string)me["userName"]);
            Assert.Equal("RT", client.RefreshToken);
        }

        [Fact]
        public void ConnectByApiKey_with_check_sends_the_key_and_fails_on_a_refused_key()
        {
            var client = WebApi.DefaultClientFactory.ConnectByApiKey(_server.BaseAddress, "TSEnterprise", "v1", "key-1", true).Result;
            var request = _server.Take().Single();
            Assert.Equal("key-1", request.Headers["Crm-ApiKey"]);
            Assert.Equal("Csv", request.Headers["Crm-EmailStyle"]);
            Assert.Equal("key-1", client.AuthToken);

            _server.Handler = r => new FakeHttpServer.Reply(401, "bad key");
            var ex = Assert.Throws<AggregateException>(() => WebApi.DefaultClientFactory.ConnectByApiKey(_server.BaseAddress, "TSEnterprise", "v1", "wrong", true).Wait());
            var http = Assert.IsType<HttpException>(ex.InnerException);
            Assert.Equal(401, http.GetHttpCode());
            Assert.Contains("bad key", http.Message);
        }

        [Fact]
        public void Create_Get_Update_Delete_use_the_controller_verbs()
        {
            _server.Handler = r => new FakeHttpServer.Reply(200, r.Method == "GET" ? "{\"id\":5,\"companyName\":\"ACME\"}" : r.Method == "DELETE" ? "true" : "5");
            var companies = Client().Companies;

            Assert.Equal(5, companies.Create(new JObject { ["companyName"] = "ACME" }).Result);
            Assert.Equal("ACME", (string)companies.Get(5).Result["companyName"]);
            Assert.Equal(5, companies.Update(new JObject { ["id"] = 5 }).Result);
            Assert.True(companies.Delete(5, DeleteMode.Unspecified).Result);

            var r = _server.Take();
            Assert.Equal(new[] { "POST /api/v1/Companies", "GET /api/v1/Companies/Get/5", "PUT /api/v1/Companies", "DELETE /api/v1/Companies/5?mode=" + (int)DeleteMode.Unspecified },
                r.Select(x => x.Method + " " + x.PathAndQuery));
            Assert.Equal("ACME", (string)JObject.Parse(r[0].Body)["companyName"]);
        }

        [Fact]
        public void Searches_escape_their_values_and_page()
        {
            _server.Handler = r => new FakeHttpServer.Reply(200, r.Method == "POST" ? "[{\"id\":1}]" : "[3,2]");
            var client = Client();

            Assert.Equal(new long[] { 3, 2 }, client.Companies.FindIdsByExternalReference("A&B=C d").Result);
            client.Companies.FindIdsByVat("O'1", 20, 10).Wait();
            client.Companies.GetAllItemsModifiedSince(new DateTime(2020, 1, 2, 3, 4, 5), 40, 20, "id", "code").Wait();
            Assert.Single(client.Companies.GetNotMappedItems(null, true, 0, 20, "id", "code").Result);

            var r = _server.Take();
            Assert.Equal("A&B=C d", r[0].Query("externalReference"));
            Assert.Equal("True", r[0].Query("excludeDeletedItems"));
            Assert.Equal("vatId eq 'O''1'", r[1].Query("$filter"));
            Assert.Equal("10", r[1].Query("$top"));
            Assert.Equal("20", r[1].Query("$skip"));
            Assert.StartsWith("/api/v1/Companies/Search?", r[2].PathAndQuery);
            Assert.Equal("lastModifiedDate ge 2020-01-02T03:04:05Z", r[2].Query("$filter"));
            Assert.Equal("id,code", r[2].Query("$select"));
            Assert.Equal("/api/v1/Companies/GetItemsNotMappedByExternalReference", r[3].PathAndQuery);
            var body = JObject.Parse(r[3].Body);
            Assert.Equal(20, (int)body["Top"]);
            Assert.Equal("id,code", (string)body["Fields"]);
        }

        [Fact]
        public void A_plus_or_an_ampersand_in_a_searched_value_reaches_the_filter()
        {
            _server.Handler = r => new FakeHttpServer.Reply(200, "[]");
            var client = Client();

            client.Companies.FindIdsByPhone("+39 02 1234").Wait();
            client.Contacts.FindIdsByEmail("a+b&c@x.it").Wait();

            var r = _server.Take();
            Assert.Equal("phones eq '+39 02 1234'", r[0].Query("$filter"));
            Assert.Equal("emails eq 'a+b&c@x.it'", r[1].Query("$filter"));
        }

        [Fact]
        public void Users_and_lists_reach_their_actions()
        {
            _server.Handler = r => new FakeHttpServer.Reply(200, r.PathAndQuery.Contains("Search") ? "[]" : r.PathAndQuery.Contains("Insert") ? "3" : "{}");
            var client = Client();

            client.Users.GetAllUsers(20, 20, "userAccount").Wait();
            client.Users.MapUser("ext", "crm").Wait();
            client.Users.GetUser(9).Wait();
            Assert.Equal(3, client.Lists.InsertCompaniesIntoListByListId(4, new JObject()).Result);
            client.Companies.Map("C-1", 8).Wait();

            var r = _server.Take();
            Assert.Equal("id gt 0", r[0].Query("$filter"));
            Assert.Equal("userAccount", r[0].Query("$select"));
            Assert.Equal("/api/v1/Accounts/MapExternalUser?externalUsername=ext&internalUsername=crm", r[1].PathAndQuery);
            Assert.Equal("/api/v1/Accounts/Get/9", r[2].PathAndQuery);
            Assert.Equal("POST", r[3].Method);
            Assert.StartsWith("/api/v1/List/InsertCompanies/", r[3].PathAndQuery);
            Assert.Equal("/api/v1/Companies/MapByExternalReference?externalReference=C-1&internalItemId=8", r[4].PathAndQuery);
        }

        [Fact]
        public void A_429_is_retried_and_a_301_is_followed_with_the_same_verb_and_body()
        {
            int calls = 0;
            _server.Handler = r =>
            {
                calls++;
                if (calls == 1) return new FakeHttpServer.Reply(429, "") { Headers = { ["Retry-After"] = "0" } };
                if (calls == 2) return new FakeHttpServer.Reply(301, "") { Headers = { ["Location"] = _server.BaseAddress + "api/v1/Moved" } };
                return new FakeHttpServer.Reply(200, "7");
            };

            Assert.Equal(7, Client().Companies.Create(new JObject { ["a"] = 1 }).Result);

            var r = _server.Take();
            Assert.Equal(3, r.Length);
            Assert.All(r, x => Assert.Equal("POST", x.Method));
            Assert.Equal("/api/v1/Moved", r[2].PathAndQuery);
            Assert.Equal(1, (int)JObject.Parse(r[2].Body)["a"]);
        }

        [Fact]
        public void A_redirect_to_the_same_place_or_an_auto_redirecting_handler_is_refused()
        {
            _server.Handler = r => new FakeHttpServer.Reply(308, "") { Headers = { ["Location"] = _server.BaseAddress + "api/v1/Companies/Get/1" } };
            var ex = Assert.Throws<AggregateException>(() => Client().Companies.Get(1).Wait());
            Assert.IsType<InvalidOperationException>(ex.InnerException);

            var old = HttpUtils.HttpClientHandlerFactory;
            try
            {
                HttpUtils.HttpClientHandlerFactory = () => new HttpClientHandler { AllowAutoRedirect = true };
                Assert.Throws<InvalidOperationException>(() => HttpUtils.GetNewHttpClient());
            }
            finally
            {
                HttpUtils.HttpClientHandlerFactory = old;
            }
        }
    }
}
