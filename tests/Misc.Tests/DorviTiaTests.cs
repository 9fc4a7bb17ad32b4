using System;
using System.IO;
using System.Linq;
using DorviTia;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// 043_DorviTia, the COM CRM client, against a fake EasyCRM web API on 127.0.0.1. The address
    /// comes from DorviTia.dll.config, written here before the library first reads it.
    /// </summary>
    [Collection("EasyLink handler factory")]
    public class DorviTiaTests
    {
        private static readonly FakeHttpServer Server = StartServer();

        private static FakeHttpServer StartServer()
        {
            var server = new FakeHttpServer();
            File.WriteAllText(typeof(Globals).Assembly.Location + ".config",
                "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><appSettings>" +
                $"<add key=\"WebServiceAddress\" value=\"{server.BaseAddress}\" /></appSettings></configuration>");
            return server;
        }

        public DorviTiaTests()
        {
            Server.Take();
            Server.Handler = r => new FakeHttpServer.Reply(200, "{}");
        }

        private static string Page(int first, int count) =>
            new JArray(Enumerable.Range(first, count).Select(i => new JObject
            {
                ["id"] = i, ["code"] = "C" + i, ["companyName"] = "N" + i, ["vatId"] = "V" + i,
                ["lastModifiedDate"] = "2021-05-06T07:08:09", ["userAccount"] = "u" + i, ["name"] = "n" + i,
                ["surname"] = "s" + i, ["createdDate"] = "2020-01-01T00:00:00",
            })).ToString();

        [Fact]
        public void ConnectByApiKey_checks_the_key_and_returns_it()
        {
            var response = new Inizialize().ConnectByApiKey("key-9");

            Assert.Equal(0, response.Status);
            Assert.Equal("key-9", response.Data);
            var request = Server.Take().Single();
            Assert.Equal("/api/latest/Auth/Me", request.PathAndQuery);
            Assert.Equal("key-9", request.Headers["Crm-ApiKey"]);
            Assert.Equal("TSEnterprise", request.Headers["Crm-ApplicationName"]);
        }

        [Fact]
        public void ConnectByApiKey_reports_a_refused_key_as_status_1()
        {
            Server.Handler = r => new FakeHttpServer.Reply(401, "denied");

            var response = new Inizialize().ConnectByApiKey("bad");

            Assert.Equal(1, response.Status);
            Assert.Contains("401", response.Message);
            Assert.Null(response.Data);
        }

        [Fact]
        public void CreateCompany_and_UpdateCompany_send_the_wrapper_and_give_the_id()
        {
            Server.Handler = r => new FakeHttpServer.Reply(200, r.Method == "POST" ? "41" : "0");
            var people = new ListSalesPerson();
            people.Add("agent1");
            var company = new WebApiCompanyWrap { companyName = "ACME", vatId = "IT1", salesPersons = people.GetSalesPersonEnumerable() };

            var created = new Companies().CreateCompany("key", company);
            var updated = new Companies().UpdateCompany("key", new WebApiCompanyUpdateWrap { id = 41, companyName = "ACME2" });

            Assert.Equal(0, created.Status);
            Assert.Equal(41, created.Data);
            Assert.Equal(2, updated.Status);
            var r = Server.Take();
            Assert.Equal("POST /api/latest/Companies", r[0].Method + " " + r[0].PathAndQuery);
            var body = JObject.Parse(r[0].Body);
            Assert.Equal("ACME", (string)body["companyName"]);
            Assert.Equal("agent1", (string)body["salesPersons"][0]);
            Assert.Equal("PUT", r[1].Method);
            Assert.Equal("ACME2", (string)JObject.Parse(r[1].Body)["companyName"]);
        }

        [Fact]
        public void Find_Get_and_Delete_reach_the_company_actions()
        {
            Server.Handler = r =>
                r.PathAndQuery.Contains("SearchIdsByExternalReference") ? new FakeHttpServer.Reply(200, "[7,8]") :
                r.Method == "DELETE" ? new FakeHttpServer.Reply(200, "true") :
                new FakeHttpServer.Reply(200, "{\"id\":7,\"companyName\":\"ACME\",\"city\":\"Rome\",\"taxIdentificationNumber\":\"T1\"}");
            var companies = new Companies();

            var found = companies.FindCompanyIdsByExternalReference("key", "EXT 1");
            var byId = companies.GetCompany("key", 7.9);
            var byRef = companies.GetCompanyByExternalReference("key", "EXT 1");
            Assert.True(companies.DeleteCompany("key", 7));
            Assert.True(companies.DeleteCompanyByExternalReference("key", "EXT 1"));

            Assert.Equal(0, found.Status);
            Assert.Equal(new long[] { 7, 8 }, found.Data.Cast<long>());
            Assert.Equal("Rome", byId.city);
            Assert.Equal("T1", byId.taxIdentificationNumber);
            Assert.Equal(7, byRef.id);
            Assert.Equal("ACME", byRef.companyName);
            var r = Server.Take();
            Assert.Equal("EXT 1", r[0].Query("externalReference"));
            Assert.Equal("/api/latest/Companies/Get/7", r[1].PathAndQuery);
            Assert.StartsWith("/api/latest/Companies/GetByExternalReference?", r[2].PathAndQuery);
            Assert.Equal("DELETE /api/latest/Companies/7?mode=0", r[3].Method + " " + r[3].PathAndQuery);
            Assert.StartsWith("/api/latest/Companies/DeleteByExternalReference?", r[4].PathAndQuery);
        }

        [Fact]
        public void FindCompanyIdsByExternalReference_reports_an_http_error_as_status_1()
        {
            Server.Handler = r => new FakeHttpServer.Reply(500, "boom");

            var found = new Companies().FindCompanyIdsByExternalReference("key", "X");

            Assert.Equal(1, found.Status);
            Assert.Contains("boom", found.Message);
        }

        [Fact]
        public void Company_lists_are_read_in_pages_of_20()
        {
            Server.Handler = r =>
            {
                var skip = r.Method == "POST" ? (int)JObject.Parse(r.Body)["Skip"] : int.Parse(r.Query("$skip"));
                return new FakeHttpServer.Reply(200, Page(skip, skip == 0 ? 20 : 5));
            };
            var companies = new Companies();

            var modified = companies.GetAllCompaniesModifiedSince("key", new DateTime(2021, 1, 1));
            var notMapped = companies.GetNotMappedCompanies("key");

            Assert.Equal(25, modified.countRows());
            Assert.Equal("N24", modified.GetValue(24).companyName);
            Assert.Equal(new DateTime(2021, 5, 6, 7, 8, 9), modified.GetValue(0).lastModifiedDate);
            Assert.Equal(25, notMapped.countRows());
            var r = Server.Take();
            Assert.Equal(4, r.Length);
            Assert.Equal(new[] { "0", "20" }, new[] { r[0].Query("$skip"), r[1].Query("$skip") });
            Assert.Equal("id,code,companyName,vatId,lastModifiedDate", r[0].Query("$select"));
            Assert.Equal("/api/latest/Companies/GetItemsNotMappedByExternalReference", r[2].PathAndQuery);
            Assert.True((bool)JObject.Parse(r[3].Body)["ExcludeDeletedItems"]);
        }

        [Fact]
        public void A_null_page_ends_the_user_and_company_lists()
        {
            Server.Handler = r =>
            {
                var skip = r.Method == "POST" ? (int)JObject.Parse(r.Body)["Skip"] : int.Parse(r.Query("$skip"));
                return new FakeHttpServer.Reply(200, skip == 0 ? Page(0, 20) : "");
            };

            var users = new Users().GetAllUser("key");
            var companies = new Companies();

            Assert.Equal(0, users.Status);
            Assert.Equal(20, users.Data.countRows());
            Assert.Equal(20, companies.GetAllCompaniesModifiedSince("key", new DateTime(2021, 1, 1)).countRows());
            Assert.Equal(20, companies.GetNotMappedCompanies("key").countRows());
        }

        [Fact]
        public void GetAllUser_reads_every_page_and_fails_whole_on_an_error()
        {
            Server.Handler = r =>
            {
                var skip = int.Parse(r.Query("$skip"));
                return new FakeHttpServer.Reply(200, Page(skip, skip < 40 ? 20 : 0));
            };

            var users = new Users().GetAllUser("key");

            Assert.Equal(0, users.Status);
            Assert.Equal(40, users.Data.countRows());
            Assert.Equal("u39", users.Data.GetValue(39).userAccount);
            Assert.Equal(39, users.Data.GetValue(39).id);
            Assert.Equal(3, Server.Take().Length);

            Server.Handler = r => int.Parse(r.Query("$skip")) == 0 ? new FakeHttpServer.Reply(200, Page(0, 20)) : new FakeHttpServer.Reply(503, "down");
            var failed = new Users().GetAllUser("key");
            Assert.Equal(1, failed.Status);
            Assert.Null(failed.Data);
        }
    }
}
