/*
 * Lists the commands Proteo sends to an application: execute, cancel an execution, or open the
 * application.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ProteoToApplication
    [Serializable]
    public enum ProteoToApplicationCommands
    {
        None = 0,
        Execute,
        CancelExecute,
        OpenApplication
    }
    #endregion
}
