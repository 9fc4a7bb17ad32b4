/*
 * Lists the commands a device sends to the service: Execute is 1, CancelExecute is 2, None is 0.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi DeviceToService
    [Serializable]
    public enum DeviceToServiceCommands
    {
        None = 0,
        // Service Commands
        Execute,
        CancelExecute
    }
    #endregion
}
