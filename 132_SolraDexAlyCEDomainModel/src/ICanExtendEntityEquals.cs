namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Contratto che espone i metodi per estendere i behaviour di Equals e GetHashCode sulle entità del dominio.
    /// L'implementazione nell'entita' per fornire il comportamento codice-specifico.
    /// </summary>
    /// <typeparam name="T">Il tipo che estende entities BaseEntity.</typeparam>
    public interface ICanExtendEntityEquals<T> where T : BaseEntity
    { 
        /// <summary>
        /// Metodo che confronta due istanze di entities in questione per valutarne l'uguaglianza.
        /// </summary>
        /// <param name="otherObj">L'altra entita' sulla quale confrontare this.</param>
        /// <returns>True se le istance sono uguali, False altrimenti.</returns>
        bool ExtendEquals(T otherObj);

        /// <summary>
        /// Calcola l'hashcode dell'istanza di BaseEntity in questione.
        /// </summary>
        /// <returns>L'hashcode calcolato.</returns>
        int ExtendGetHashCode();
    }
}
