using System;
using System.IO;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Contrat pour la compression et la décompression d'un objet stream
    /// </summary>
    public interface ICompressDecompressStreamObject : IDisposable
    {
        /// <summary>
        /// Identifiant unique format String
        /// </summary>
        string Guid { get; }

        /// <summary>
        /// Nom de la méthode de compression
        /// </summary>
        string CompressMethod { get; }

        /// <summary>
        /// Compresser le stream en entrée en tableau d'octets
        /// </summary>
        /// <param name="inStream">Le stream en entrée</param>
        /// <param name="streamObject">l'objet stream originale</param>
        /// <param name="leaveOpenInStream">Vrai si le stream doit être laissé ouvert</param>
        /// <returns></returns>
        byte[] CompressToBytes(Stream inStream, IStreamObject streamObject, bool leaveOpenInStream);

        /// <summary>
        /// Décompresser le stream en entrée en tableau d'octets
        /// </summary>
        /// <param name="inStream">Le stream en entrée</param>
        /// <param name="streamObject">l'objet stream originale</param>
        /// <param name="leaveOpenInStream">Vrai si le stream doit être laissé ouvert</param>
        /// <returns></returns>
        byte[] DecompressToBytes(Stream inStream, IStreamObject streamObject, bool leaveOpenInStream);
    }
}
