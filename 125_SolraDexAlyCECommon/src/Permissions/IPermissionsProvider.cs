using System.Collections.Generic;

namespace SolraDex.AlyCE.Common.Permissions
{
    /// <summary>
    /// Legge i permessi da un'origine dati. 
    /// </summary>
    public interface IPermissionsProvider
    {
        /// <summary>
        /// Legge i permessi per un determinato contesto
        /// </summary>
        /// <param name="context">Il contesto di lettura dei permessi (company, bizName) - Sono i secondi 2 elementi della stringa che identificano univocamente le voci di menu'</param>
        /// <returns>Un dizionario nomegruppo - permessi</returns>
        Dictionary<string, IEnumerable<IPermission>> ReadPermissionsByContext(string context);
    }
}
