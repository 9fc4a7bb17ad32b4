/*
 * Tells whether a program is a process or a form, with None at zero.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region enumerazione tipo di programma
    [Serializable]
    public enum ProteoProgramType
    {
        None = 0,
        Process,
        Form
    }
    #endregion
}
