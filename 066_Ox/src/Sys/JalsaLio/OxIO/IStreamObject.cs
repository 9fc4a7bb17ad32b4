using System;
using System.Text;

using System.IO;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.Securities;
using Ox.Framework.Sys.OxIO;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Type de valeur sur le mode d'envoi des informations
    /// </summary>
    public enum SendModeStream
    {
        /// <summary>
        /// Par défaut le stream est envoyé par une url
        /// </summary>
        Url = 0,

        /// <summary>
        /// l'objet est envoyé par le stream
        /// </summary>
        Stream =1, 

        /// <summary>
        /// Non défini
        /// </summary>
        NotDefined = 2
    }


    /// <summary>
    /// Interface definissant le contrat d'un objet stream
    /// </summary>
    public interface IStreamObject : IDisposable
    {
        /// <summary>
        /// la stream est vide si flux Stream null ou Taille 0
        /// </summary>
        bool IsEmpty { get;}
        /// <summary>
        /// Vrais Si l'objet stream est valide
        /// </summary>
        bool IsValid { get;}

        /// <summary>
        /// Résultat de la validation
        /// </summary>
        IResult ResultValidation
        {
            // Holds the details of why IsValid is false, as an IResult.
            get;
        }
        
        /// <summary>
        /// Type d'encodage du flux
        /// </summary>
        string WebNameEncoding
        { get;}
        /// <summary>
        /// Type du context du stream principale
        /// </summary>
        string MediaType
        { get;}
        /// <summary>
        /// Encodage du flux
        /// </summary>
        Encoding Encoding
        { get;}
        /// <summary>
        /// adresse de provenance du stream objet
        /// </summary>
        string Url
        { get;}

        /// <summary>
        /// str bytes base 64
        /// </summary>
        string StrBytes
        { get;}

        /// <summary>
        /// Mode d'envoi
        /// </summary>
        SendModeStream SendMode
        { get;}

        /// <summary>
        /// Gerer les streams
        /// </summary>
        IManagerStream ManagerStream
        {
            // Owns the underlying stream; its LeaveToOpen flag decides whether disposing also
            // closes the stream.
            get;
        }
        /// <summary>
        /// liré le stream en strout
        /// </summary>
        IRWStreamObject RWStreamObject
        {
            // Reader/writer chosen for the MediaType; used to save, load and validate the content.
            get;
        }

        /// <summary>
        /// Gérer la compression
        /// </summary>
        ICompressDecompressStreamObject CompressDecompressStreamObject
        {
            // Compressor that both ends must share, identified by its Guid and CompressMethod.
            get;
        }

        /// <summary>
        /// Gerer les transformations symmétriques
        /// </summary>
        ISymmetricTransformation SymmetricTransformation
        {
            // Turns bytes into the StrBytes text form for transport over http and back again.
            get;
        }

        /// <summary>
        /// Recupération de la description du stream
        /// </summary>
        /// <param name="find"></param>
        /// <returns></returns>
        string GetDefinitionStreamObject(FindDefinitionStreamObject find);

        /// <summary>
        /// sauvegarder un stream dans le stream locale
        /// </summary>
        /// <param name="outStream">le stream de sortie</param>
        /// <param name="leaveOpenOutStream">vrai si le flux peut être disposer automatiqument, false sinon</param>
        void SaveToStream(Stream outStream, bool leaveOpenOutStream);

        /// <summary>
        /// récuperer  le flux dans un fichier passé en paramètre
        /// </summary>
        /// <param name="dirInfo"></param>
        /// <param name="filename"></param>
        void SaveToFile(IITCDirInfo dirInfo, string filename);
        /// <summary>
        /// récuperer  le flux dans un fichier passé en paramètre
        /// </summary>
        /// <param name="fullNameFile"></param>
        void SaveToFile(string fullNameFile);

    }
}
