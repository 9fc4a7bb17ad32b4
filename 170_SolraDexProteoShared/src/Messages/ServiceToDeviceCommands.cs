/*
 * Lists the results a service reports back to a device: the execution either completed or failed.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione comandi ServiceToDevice
    [Serializable]
    public enum ServiceToDeviceCommands
    {
        None = 0,
        // Device Commands
        ExecutionCompleted,
        ExecutionFailed
    }
    #endregion
}
