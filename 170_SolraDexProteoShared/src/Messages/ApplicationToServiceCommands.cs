/*
 * Lists the commands an application sends to the service, to run an execution or cancel it.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ApplicationToService
    [Serializable]
    public enum ApplicationToServiceCommands
    {
        None = 0,
        // Service Commands
        Execute,
        CancelExecute

    }
    #endregion
}
