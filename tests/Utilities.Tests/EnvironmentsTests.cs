using System;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.IO.Environments;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 139: the environments list of environments.ini through the factory's repository.
    /// </summary>
    public class EnvironmentsTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), "k4env_" + Guid.NewGuid().ToString("N"));
        private readonly string _file;

        public EnvironmentsTests()
        {
            Directory.CreateDirectory(_dir);
            _file = Path.Combine(_dir, EnvironmentFactory.EnvironmentsFileName);
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        private IEnvironmentRepository Repository()
        {
            return new EnvironmentFactory().CreateRepository(_file);
        }

        [Fact]
        public void PlainEnvironmentsFile_IsListedAndReadByScope()
        {
            File.WriteAllText(_file,
                "<?xml version=\"1.0\"?><ArrayOfEnvironmentModel>" +
                "<EnvironmentModel><Id>3</Id><Scope>PROD</Scope><Description>Produzione</Description><IsProduction>true</IsProduction>" +
                "<ConnectionString>Data Source=127.0.0.1;Initial Catalog=ALY;Persist Security Info=False;User ID=sa;Password=pw;MultipleActiveResultSets=True</ConnectionString>" +
                "<IsRemoved>false</IsRemoved></EnvironmentModel>" +
                "<EnvironmentModel><Id>4</Id><Scope>OLD</Scope><IsRemoved>true</IsRemoved></EnvironmentModel>" +
                "</ArrayOfEnvironmentModel>");

            var repository = Repository();

            var all = repository.ReadAll().Cast<IEnvironmentModel>().ToList();
            Assert.Equal(new[] { "PROD" }, all.Select(e => e.Scope));
            Assert.Equal(2, repository.ReadAll(true).Cast<IEnvironmentModel>().Count());
            var prod = repository.ReadByScope("prod");
            Assert.Equal("127.0.0.1", prod.Server);
            Assert.Equal("ALY", prod.Database);
            Assert.Equal("sa", prod.Username);
            Assert.Equal("pw", prod.Password);
            Assert.Null(repository.Read(4));
        }

        [Fact]
        public void Publish_InsertsWithNextId_WritesEncrypted_AndRefusesDuplicates()
        {
            var repository = Repository();
            var test = new EnvironmentModel { Scope = "TEST", Description = "Test", Server = "127.0.0.1", Database = "T1" };

            Assert.True(repository.Publish(test));
            Assert.Equal(2, test.Id);
            Assert.NotEqual('<', File.ReadAllText(_file)[0]);

            Assert.False(repository.Publish(new EnvironmentModel { Scope = "test" }));
            Assert.False(repository.Publish(new EnvironmentModel { Scope = "WITH SPACE" }));

            var second = new EnvironmentModel { Scope = "QA", Database = "Q" };
            Assert.True(repository.Publish(second));
            Assert.Equal(3, second.Id);

            Assert.True(repository.Delete(2));
            Assert.Null(repository.ReadByScope("TEST"));
            // A removed environment frees its scope, but keeps its id.
            var again = new EnvironmentModel { Scope = "TEST" };
            Assert.True(repository.Publish(again));
            Assert.Equal(4, again.Id);
            Assert.Equal("T1", ((EnvironmentModel)repository.ReadAll(true).Cast<IEnvironmentModel>().Single(e => e.Id == 2)).Database);
        }

        [Fact]
        public void Publish_Update_ChangesTheStoredRecord()
        {
            var repository = Repository();
            var model = new EnvironmentModel { Scope = "DEV", Server = "127.0.0.1", Database = "D1", Username = "u", Password = "p" };
            repository.Publish(model);

            var changed = new EnvironmentModel { Id = model.Id, Scope = "DEV", Server = "127.0.0.1", Database = "D2", Username = "u", Password = "p2" };
            Assert.True(repository.Publish(changed));

            var stored = repository.Read(model.Id);
            Assert.Equal("D2", stored.Database);
            Assert.Equal("p2", stored.Password);
            Assert.False(repository.Publish(new EnvironmentModel { Id = 99, Scope = "NONE" }));
        }

        [Fact]
        public void Delete_KeepsTheRemovedEnvironments_AlsoWhenAScopeWasReused()
        {
            var repository = Repository();
            var first = new EnvironmentModel { Scope = "TEST", Database = "T1" };
            repository.Publish(first);
            Assert.True(repository.Delete(first.Id));
            var again = new EnvironmentModel { Scope = "TEST", Database = "T2" };
            repository.Publish(again);
            var qa = new EnvironmentModel { Scope = "QA", Database = "Q" };
            repository.Publish(qa);

            Assert.True(repository.Delete(again.Id));
            Assert.True(repository.Delete(qa));

            var all = repository.ReadAll(true).Cast<IEnvironmentModel>().ToList();
            Assert.Equal(new[] { first.Id, again.Id, qa.Id }, all.Select(e => e.Id));
            Assert.All(all, e => Assert.True(e.IsRemoved));
        }

        [Fact]
        public void EmptyFile_ReadsAsNoEnvironments_AndAnUnreadableOneIsNotOverwritten()
        {
            File.WriteAllText(_file, "");
            Assert.Empty(Repository().ReadAll().Cast<IEnvironmentModel>());
            Assert.True(Repository().Publish(new EnvironmentModel { Scope = "DEV" }));

            const string unreadable = "<?xml version=\"1.0\"?><ArrayOfEnvironmentModel><EnvironmentModel><Id>3</Id><Scope>PROD";
            File.WriteAllText(_file, unreadable);
            Assert.Throws<InvalidOperationException>(() => Repository().Publish(new EnvironmentModel { Scope = "NEW" }));
            Assert.Equal(unreadable, File.ReadAllText(_file));
        }
    }
}
