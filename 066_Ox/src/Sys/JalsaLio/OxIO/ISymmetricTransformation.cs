using System;
using Ox.Framework.Sys.Utils;
namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Contrat pour les objets de transformation symétrique en base 64
    /// </summary>
    public interface ISymmetricTransformation
    {
        /// <summary>
        /// Guid identification du transformateur
        /// </summary>
        string Guid { get; }

        /// <summary>
        /// Nom de la méthode deja sur l'objet
        /// </summary>
        string TransformationMethod { get; }

        /// <summary>
        /// Methode permettant d'encoder un flux array de byte enune chaine de string Bytes pour appel http
        /// </summary>
        /// <param name="flux"></param>
        /// <returns></returns>
        string EncodeToByte(byte[] flux);

        /// <summary>
        /// Methode permettant de décoder un tableau d'octect à partir d'une chaine de string Bytes
        /// </summary>
        /// <param name="in_Flux"></param>
        /// <returns></returns>
        byte[] DecodeFromStringToByte(string in_Flux);
    }
}
