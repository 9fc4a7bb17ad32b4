using System;
using System.IO;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.OxIO;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Description des type Stream Enum
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum FindDefinitionStreamObject
    {
        /// <summary>
        /// La description du type mediaType 
        /// </summary>
        MediaType = 100,

        /// <summary>
        /// La description des extensions
        /// </summary>
        Extension = 200
    }

    /// <summary>
    /// Interface pour la gestion du stream
    /// </summary>
    public interface IRWStreamObject:IDisposable
    {
        /// <summary>
        /// Identifiant unique format String
        /// </summary>
        string Guid { get; }

        /// <summary>
        /// String constante du format gérer
        /// </summary>
        string MediaTypeGroupName {get;}
        /// <summary>
        /// Liste des formats supporte
        /// </summary>
        string [] SuportedMediaType { get;}

        /// <summary>
        /// vrais si le media est supporté par le gestionnaire
        /// </summary>
        /// <param name="mediaType"></param>
        /// <returns></returns>
        bool IsSupported(string mediaType);

        /// <summary>
        /// Vrai si le stream et validable
        /// </summary>
        /// <returns></returns>
        bool CanValidate(Stream inStream, IStreamObject streamObject);


        /// <summary>
        /// Validation du stream contenant un objet StreamObject
        /// </summary>
        /// <returns></returns>
        IResult Validate(Stream inStream, IStreamObject streamObject);

        /// <summary>
        /// converti le stream en bruttes
        /// </summary>
        void SaveToStreamToStream(
            Stream inStream,
            Stream outStream,
            IStreamObject streamObject,
            bool leaveOpenInStream,
            bool leaveOpenOutStream
            );


        /// <summary>
        /// Sauvegarde le stream dans un fichier sur le repertoire spécifié en données
        /// </summary>
        /// <param name="inStream">Le stream en entrée</param>
        /// <param name="dirInfo">Le répertoire de sauvegarde</param>
        /// <param name="filename">Le nom du fichier</param>
        /// <param name="streamObject">l'objet stream originale</param>
        /// <param name="leaveOpenInStream">Vrai si le stream doit être laissé ouvert</param>
        void SaveToStreamToFile(
            Stream inStream,
            IITCDirInfo dirInfo,
            string filename,
            IStreamObject streamObject,
            bool leaveOpenInStream
                );
        
        /// <summary>
        /// Sauvegarde le stream dans un fichier
        /// </summary>
        /// <param name="inStream">Le stream en entrée</param>
        /// <param name="filename">Le nom du fichier</param>
        /// <param name="streamObject">l'objet stream originale</param>
        /// <param name="leaveOpenInStream">Vrai si le stream doit être laissé ouvert</param>
         void SaveToStreamToFile(
                    Stream inStream,
                    string filename,
                    IStreamObject streamObject,
                    bool leaveOpenInStream
                        );

        /// <summary>
        /// Charger un stream à partir d'un fichier stream et le converti dans un élement matrice d'octects
        /// </summary>
        /// <param name="filename">Le nom du fichier à partir duquel récuperer le stream</param>
        /// <returns></returns>
        byte[] LoadFromStreamToByte(
            string filename,
            IStreamObject streamObject
            );

        /// <summary>
        /// Charger un stream à partir d'un fichier stream et le converti dans un élement matrice d'octects
        /// </summary>
        /// <param name="dirInfo">Le répertoire</param>
        /// <param name="filename">Le nom du fichier à partir duquel récuperer le stream</param>
        /// <returns></returns>
        byte[] LoadFromStreamToByte(
           IITCDirInfo dirInfo,
           string filename,
           IStreamObject streamObject
           );

        /// <summary>
        /// Charger un stream à partir d'un fichier stream et le le renvoi dans le stream de sortie
        /// </summary>
        /// <param name="dirInfo">Le répertoire</param>
        /// <param name="filename">Le nom du fichier à partir duquel récuperer le stream</param>
        /// <returns></returns>
        void LoadFromStreamToStream(
            Stream outStream,
            IITCDirInfo dirInfo,
           string filename,
           IStreamObject streamObject,
           bool leaveOpenOutStream
           );

        /// <summary>
        /// Charger un stream à partir d'un fichier stream et le le renvoi dans le stream de sortie
        /// </summary>
        /// <param name="filename">Le nom du fichier à partir duquel récuperer le stream</param>
        /// <returns></returns>
        void LoadFromStreamToStream(
            Stream outStream,
           string filename,
           IStreamObject streamObject,
           bool leaveOpenOutStream
           );

        /// <summary>
        /// Recupère l'information suivant le type demander
        /// </summary>
        string GetDefinitionStreamObject(
            Stream stream,
            IStreamObject streamObject,
            FindDefinitionStreamObject find);
    }

}
