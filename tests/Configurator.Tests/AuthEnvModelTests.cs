using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories.DTOs;
using Xunit;

namespace Configurator.Tests
{
    /// <summary>The environment page's fields, read from and written into the environment's connection string.</summary>
    public class AuthEnvModelTests
    {
        [Fact]
        public void Editing_one_part_of_a_connection_string_in_another_layout_keeps_the_others()
        {
            var env = new AuthEnvModel(new AuthEnvDTO { id = 2, scope = "ditta1", connectionstring = "Server=srv;Database=db;User ID=u;Password=p" });
            Assert.Equal("db", env.Database);

            env.Server = "srv2";

            Assert.Equal("Data Source=srv2;Initial Catalog=db;Persist Security Info=False;User ID=u;Password=p;MultipleActiveResultSets=True", env.ConnectionString);
        }
    }
}
