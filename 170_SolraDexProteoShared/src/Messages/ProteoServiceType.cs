/*
 * Names the service kinds, Lookup and UISchema, with None at zero as the default.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione tipo di servizi
    [Serializable]
    public enum ProteoServiceType
    {
        None = 0,
        Lookup,
        UISchema
    }
    #endregion
}
