/*
 * Holds an id, security token and app name as settable strings.
 */
namespace SOLVEVIO
{
    public class AuthObject
    {
        public string id { get; set; }
        public string securityToken { get; set; }
        public string appName { get; set; }
    }
}
