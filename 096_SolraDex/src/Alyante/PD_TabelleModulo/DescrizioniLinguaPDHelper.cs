/*
 * Writes a description into a language-description set for one language code, taken from the
 * current company when isCompany is true and "ITA" otherwise, adding a new entry for that code
 * when none exists.
 */
using static SolraDex.Alyante.CO_TabelleModulo.LinguaCO;
using System.Linq;

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public static class DescrizioniLinguaPDHelper
    {
        public static void InsertOrUpdateDescription(DescrizioneLinguaPDSet entity, string description, long idProv, int? idEntityWithDescription, bool isCompany)
        {
            string languageCode;
            if (isCompany)
                languageCode = SolraDex.AlyCE.Services.FrameworkServices.SessionData.AziendaCorrente.CodiceLingua;
            else
                languageCode = "ITA";

            // SingleOrDefault throws if two entries share the code; the comparison is ordinal and
            // case-sensitive.
            DescrizioneLinguaPD descrizioneLingua = entity.SingleOrDefault(d => string.Equals(languageCode, d.CodLinguaMg52));
            if (descrizioneLingua == null)
            {
                descrizioneLingua = entity.AddNewEntity();
                descrizioneLingua.SetExternal_LinguaCO_FromKey(new LinguaCOKey { CodLingua = languageCode });
                // Only new entries get ids; a null idEntityWithDescription leaves ProvidFw4a
                // unset.
                if (idEntityWithDescription.HasValue)
                    descrizioneLingua.ProvidFw4a = idEntityWithDescription.Value;
                descrizioneLingua.Idprov = idProv;
            }
            // Runs for found and new entries alike, so an existing entry keeps its ids and only
            // its text changes.
            descrizioneLingua.Descrizione = description;
        }
    }
}
