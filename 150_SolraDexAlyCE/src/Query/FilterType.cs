using System;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Tipologia di Filtro  
    /// </summary>
    [Serializable]
    public enum FilterType
    {
        /// <summary>
        /// Indica la tipologia di filtro non definita 
        /// </summary>
        Undefined = 0,
        /// <summary>
        /// Indica la tipologia di filtro Standard e non modificabile dall'utente 
        /// </summary>
        Standard = 1,
        /// <summary>
        /// Indica la tipologia di filtro di tipo customer
        /// </summary>
        Customer = 2,
        /// <summary>
        /// Indica la tipologario di filtro di tipo utente/modificabile dall'utente
        /// </summary>
        User = 3,
        /// <summary>
        /// Indica la tipologia di filtro di tipo query di framework
        /// </summary>
        FwkQuery = 4,
        /// <summary>
        /// Indica la tipologario di filtro Policy 
        /// </summary>
        Policy = 5, 
        /// <summary>
        /// Filtro impostato dal sistema (policies)
        /// </summary>
        System = Policy,
        /// <summary>
        /// Filtro aggiunto in AND ai filtri della query (lookup dei servizi web)
        /// </summary>
        And = 6,
        // Kinds that the UI (161) gives to the filters it adds.
        NodeGroupAnd = 7,
        Delegated = 8,
        Filter = 9
     }
}
