using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Web.Tests
{
    /// <summary>Token endpoint, bearer and Basic authentication, WFO tokens and the admin routes.</summary>
    public class AuthenticationTests : IClassFixture<HostFixture>
    {
        private readonly SolnoVioHost _host;

        public AuthenticationTests(HostFixture fixture)
        {
            _host = fixture.Host;
        }

        private HttpResponseMessage Token(string user, string password)
        {
            return _host.Send(HttpMethod.Post, "/auth/token", null, null, null, "grant_type", "password", "username", user, "password", password);
        }

        [Fact]
        public void Token_of_a_local_user_opens_the_api_as_bearer_header_or_query_parameter()
        {
            var token = Token("webapiadmin", "webapiadmin");
            Assert.Equal(HttpStatusCode.OK, token.StatusCode);
            var json = JObject.Parse(token.Text());
            Assert.Equal("bearer", (string)json["token_type"]);
            var accessToken = (string)json["access_token"];

            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/auth/users/1", bearer: accessToken).StatusCode);
            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/auth/users/1?access_token=" + Uri.EscapeDataString(accessToken)).StatusCode);
            Assert.Equal(HttpStatusCode.Unauthorized, _host.Send(HttpMethod.Get, "/api/auth/users/1", bearer: accessToken.Substring(1) + "A").StatusCode);
        }

        [Fact]
        public void Refresh_token_gives_a_new_access_token_once()
        {
            var refresh = (string)JObject.Parse(Token("webapiadmin", "webapiadmin").Text())["refresh_token"];

            var renewed = _host.Send(HttpMethod.Post, "/auth/token", null, null, null, "grant_type", "refresh_token", "refresh_token", refresh);
            Assert.Equal(HttpStatusCode.OK, renewed.StatusCode);
            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/auth/users/1", bearer: (string)JObject.Parse(renewed.Text())["access_token"]).StatusCode);

            var again = _host.Send(HttpMethod.Post, "/auth/token", null, null, null, "grant_type", "refresh_token", "refresh_token", refresh);
            Assert.Equal(HttpStatusCode.BadRequest, again.StatusCode);
        }

        [Fact]
        public void Wrong_password_or_empty_user_name_gets_invalid_grant()
        {
            foreach (var response in new[] { Token("webapiadmin", "wrong"), Token("", "webapiadmin") })
            {
                Assert.Equal(HttpStatusCode.BadRequest, response.StatusCode);
                var error = JObject.Parse(response.Text());
                Assert.Equal("invalid_grant", (string)error["error"]);
                Assert.Equal("The user name or password is incorrect.", (string)error["error_description"]);
            }
        }

        [Fact]
        public void Basic_credentials_authenticate_and_missing_ones_are_challenged()
        {
            var ok = _host.AsAdmin(HttpMethod.Get, "/api/nancy/authenticated");
            Assert.Equal(HttpStatusCode.OK, ok.StatusCode);
            Assert.Equal("Hello webapiadmin ! You are in authenticated path", ok.Text());

            var anonymous = _host.Send(HttpMethod.Get, "/api/auth/users");
            Assert.Equal(HttpStatusCode.Unauthorized, anonymous.StatusCode);
            Assert.Contains(anonymous.Headers.WwwAuthenticate, h => h.Scheme == "Basic");

            Assert.Equal(HttpStatusCode.Unauthorized, _host.Send(HttpMethod.Get, "/api/auth/users", "webapiadmin", "wrong").StatusCode);
        }

        [Fact]
        public void A_user_without_the_admin_scope_is_forbidden_on_the_auth_routes()
        {
            var name = "plain" + Guid.NewGuid().ToString("n").Substring(0, 8);
            Assert.Equal(HttpStatusCode.Created, _host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"" + name + "\",\"password_hash\":\"pw\"}").StatusCode);

            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Get, "/api/nancy/authenticated", name, "pw").StatusCode);
            Assert.Equal(HttpStatusCode.Forbidden, _host.Send(HttpMethod.Get, "/api/auth/users", name, "pw").StatusCode);
            Assert.Equal(HttpStatusCode.Forbidden, _host.Send(HttpMethod.Get, "/api/nancy/admin/getconfig", name, "pw").StatusCode);
        }

        [Fact]
        public void Wfo_tokens_are_registered_read_listed_and_deleted()
        {
            var token = Guid.NewGuid().ToString();
            var path = "/wfo/auth/" + token;

            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Put, path, null, null, null, "idSottoscrizione", "42", "connectionstring", "Server=wfo").StatusCode);
            var read = JObject.Parse(_host.Send(HttpMethod.Get, path).Text());
            Assert.Equal("42", (string)read["idSottoscrizione"]);
            Assert.Equal("Server=wfo", (string)read["connectionstring"]);
            Assert.Contains(JArray.Parse(_host.Send(HttpMethod.Get, "/wfo/auth/all").Text()), t => (string)t["token"] == token);

            var again = _host.Send(HttpMethod.Put, path, null, null, null, "idSottoscrizione", "42", "connectionstring", "x");
            Assert.Equal(HttpStatusCode.BadRequest, again.StatusCode);
            Assert.Contains("already found", again.Text());

            Assert.Equal(HttpStatusCode.OK, _host.Send(HttpMethod.Delete, path).StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, _host.Send(HttpMethod.Get, path).StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, _host.Send(HttpMethod.Delete, path).StatusCode);
        }

        [Fact]
        public void Admin_reads_and_saves_the_configuration()
        {
            var config = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/nancy/admin/getconfig").Text());
            Assert.True((bool)config["authO2Enabled"]);

            config["CorsDomains"] = "http://client.example";
            var saved = _host.AsAdmin(HttpMethod.Post, "/api/nancy/admin/setconfig", "config", config.ToString(), "crypted", "false");

            Assert.Equal(HttpStatusCode.OK, saved.StatusCode);
            Assert.Equal("http://client.example", (string)JObject.Parse(saved.Text())["CorsDomains"]);
            var file = JObject.Parse(File.ReadAllText(Path.Combine(_host.Folder, "SolnoVio.ini.test")));
            Assert.Equal("http://client.example", (string)file["CorsDomains"]);
        }
    }
}
