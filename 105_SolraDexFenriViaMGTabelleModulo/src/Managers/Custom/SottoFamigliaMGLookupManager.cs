/*
 * Narrows the lookup list of "SottoFamigliaMG" records by the warehouse setting
 * GestioneCodiceParlante. GetQueryDescriptor takes the query built by the base, adds one
 * comparison on the CodFamMg53 field, and returns the same descriptor. The setting is read from
 * SessionData each time the query is built, so a change to it applies to the next lookup.
 */
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Query;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.Services.Managers;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Protocol;


namespace SolraDex.FenriVia.MG_TabelleModulo.Managers.Custom
{
    public class SottoFamigliaMGLookupManager : BaseLookupManager
    {



        /// <summary>
        /// Fixed name of the entity this lookup serves.
        /// </summary>
        public override string EntityName
        {
            get
            {
                return "SottoFamigliaMG";
            }
        }



        protected override QueryDescriptor GetQueryDescriptor()
        {
            var query = base.GetQueryDescriptor();
            // Picks the family-code field from the root's children so the added clause targets it.
            var codiceparlante = query.Root.Childs.Find("CodFamMg53");
            // With 0 only subfamilies with an empty family code are listed; with any other value,
            // not just 1, only those with a family code.
            if (SessionData.ParametriMagazzino.GestioneCodiceParlante == 0)
                query.ClauseRoot.AddCompareToValue(codiceparlante, CompareOperators.Equal, string.Empty);
            else
                query.ClauseRoot.AddCompareToValue(codiceparlante, CompareOperators.Different, string.Empty);
            // The base descriptor is returned with exactly one extra clause.
            return query;
        }




    }
}
