using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region SetResult

    /// <summary>
    /// Il est primitif Set doit être accessible en développement seulement pour l'utilisation de method d'extension
    /// </summary>
    public interface ISetResult : IDisposable
    {
        /// <summary>
        /// Sesssion du sub résultat status code
        /// </summary>
        int StatusSubCode { set; }

    }
    #endregion
}
