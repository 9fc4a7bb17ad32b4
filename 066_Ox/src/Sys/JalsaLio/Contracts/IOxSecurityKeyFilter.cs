using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Interface pour la gestion de la liste des webservices disponible
    /// </summary>
    public interface IOxSecurityKeyFilter : IITCSyncClasse
    {
        /// <summary>
        /// Reinitialise la liste des cléess disponible
        /// </summary>
        /// <param name="newDictionary">Noiuvelle liste des web service à filter</param>
        void Reset(IMelneLinDictonary newDictionary);

        /// <summary>
        /// Filtre la chaine en entrée et retourne la cléf autorisé 
        /// </summary>
        /// <param name="securityKey">Cléf en entrée</param>
        /// <param name="callContext">Objet passer en context</param>
        /// <returns>La cléf autorisée</returns>
        string Filter(string securityKey, object callContext);
    }
}
