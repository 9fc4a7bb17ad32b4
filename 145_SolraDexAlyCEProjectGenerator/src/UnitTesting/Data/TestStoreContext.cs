using System.Data.Entity;

namespace SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data
{
    /// <summary>
    /// The database of the stored test runs, reached through the "TestStore" connection string.
    /// </summary>
    public class TestStoreContext : DbContext
    {
        public const string ConnectionStringName = "TestStore";

        public TestStoreContext()
            : base("name=" + ConnectionStringName)
        {
        }

        public DbSet<TestSuite> TestSuites { get; set; }

        public static TestStoreContext CreateNewInstance()
        {
            return new TestStoreContext();
        }

        protected override void OnModelCreating(DbModelBuilder modelBuilder)
        {
            modelBuilder.Entity<TestCase>().Ignore(tc => tc.ExecutionTime);
            base.OnModelCreating(modelBuilder);
        }
    }
}
