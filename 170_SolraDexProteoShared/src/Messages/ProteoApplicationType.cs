/*
 * Names the application kinds; Alyante, at 1, is the only value besides None.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione tipi di applicazione
    [Serializable]
    public enum ProteoApplicationType
    {
        None = 0,
        Alyante
    }
    #endregion
}
