namespace SolraDex.AlyCE.DomainModel
{
    using SolraDex.AlyCE.Protocol;
    using System;

	/// <summary>
	/// Espone l'interfaccia che descrive la moltitudine di informazioni dello stato attuale.
	/// </summary>
	public interface IStatoAttualeInfo
	{
		/// <summary>
		/// Restituisce lo stato attuale di tipo <see cref="RangeValueItem"/>.
		/// </summary>
		RangeValueItem ActualState { get; }

		/// <summary>
		/// Restituisce la collezione di stati disponibili in questo momento di tipo <see cref="RangeValueCollection"/>.
		/// </summary>
		RangeValueCollection AvailableStates { get; }

		/// <summary>
		/// Restituisce la data di validità da impiegare per le operazioni sul flusso di stato.
		/// </summary>
		DateTime Datavalidita { get; }

		/// <summary>
		/// Effettua il cambio di stato ritornando come valore l'esito dell'operazione.
		/// </summary>
		/// <param name="stateItem">Stato richiesto di tipo <see cref="SolraDex.AlyCE.Protocol.RangeValueItem"/>.</param>
		/// <returns><see cref="System.Boolean"/> volore che indica l'esito del cambio stato.</returns>
		bool SetFlussoStato(RangeValueItem stateItem);

		/// <summary>
		/// Evento che viene sollevato in concomitanza del cambio di stato.
		/// </summary>
		event EventHandler<ActualStateEventArgs> OnActualStatePropertyChanged;

		/// <summary>
		/// Evento che viene sollevato in concomitanza dello spostamento del selettore di stati disponibili.
		/// </summary>
        event EventHandler<AvailableStatesEventArgs> OnAvailableStatesPropertyChanged;
	}
}
