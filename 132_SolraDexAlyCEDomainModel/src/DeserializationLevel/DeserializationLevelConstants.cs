namespace SolraDex.AlyCE.DomainModel.DeserializationLevel
{
    /// <summary>
    /// Rappresenta le costanti relative ai livelli di deserializzazione di business.
    /// </summary>
    public class DeserializationLevelConstants
    {
        /// <summary>
        /// Solo la root.
        /// </summary>
        public const string RootOnly = "RootOnly";

        /// <summary>
        /// Solo la root e le entità per le quali effettuare la sincronizzazione dell'indirizzario.
        /// </summary>
        public const string RootAndExternalOnly = "RootAndExternalOnly";

        /// <summary>
        /// Solo la root e le entità per le quali non effettuare la sincronizzazione dell'indirizzario.
        /// </summary>
        public const string RootAndInternalOnly = "RootAndInternalOnly";
    }
}
