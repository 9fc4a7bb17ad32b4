using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using Newtonsoft.Json.Linq;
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
        public void Host_save_keeps_what_the_configurator_changed_meanwhile_and_its_own_fields()
        {
            using (var host = new SolnoVioHost().Start())
            {
                var removed = host.PublishEnvironment("ditta8", "Ditta 8", "");
                var edited = host.PublishEnvironment("ditta9", "Ditta 9", "");
                // The host adds an environment and loads the store again: ditta8 and ditta9 as well.
                Assert.Equal(HttpStatusCode.Created, host.AsAdmin(HttpMethod.Post, "/api/auth/environments", "environment_dto",
                    "{\"scope\":\"prova\",\"description\":\"Prova\",\"istest\":true,\"connectionstring\":\"Server=127.0.0.1;Database=PROVA;User ID=sa;Password=pw\"}").StatusCode);

                // The configurator removes ditta8 and edits ditta9; then the host saves for a new user.
                var repository = new EnvironmentFactory().CreateRepository(Path.Combine(host.Folder, EnvironmentFactory.EnvironmentsFileName));
                Assert.True(repository.Delete(removed));
                var model = (EnvironmentModel)repository.Read(edited);
                model.Description = "Ditta 9 bis";
                Assert.True(repository.Publish(model));
                Assert.Equal(HttpStatusCode.Created, host.AsAdmin(HttpMethod.Post, "/api/auth/users", "user_dto", "{\"name\":\"other\",\"password_hash\":\"pw\"}").StatusCode);

                Assert.Equal(3, repository.ReadAll(true).Cast<IEnvironmentModel>().Count());
                Assert.Null(repository.Read(removed));
                Assert.Equal("Ditta 9 bis", repository.Read(edited).Description);
                var prova = JArray.Parse(host.AsAdmin(HttpMethod.Get, "/api/auth/environments?ignoreuser=true&q=all").Text()).Single(e => (string)e["scope"] == "prova");
                Assert.True((bool)prova["istest"]);
                Assert.Equal("PROVA", (string)prova["databasename"]);
            }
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
