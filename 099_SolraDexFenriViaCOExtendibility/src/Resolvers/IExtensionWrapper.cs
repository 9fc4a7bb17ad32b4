namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    /// <summary>
    /// Interfaccia di base per gli adattatori sullle estensioni Anagrafica e Attività comune
    /// </summary>
    public interface IExtensionWrapper
    {
        /// <summary>
        /// Metodo che ottiene il valore di una proprietà compost
        /// </summary>
        /// <param name="key">chiave di ricerca</param>
        /// <returns></returns>
        object GetVal(string key);

        /// <summary>
        /// Metodo che imposta il valore di una proprietà compost
        /// </summary>
        /// <param name="key">chiave di ricerca</param>
        /// <param name="val">valore da impostare</param>
        void SetVal(string key, object val);

        /// <summary>
        /// Metodo che ottiene il valore di una relazione tra tabelle
        /// </summary>
        /// <param name="key">chiave di ricerca</param>
        /// <returns></returns>
        object GetRel(string key);

        /// <summary>
        /// Metodo che imposta il valore di una relazione tra tabelle
        /// </summary>
        /// <param name="key">chiave di ricerca</param>
        /// <param name="val">valore da impostare</param>
        void SetRel(string key, object val);
    }
}
