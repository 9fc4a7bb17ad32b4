namespace SolraDex.AlyCE.DomainModel
{
    using System;

    /// <summary>
    /// Specifica il contratto per le entities di BO con stato attuale.
    /// </summary>
    public interface IWithStatoAttuale
    {
        /// <summary>
        /// Restituisce il Guid che identifica l'oggetto corrente.
        /// </summary>
        Guid Guid { get; }
		
		/// <summary>
		/// Restituisce lo stato attuale dell'oggetto.
		/// </summary>
        IStatoAttualeInfo Stato { get; }

        /// <summary>
        /// Cambiamento dello stato attuale associato all'oggetto che ne implementa l'interfaccia.
        /// </summary>
        event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;
    }
}
