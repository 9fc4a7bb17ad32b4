/*
 * Writes a description into a set of per-language description entries, choosing the language from
 * the current company when isCompany is true and using the fixed code otherwise. It updates the
 * entry already holding that language code, or adds a new one with its language key and ids.
 */
using SolraDex.AlyCE.Services;
using System.Linq;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    public static class DescrizioniLinguaCOHelper
    {
        public static void InsertOrUpdateDescription(DescrizioneLinguaCOSet entity, string description, decimal idProv, int? idEntityWithDescription = null, bool isCompany = true)
        {
            var languageCode = isCompany ? FrameworkServices.SessionData.AziendaCorrente.CodiceLingua : "ITA";
            // SingleOrDefault throws if two entries share the code, so each language may appear at
            // most once.
            var descriptionItem = entity.SingleOrDefault(d => string.Equals(languageCode, d.CodLinguaMg52));

            if (descriptionItem == null)
            {
                descriptionItem = entity.AddNewEntity();
                descriptionItem.SetExternal_LinguaCO_FromKey(new LinguaCO.LinguaCOKey { CodLingua = languageCode });
                // The ids are applied only to newly added entries; existing entries keep theirs
                // and get only the new text.
                if (idEntityWithDescription != null)
                    descriptionItem.Provid = idEntityWithDescription.Value;
                descriptionItem.Idprov = idProv;
            }
            descriptionItem.Descrizione = description;
        }
    }
}
