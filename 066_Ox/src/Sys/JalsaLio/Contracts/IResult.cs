using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region ResultDataServices

    /// <summary>
    /// Interface sur le résultat d'un services
    /// </summary>
    [System.Xml.Serialization.XmlRoot("ResultService")]
    public interface IResult : IDisposable
    {
        /// <summary>
        /// vrais si le résultat est en erreur
        /// </summary>
        bool IsError { get;}

        /// <summary>
        /// vrais le résultat est ok
        /// </summary>
        bool IsOk { get;}

        /// <summary>
        /// vrais le résultat est un warning
        /// </summary>
        bool IsWarning { get;}

        /// <summary>
        /// le code status de retour du résultat
        /// </summary>
        int StatusCode { get; }

        /// <summary>
        /// le code status sub de retour du résultat
        /// </summary>
        int StatusSubCode { get; }

        /// <summary>
        /// Obtient le détail de l'erreur le cas echeant
        /// </summary>
        string ErrorDetails { get; }

        /// <summary>
        /// Obtient l'erreur soulevé par le services s'il y en a une
        /// </summary>
        Exception Error { get; }
        

        /// <summary>
        /// Obtenir le detail de l'erreur levé par le service
        /// </summary>
        string DetailsException { get; }

        /// <summary>
        /// Methode permettant de copier les valeurs d'un résultat sur le résultat
        /// </summary>
        /// <param name="result"></param>
        void SetResult(IResult result);
    }
    #endregion
}
