namespace SolraDex.FenriVia.WFO.Common
{
	/// <summary>
	/// Definisce una lista di eventi che tutte le implementazioni di manager (IManager) 
	/// devono obbligatoriamente supportare.
	/// </summary>
	public class CommonEvents
	{
		/// <summary>
		/// Inserimento avvenuto.
		/// </summary>
		public const string Crea = "crea";
		
		/// <summary>
		/// Modifica avvenuta.
		/// </summary>
		public const string Aggiorna = "aggiorna";

		/// <summary>
		/// Approvazione per workflow. Attenzione l'evento non è obbligatorio.
		/// </summary>
		public const string Approva = "approva";

		/// <summary>
		/// Rifiuto per workflow. Attenzione l'evento non è obbligatorio.
		/// </summary>
		public const string Rifiuta = "rifiuta";

		/// <summary>
		/// Richiesta di approvazione per workflow.
		/// </summary>
		public const string Approvazione = "approvazione";
		
		/// <summary>
		/// Errore durante l'evasione del servizio.
		/// </summary>
		public const string Errore = "errore";

		/// <summary>
		/// Task eseguito. Attenzione l'evento non è obbligatorio.
		/// </summary>
		public const string Esegui = "esegui";
	}
}
