using System;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// Gives an operation the user and configuration that its worker's session is created from.
    /// </summary>
    internal interface ILongOperationSessionConfig
    {
        void Apply(LongOperation operation);
    }

    /// <summary>
    /// Takes them from the current server session (the starter's): the operation runs as the user
    /// who started it.
    /// </summary>
    internal class ServerSessionLongOperationSessionConfig : ILongOperationSessionConfig
    {
        public void Apply(LongOperation operation)
        {
            if (operation == null) throw new ArgumentNullException("operation");

            ISession session = ServerSession.Current;
            if (session == null) throw new InvalidOperationException("No server session: a long operation is started from a session");

            operation.ExecutorUserAccount = (IUserAccount)session.UserAccount.Clone();
            operation.ExecutorUserConfig = (IUserConfiguration)session.UserConfiguration.Clone();
            operation.StarterUserName = session.UserAccount.UserName;
        }
    }
}
