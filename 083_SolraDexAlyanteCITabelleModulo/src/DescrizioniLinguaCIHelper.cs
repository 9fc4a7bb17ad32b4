/*
 * Writes a description into the set's row for one language code, the company's or "ITA", adding
 * and linking a new row when none matches.
 */
using System.Linq;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.CI_TabelleModulo
{
	public static class DescrizioniLinguaCIHelper
	{
		public static void InsertOrUpdateDescription(DescrizioneLinguaCISet entity, string description, decimal idProv, int? idEntityWithDescription, bool isCompany)
		{
			var ic = isCompany? FrameworkServices.SessionData.AziendaCorrente.CodiceLingua : "ITA";
			// SingleOrDefault throws if two rows share this language code.
			var dli = entity.SingleOrDefault(d => string.Equals(ic, d.CodLinguaMg52));
			if (dli == null)
			{
				dli = entity.AddNewEntity();
				dli.SetExternal_LinguaCO_FromKey(new LinguaCO.LinguaCOKey() { CodLingua = ic });
				if (idEntityWithDescription.HasValue)
				{
					dli.ProvidFw4a = idEntityWithDescription.Value;
				}
				dli.Idprov = idProv;
			}
			// Runs for found and newly added rows alike.
			dli.Descrizione = description;
		}
		
	}
}
