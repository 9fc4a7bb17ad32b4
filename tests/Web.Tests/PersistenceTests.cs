using System;
using System.IO;
using System.Net;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using SolnoVio.Core.Authentication.Infrastructure.DataBase;
using SolraDex.AlyCE.IO.Environments;
using Xunit;

namespace Web.Tests
{
    public class PersistenceTests
    {
        [Fact]
        public void Auth_data_written_through_the_api_is_read_back_after_a_restart()
        {
            using (var host = new SolnoVioHost().Start())
            {
                Assert.Equal(HttpStatusCode.Created, host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"kept\",\"password_hash\":\"pw\"}").StatusCode);
                Assert.Equal(HttpStatusCode.Created, host.AsAdmin(HttpMethod.Post, "/api/auth/environments", "environment_dto", "{\"scope\":\"keptenv\",\"description\":\"Kept\"}").StatusCode);
                host.Stop();
                // The configurator reads the same store.
                Assert.NotNull(new EnvironmentFactory().CreateRepository(Path.Combine(host.Folder, EnvironmentFactory.EnvironmentsFileName)).ReadByScope("keptenv"));

                host.Start();
                Assert.Equal(HttpStatusCode.OK, host.AsAdmin(HttpMethod.Get, "/api/auth/users/kept").StatusCode);
                Assert.Equal(HttpStatusCode.OK, host.AsAdmin(HttpMethod.Get, "/api/auth/environments/keptenv").StatusCode);
                Assert.Equal(HttpStatusCode.OK, host.Send(HttpMethod.Get, "/api/nancy/authenticated", "kept", "pw").StatusCode);
            }
        }

        [Fact]
        public void Storage_load_answers_true_when_it_failed()
        {
            var folder = Path.Combine(Path.GetTempPath(), "auth-" + Guid.NewGuid().ToString("n"));
            var storage = new FileAuthStorage(folder, folder);
            Assert.True(storage.LoadData());

            Directory.CreateDirectory(folder);
            foreach (var file in Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Authentication", "master")))
                File.Copy(file, Path.Combine(folder, Path.GetFileName(file)));
            Assert.False(storage.LoadData());
            Assert.Equal("webapi_admin", Assert.Single(storage.Environments).Scope);
            Directory.Delete(folder, true);
        }

        [Fact]
        public void Environment_published_in_environments_ini_is_listed_by_the_running_host()
        {
            using (var host = new SolnoVioHost().Start())
            {
                var id = host.PublishEnvironment("ditta9", "Ditta 9", "Data Source=127.0.0.1;Initial Catalog=D9;Persist Security Info=False;User ID=sa;Password=pw;MultipleActiveResultSets=True");

                var listed = JArray.Parse(host.AsAdmin(HttpMethod.Get, "/api/auth/environments?ignoreuser=true").Text());
                var env = Assert.Single(listed, e => (string)e["scope"] == "ditta9");
                Assert.Equal(id, (int)env["id"]);
                Assert.Equal("Ditta 9", (string)env["description"]);
                Assert.Equal(HttpStatusCode.OK, host.AsAdmin(HttpMethod.Get, "/api/auth/environments/ditta9").StatusCode);
            }
        }
    }
}
