namespace SolraDex.AlyCE.DomainModel
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Collections.Specialized;
    using SolraDex.AlyCE.Protocol;

    /// <summary>
    /// Interfaccia relativa all'implementazione della lista di informazioni da utilizzare 
    /// per la gestione del stato attuale di un oggetto con specifici stati.
    /// </summary>
    public interface IRangeValueItemList : IList<RangeValueItem>, INotifyCollectionChanged, INotifyPropertyChanged
    {
        /// <summary>
        /// Gestisce il nome dell'insieme.
        /// </summary>
    	string RangeName { get; }

		/// <summary>
		///  Determina se almeno un elemento della collezione contiene il valore specificato.
		/// </summary>
		/// <param name="value">Il valore da ricercare nella collezione.</param>
		/// <returns>True se la collezione contiene il valore, false altrimenti.</returns>
		bool Contains(string value);
    }
}
