/*
 * Carries the settings for a connection request: server, project collection, connection mode,
 * project name and user credentials. UserInfo is created in the constructor and has a private
 * setter, so it is never null.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public class TfsConnectionRequest
    {
        public TfsConnectionRequest()
        {
            UserInfo = new TfsUserInfo();
        }

        public TfsUserInfo UserInfo { get; private set; }

        public string Server { get; set; }

        public string ProjectCollection { get; set; }

        public TfsConnectionMode ConnectionMode { get; set; }

        public string ProjectName { get; set; }
    }

    public class TfsUserInfo
    {
        public string Domain { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }

        public TfsUserInfo()
        {
        }
    }
}
