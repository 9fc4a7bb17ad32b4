using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    #region NotifyError
    /// <summary>
    /// interface de methode de notofication sur les erreurs
    /// </summary>
    public interface IOxNotifyError : IDisposable
    {
        /// <summary>
        ///  Sauvgarde
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="repportError"></param>
        /// <returns></returns>
        IResult SaveReport(object sender, IOxRepportError repportError);

    }
    #endregion
}
