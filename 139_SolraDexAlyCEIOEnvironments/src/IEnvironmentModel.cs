using System.Runtime.InteropServices;
namespace SolraDex.AlyCE.IO.Environments
{
    /// <summary>
    /// Describes an environment model.
    /// </summary>
    [ComVisible(true)]
    [Guid("13934064-8632-4c68-91bf-c2624cbf27c5")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IEnvironmentModel
    {
        /// <summary>
        /// Gets the unique environment identifier.
        /// </summary>
        [DispId(1)]
        int Id { get; }

        /// <summary>
        /// Gets or sets a scope for the environment.
        /// </summary>
        [DispId(2)]
        string Scope { get; set; }

        /// <summary>
        /// Gets or sets a friendly name for the environment.
        /// </summary>
        [DispId(3)]
        string Description { get; set; }

        /// <summary>
        /// Gets or sets if the environment is or not for production use.
        /// </summary>
        [DispId(4)]
        bool IsProduction { get; set; }

        /// <summary>
        /// Gets or sets the server related to the environment.
        /// </summary>
        [DispId(5)]
        string Server { get; set; }

        /// <summary>
        /// Gets or sets the database related to the environment.
        /// </summary>
        [DispId(6)]
        string Database { get; set; }

        /// <summary>
        /// Gets or sets the username related to the environment.
        /// </summary>
        [DispId(7)]
        string Username { get; set; }

        /// <summary>
        /// Gets or sets the password related to the environment.
        /// </summary>
        [DispId(8)]
        string Password { get; set; }

        /// <summary>
        /// Gets the connection string
        /// </summary>
        [DispId(9)]
        string ConnectionString { get; }

        /// <summary>
        /// True for a soft-deleted environment. ReadAll hides it unless asked to include removed
        /// records, and a new environment may then reuse its scope.
        /// </summary>
        [DispId(10)]
        bool IsRemoved { get; set; }

        /// <summary>
        /// This opens a SQL connection with ConnectionString and reports whether it opened. SQL
        /// errors give false, while other errors are thrown.
        /// </summary>
        [DispId(11)]
        bool CheckConnection();
    }
}
