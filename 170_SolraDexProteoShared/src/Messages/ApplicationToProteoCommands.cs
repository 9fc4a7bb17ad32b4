/*
 * Lists the commands an application sends to Proteo; None is zero, so an unset value means no
 * command.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ApplicationToProteo
    [Serializable]
    public enum ApplicationToProteoCommands
    {
        None = 0,
        // Application Commands
        StartNewProcess,
        ExecutionCompleted,
        ExecutionFailed
    }
    #endregion
}
