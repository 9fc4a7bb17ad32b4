/*
 * Disposable user session that exposes its connection provider, application name, multi-database
 * flag and error and warning counts, and checks whether an action is permitted on a bizName.
 */
using SolraDex.AlyCE.Common.Permissions;
using System;


namespace SolraDex.AlyCE.Common.Authentication {
    public interface ISession : IClientSession, IDisposable, IMessageHost {
        SessionID IdSession { get; set; }
        IConnectionProvider ConnectionProvider { get; }
        string ApplicationName { get; }
        bool IsMultiDb { get; }
        bool ContainsErrors { get; }
        int ErrorAndWarningTreatAsErrorCount { get; }
        bool TreatAllWarningsAsError { get; }

        bool CheckPermission(string bizName, ActionWithPermissionEnum action);
    }
}
