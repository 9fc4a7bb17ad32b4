using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.Prisatro.Log;
using Ox.Framework.Sys.LogManager;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.LogManager.Events;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    #region SendError

    /// <summary>
    /// signature de l'evenement OnSendError
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="args"></param>
    public delegate void HttpFormPostErrorHandler(object sender, HttpFormPostErrorArgs args);

    /// <summary>
    /// Notification d'evenement http post error
    /// </summary>
    public interface IHttpFormPostErrorEvent
    {
        /// <summary>
        /// Envoie l'erreur
        /// </summary>
        event HttpFormPostErrorHandler SendError;
    }

    #endregion

}
