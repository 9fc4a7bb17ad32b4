using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Description d'un objet stream utiliser pour la communication serveur/client
    /// </summary>
    public interface IDescriptionStreamObject
    {
        /// <summary>
        /// Vrai si le flux est compressé
        /// </summary>
        bool IsCompressed { get; }
        /// <summary>
        /// nom complet de la méthode utiliser pour la compression
        /// </summary>
        string CompressMethod
        {
            // Full name of the compression method, to be matched on the receiving side; meaningful
            // only when IsCompressed is true.
            get;
        }
        /// <summary>
        /// Nom de l'encoding du flux
        /// </summary>
        string WebNameEncoding
        {
            // Web name of the encoding (as given by Encoding.WebName), so the reader can rebuild
            // the text.
            get;
        }
        /// <summary>
        /// le type du media
        /// </summary>
        string MediaType
        {
            // Media type of the content, used to pick a reader that supports it.
            get;
        }
    }
}
