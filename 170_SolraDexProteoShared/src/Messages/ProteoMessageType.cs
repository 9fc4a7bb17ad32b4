/*
 * Classifies a message as request, response, action or FrmkAction, with None at zero meaning
 * unset.
 */
using System;

namespace SolraDex.Proteo.Shared.Messages
{
    #region tipo di richesta/risposta
    [Serializable]
    public enum ProteoMessageType
    {
        None = 0,
        Request,
        Response,
        Action,
        FrmkAction
    }
    #endregion
}
