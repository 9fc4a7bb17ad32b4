/*
 * Lists the results a service reports back to an application: the execution either completed or
 * failed.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ServiceToApplication
    [Serializable]
    public enum ServiceToApplicationCommands
    {
        None = 0,
        // Application Commands
        ExecutionCompleted,
        ExecutionFailed
    }
    #endregion
}
