using System;
using System.Net;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Web.Tests
{
    /// <summary>The /api/auth routes (users, claims, environments, identity) as the admin account calls them.</summary>
    public class AuthDataTests : IClassFixture<HostFixture>
    {
        private readonly SolnoVioHost _host;

        public AuthDataTests(HostFixture fixture)
        {
            _host = fixture.Host;
        }

        private static string Unique(string prefix)
        {
            return prefix + Guid.NewGuid().ToString("n").Substring(0, 8);
        }

        private JObject CreateUser(string name)
        {
            var created = _host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"" + name + "\",\"password_hash\":\"pw\"}");
            Assert.Equal(HttpStatusCode.Created, created.StatusCode);
            return JObject.Parse(created.Text());
        }

        [Fact]
        public void Users_are_created_read_updated_and_deleted()
        {
            var name = Unique("user");
            var user = CreateUser(name);
            var id = (int)user["id"];
            Assert.True(id > 1);

            var byId = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/users/" + id).Text());
            Assert.Equal(name, (string)byId["name"]);
            Assert.Contains(name, _host.AsAdmin(HttpMethod.Get, "/api/auth/users").Text());

            var renamed = name + "x";
            var updated = _host.AsAdmin(HttpMethod.Put, "/api/auth/users", "user_dto", "{\"id\":" + id + ",\"name\":\"" + renamed + "\"}");
            Assert.Equal(HttpStatusCode.OK, updated.StatusCode);
            var byName = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/users/" + renamed).Text());
            Assert.Equal(id, (int)byName["id"]);
            Assert.Equal("pw", (string)byName["password_hash"]);

            Assert.Equal(HttpStatusCode.OK, _host.AsAdmin(HttpMethod.Delete, "/api/auth/users/" + renamed).StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, _host.AsAdmin(HttpMethod.Get, "/api/auth/users/" + id).StatusCode);
        }

        [Fact]
        public void A_user_without_name_or_with_a_taken_name_is_refused_with_the_reason()
        {
            var empty = _host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"\",\"password_hash\":\"pw\"}");
            Assert.Equal(HttpStatusCode.BadRequest, empty.StatusCode);
            Assert.Contains("User <Name> cannot be null or empty!", empty.Text());

            var taken = _host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"webapiadmin\",\"password_hash\":\"pw\"}");
            Assert.Equal(HttpStatusCode.BadRequest, taken.StatusCode);
            Assert.Contains("User <webapiadmin> already exist with ID: 1", taken.Text());
        }

        [Fact]
        public void A_rename_to_a_taken_name_is_refused_and_changes_nothing()
        {
            var name = Unique("user");
            var id = (int)CreateUser(name)["id"];

            var response = _host.AsAdmin(HttpMethod.Put, "/api/auth/users", "user_dto", "{\"id\":" + id + ",\"name\":\"webapiadmin\"}");

            Assert.Equal(HttpStatusCode.BadRequest, response.StatusCode);
            Assert.Contains("already exist", response.Text());
            Assert.Equal(name, (string)JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/users/" + id).Text())["name"]);
        }

        [Fact]
        public void Claims_are_created_read_updated_and_deleted()
        {
            var type = Unique("demo:");
            var created = _host.AsAdmin(HttpMethod.Post, "/api/auth/claims", "claim_dto", "{\"type\":\"" + type + "\",\"default_value\":\"a\"}");
            Assert.Equal(HttpStatusCode.Created, created.StatusCode);
            var id = (int)JObject.Parse(created.Text())["id"];

            var updated = _host.AsAdmin(HttpMethod.Put, "/api/auth/claims", "claim_dto", "{\"id\":" + id + ",\"default_value\":\"b\"}");
            Assert.Equal(HttpStatusCode.OK, updated.StatusCode);
            var claim = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/claims/" + id).Text());
            Assert.Equal(type, (string)claim["type"]);
            Assert.Equal("b", (string)claim["default_value"]);

            var duplicate = _host.AsAdmin(HttpMethod.Post, "/api/auth/claims", "claim_dto", "{\"type\":\"" + type + "\"}");
            Assert.Equal(HttpStatusCode.BadRequest, duplicate.StatusCode);

            Assert.Equal(HttpStatusCode.OK, _host.AsAdmin(HttpMethod.Delete, "/api/auth/claims/" + id).StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, _host.AsAdmin(HttpMethod.Get, "/api/auth/claims/" + id).StatusCode);
        }

        [Fact]
        public void Environments_are_created_read_updated_and_deleted_but_environment_1_stays()
        {
            var scope = Unique("env");
            var created = _host.AsAdmin(HttpMethod.Post, "/api/auth/environments", "environment_dto",
                "{\"scope\":\"" + scope + "\",\"description\":\"Test\",\"isproduction\":true,\"connectionstring\":\"Server=db\"}");
            Assert.Equal(HttpStatusCode.Created, created.StatusCode);
            var id = (int)JObject.Parse(created.Text())["id"];
            Assert.True(id > 1);

            var updated = _host.AsAdmin(HttpMethod.Put, "/api/auth/environments", "environment_dto",
                "{\"id\":" + id + ",\"scope\":\"" + scope + "\",\"description\":\"Changed\"}");
            Assert.Equal(HttpStatusCode.OK, updated.StatusCode);
            var env = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/environments/" + scope).Text());
            Assert.Equal("Changed", (string)env["description"]);
            Assert.Equal("Server=db", (string)env["connectionstring"]);
            Assert.Contains(scope, _host.AsAdmin(HttpMethod.Get, "/api/auth/environments?ignoreuser=true").Text());

            Assert.Equal(HttpStatusCode.OK, _host.AsAdmin(HttpMethod.Delete, "/api/auth/environments/" + id).StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, _host.AsAdmin(HttpMethod.Get, "/api/auth/environments/" + id).StatusCode);

            var internalEnv = _host.AsAdmin(HttpMethod.Delete, "/api/auth/environments/1");
            Assert.Equal(HttpStatusCode.BadRequest, internalEnv.StatusCode);
            Assert.Contains("Is not possible to delete Environment with <ID> '1'!", internalEnv.Text());
        }

        [Fact]
        public void Identity_is_read_cloned_and_saved()
        {
            var target = (int)CreateUser(Unique("user"))["id"];

            Assert.Equal(HttpStatusCode.OK, _host.AsAdmin(HttpMethod.Post, "/api/auth/identity/clone", "source_id", "1", "target_id", target.ToString()).StatusCode);
            var identity = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/identity/" + target).Text());
            Assert.Equal(target, (int)identity["user_id"]);
            Assert.Contains(identity["claims"], c => (string)c["claim_type"] == "webapi:infrastructure:role" && (string)c["claim_value"] == "admin");

            // Save keeps only the role claim, now as "user".
            var dto = new JObject
            {
                ["user_id"] = target,
                ["timestamp"] = identity["timestamp"],
                ["claims"] = new JArray(new JObject { ["env_id"] = 0, ["claim_id"] = 5, ["claim_value"] = "user" })
            };
            Assert.Equal(HttpStatusCode.OK, _host.AsAdmin(HttpMethod.Put, "/api/auth/identity/" + target, "identity_dto", dto.ToString()).StatusCode);
            var saved = JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/identity/" + target).Text());
            var claim = Assert.Single(saved["claims"]);
            Assert.Equal("user", (string)claim["claim_value"]);
            Assert.True((bool)claim["from_default"]);
        }

        [Fact]
        public void Identity_clone_onto_itself_or_save_of_stale_data_is_refused()
        {
            var self = _host.AsAdmin(HttpMethod.Post, "/api/auth/identity/clone", "source_id", "1", "target_id", "1");
            Assert.Equal(HttpStatusCode.BadRequest, self.StatusCode);
            Assert.Contains("Source User ID can't equal Tagher User ID !", self.Text());

            var missing = _host.AsAdmin(HttpMethod.Post, "/api/auth/identity/clone", "target_id", "1");
            Assert.Equal(HttpStatusCode.BadRequest, missing.StatusCode);
            Assert.Contains("Source User ID", missing.Text());

            var stale = new JObject { ["user_id"] = 1, ["timestamp"] = "2000-01-01T00:00:00Z", ["claims"] = new JArray() };
            var response = _host.AsAdmin(HttpMethod.Put, "/api/auth/identity/1", "identity_dto", stale.ToString());
            Assert.Equal(HttpStatusCode.BadRequest, response.StatusCode);
            Assert.Contains("User data is changed !", response.Text());
            Assert.NotEmpty(JObject.Parse(_host.AsAdmin(HttpMethod.Get, "/api/auth/identity/1").Text())["claims"]);
        }

        [Fact]
        public void Swagger_document_lists_the_routes_with_their_metadata()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());

            Assert.Equal("SolnoVio", (string)document["info"]["title"]);
            var getById = document["paths"]["/auth/environments/{id}"]["get"];
            Assert.Equal("Environments_GetById", (string)getById["operationId"]);
            Assert.Equal("#/definitions/AuthEnv", (string)getById["responses"]["200"]["schema"]["$ref"]);
            Assert.NotNull(document["paths"]["/auth/users/{id}"]["delete"]);
        }
    }

    /// <summary>The in-memory store's demo data.</summary>
    public class AuthDemoDataTests
    {
        [Fact]
        public void Demo_authorization_gives_only_the_environments_that_the_claim_rows_name()
        {
            var folder = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "auth-demo-" + Guid.NewGuid().ToString("n"));
            System.IO.Directory.CreateDirectory(folder);
            foreach (var file in new[] { "users.json", "claims.json", "userclaims.json" })
                System.IO.File.WriteAllText(System.IO.Path.Combine(folder, file), "[]");
            var store = new SolnoVio.Core.Authentication.Infrastructure.DataBase.AuthStorageInMemory(
                new SolnoVio.Core.Authentication.Infrastructure.DataBase.FileAuthStorage(folder, folder));

            // The seed claim rows of "demowebapi" name no environment.
            Assert.Empty(store.Authorization("demowebapi"));
        }
    }
}
