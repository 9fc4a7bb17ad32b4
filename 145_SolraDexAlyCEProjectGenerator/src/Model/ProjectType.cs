namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    using System;

    /// <summary>
    /// Bits 1, 2, 8, 16 and 64, with 4 and 32 unused. All is 11 and AllTests is 80. All leaves out
    /// the test projects.
    /// </summary>
    [Flags]
    public enum ProjectType
    {
        None = 0,

        [LocationAttribute("WebApi")]
        WebApi = 1,

        [LocationAttribute("Server")]
        Server = 1 << 1,

        [LocationAttribute("WebApiDTO")]
        WebApiDTO = 1 << 3,
        
        /// <summary>
        /// No location attribute, since this is a combination and not a single folder.
        /// </summary>
        All = Server | WebApi | WebApiDTO,

        [LocationAttribute("UnitTestServer")]
        UnitTestServer = 1 << 4,

        /// <summary>
        /// The folder string is spelled as it stands, and on-disk paths depend on that exact text.
        /// </summary>
        [LocationAttribute("UniTestWebApi")]
        UnitTestWebApi = 1 << 6,

        AllTests = UnitTestServer | UnitTestWebApi,
        // The names the tool's window uses for the web services, the business model and their
        // tests.
        [LocationAttribute("WebApi")]
        Service = WebApi,
        [LocationAttribute("Server")]
        Model_Business = Server,
        Test = AllTests
        
    }
}
