using System;
using System.Linq;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// Classe statica di utilità per l'aggiornamento della voce corretta delle descrzioni documenti per la tabella DescrizioneLinguaDocumentiMG.
	/// </summary>
	public static class DescrizioniLinguaDocumentiMG
	{
		#region MÉTODOS

		/// <summary>
		/// Aggiorna o inserisce la voce corretta della descrizione dipendente dalla lingua.
		/// </summary>
		/// <param name="entity">La descrizione dipendente dalla lingua in cernita.</param>
		/// <param name="description">La descrizione da inserire.</param>
		/// <param name="idProv">Codice tabella di riferimento (EntityProvider).</param>
		/// <param name="idEntityWithDescription">Opzionale. Codice univoco dell'entità con descrizione dipendente dalla lingua (Idprov4A).</param>
		/// <param name="isCompany">Indica se la descrizione dipende dalla lingua dell'azienda (true) dalla lingua italiana (false).</param>
		public static void InsertOrUpdateDescription(DescrizioneLinguaDocumentiMGSet entity, string description, int idProv, int? idEntityWithDescription, bool isCompany)
		{
			string languageCode;
			if (isCompany)
				languageCode = SolraDex.AlyCE.Services.FrameworkServices.SessionData.AziendaCorrente.CodiceLingua;
			else
				languageCode = "ITA";

			// SingleOrDefault throws if the set holds more than one entry for this language, so
			// the set is expected to keep at most one description per language code; the match is
			// an exact, case-sensitive comparison.
			var q = entity
				.SingleOrDefault(d => string.Equals(languageCode, d.CodLinguaMg52));

			if (q == null)
			{
				// A new entry is created only when no entry exists for the language; an existing
				// entry keeps its language, table and owner links and only gets the new text.
				q = entity.AddNewEntity();
				q.SetExternal_LinguaCO_FromKey(new SolraDex.Alyante.CO_TabelleModulo.LinguaCO.LinguaCOKey() { CodLingua = languageCode });
				// Without a value, ProvidFw4a is left as AddNewEntity set it.
				if (idEntityWithDescription.HasValue)
					q.ProvidFw4a = idEntityWithDescription.Value;

				q.Idprov = idProv;
			}

			q.Descrizione = description;
		} 

		#endregion
	}
}
