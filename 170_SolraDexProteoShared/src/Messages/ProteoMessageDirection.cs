/*
 * Tells which way a message travels: between a device and Proteo, between a service and Proteo, or
 * from Proteo to Proteo.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione direzione messaggi proteo
    [Serializable]
    public enum ProteoMessageDirection
    {
        None = 0,
        DeviceToProteo,
        ProteoToDevice,

        ServiceToProteo,
        ProteoToService,

        ProteoToProteo,
    }
    #endregion
}
