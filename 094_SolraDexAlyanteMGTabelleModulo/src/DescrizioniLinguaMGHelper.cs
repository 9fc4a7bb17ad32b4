using System;
using System.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    public static class DescrizioniLinguaMGHelper
    {
        /// <summary>
        /// Permette di inserire o aggiornare la descrizione di un oggetto presente in collection di descrizioni in lingue.
        /// </summary>
        /// <param name="entity">Entità di DescrizioneLinguaMG</param>
        /// <param name="description">Descrizione</param>
        /// <param name="idProv">IdProvenienza, va settato con quello del modulo da cui provine il dato inserito in Descrizioni</param>
        /// <param name="idEntityWithDescription">Se diverso da null l'ID dell'entità con cui effettuare la join</param>
        /// <param name="isCompany">Se true utilizza la lingua associata all'azienda, se false utilizza la lingua italiana</param>
        public static void InsertOrUpdateDescription(DescrizioneLinguaMGSet entity, string description, int idProv, int? idEntityWithDescription, bool isCompany)
        {
            string languageCode;

            // Without a company flag the language is always Italian.
            if (isCompany) languageCode = FrameworkServices.SessionData.AziendaCorrente.CodiceLingua;
            else languageCode = "ITA";
                  
            // SingleOrDefault throws if two entries share this language code, so the set is
            // expected to hold at most one description per language; the comparison is
            // case-sensitive.
            var dl = entity.SingleOrDefault(d => String.Equals(languageCode, d.CodLinguaMg52));
            if (dl == null)
            {
                // Module of origin and owning entity are set only on a new entry; updating an
                // existing one keeps its original Idprov and ProvidFw4a.
                dl = entity.AddNewEntity();
                dl.SetExternal_LinguaCO_FromKey(new LinguaCO.LinguaCOKey { CodLingua = languageCode });
                if (idEntityWithDescription != null) dl.ProvidFw4a = idEntityWithDescription.Value;
                dl.Idprov = idProv;
            }

            // Runs for both new and existing entries.
            dl.Descrizione = description;

        }

    }
}
