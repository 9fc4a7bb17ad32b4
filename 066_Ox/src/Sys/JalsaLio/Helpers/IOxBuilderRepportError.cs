using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.Prisatro.Log;
using Ox.Framework.Sys.LogManager;
using Ox.Framework.Sys.LogManager.Events;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    #region BuilderRepportError

    /// <summary>
    /// Builder réellemnt le constructeur du compte rendu
    /// </summary>
    public interface IOxBuilderRepportError : IDisposable
    {
        /// <summary>
        /// Accesseur sur le compte rendu
        /// </summary>
        IOxRepportError RepportError { get; }

        /// <summary>
        /// Efface le compte rendu
        /// </summary>
        void Clear();

        /// <summary>
        /// Inserer la valeur en tete du compte rendu
        /// </summary>
        /// <param name="value"></param>
        void InsertTop(string value);
        /// <summary>
        /// Ajouter la valeur
        /// </summary>
        /// <param name="value"></param>
        void Append(string value);
        /// <summary>
        /// Ajouter la valeur avec fin de ligne
        /// </summary>
        /// <param name="value"></param>
        void AppendLine(string value);

    }
    #endregion
}
