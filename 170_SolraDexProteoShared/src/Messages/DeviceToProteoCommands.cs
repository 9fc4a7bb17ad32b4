/*
 * Lists the commands a device sends to Proteo; StartNewProcess through VBRenderAction take the
 * values 1 to 7, while CloseWorkArea is pinned at 999 and marked obsolete.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi DeviceToProteo
    [Serializable]
    public enum DeviceToProteoCommands
    {
        None = 0,
        // Proteo Commands
        StartNewProcess,
        ExecuteOperation,
        ExecuteEvent,
        getListOfProcess,
        getListOfRunningInstances,
        getListOfPersistedInstances,
        VBRenderAction,

        [Obsolete("rimuovere il messaggio specifico")]
        CloseWorkArea = 999,
    }
    #endregion
}
