namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Restituisce i valori possibili che può avere un nodo di tipo variabile ad un certo istante
    /// </summary>
    public enum NodeValueDomainType
    {
        /// <summary>
        /// None
        /// </summary>
        None = 0,
        /// <summary>
        /// Codice ditta in contesto
        /// </summary>
        CompanyCode = 1,
        /// <summary>
        /// Codice lingua
        /// </summary>
        LinguaCode = 2,
        /// <summary>
        /// User id id da login
        /// </summary>
        UserId = 3,
        /// <summary>
        /// UserName da login ovvero il PersName dell'utente collegato 
        /// </summary>
        UserName = 4,
        // The policies (149) name the current company's parameter Number and the current
        // language's String.
        Number = CompanyCode,
        String = LinguaCode
    }
}
