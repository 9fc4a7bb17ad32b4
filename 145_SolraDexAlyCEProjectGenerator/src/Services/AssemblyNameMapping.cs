/*
 * Pairs the server and web API assembly names for one component, and stores both values as given
 * without any checks.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    public  struct AssemblyNameMapping
    {
        public AssemblyNameMapping( string serverName, string webapiName)
            : this()
        {
            ServerName = serverName;
            WebApiName = webapiName;
        }

        public string WebApiName { get; set; }
        public string ServerName { get; set; }
    }
}
