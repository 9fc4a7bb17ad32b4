/*
 * Writes a description into the row for one language of a CG language-description set, adding the
 * row if it is absent; the language is the current company's code when isCompany is true,
 * otherwise "ITA".
 */
using System;
using System.Linq;
using static SolraDex.AlyCE.Services.FrameworkServices;

namespace SolraDex.Alyante.CG_TabelleModulo
{
    /// <summary>
    /// Helper per gestione descrizioni in lingua delle tabelle modulo CG
    /// </summary>
    public static class DescrizioniLinguaCGHelper
    {
        public static void InsertOrUpdateDescription(DescrizioneLinguaCGSet entity, string description, decimal idProv, int? idEntityWithDescription, bool isCompany)
        {
            string languageCode;
            if (isCompany)
                languageCode = SessionData.AziendaCorrente.CodiceLingua;
            else
                languageCode = "ITA";

            // SingleOrDefault throws if several rows share this code, and returns null when none
            // exists yet.
            var descrizioneLinguaCG = entity.SingleOrDefault(d => string.Equals(languageCode, d.CodLinguaMg52));

            if (descrizioneLinguaCG == null)
            {
                descrizioneLinguaCG = entity.AddNewEntity();
                descrizioneLinguaCG.CodLinguaMg52 = languageCode;
                if(idEntityWithDescription.HasValue)
                    descrizioneLinguaCG.Provid = idEntityWithDescription.Value;

                descrizioneLinguaCG.Idprov = idProv;
            }

            // Existing rows keep their ids, and only their text changes.
            descrizioneLinguaCG.Descrizione = description;
        }
    }
}
