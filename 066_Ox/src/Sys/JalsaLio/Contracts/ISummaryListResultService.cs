using System;

using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region ListParserResult<T>

    /// <summary>
    /// Resultat clef de type retourné par une consultation de donnée
    /// </summary>
    /// <typeparam name="T"></typeparam>
    public interface ISummaryListResultService<T> : IDataResult<ISummaryResultList<T>>,
          IResult, IOxGetData
    {
        /// <summary>
        /// Conversion en Array
        /// </summary>
        /// <returns></returns>
        T[] ToArray();
    }
    #endregion

   
}
