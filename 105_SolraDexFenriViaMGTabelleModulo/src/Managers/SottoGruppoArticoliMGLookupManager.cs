/*
 * Narrows the lookup list of "SottoGruppoArticoliMG" records by the session's
 * GestioneCodiceParlante setting. GetQueryDescriptor takes the base query, finds the family,
 * subfamily and group fields by name, and adds one comparison against the empty string for each.
 * For example, with the setting at 0 it adds three Equal clauses; with 2 it adds three Different
 * clauses. The setting is read each time the query is built.
 */
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Query;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.Services.Managers;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Protocol;


namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class SottoGruppoArticoliMGLookupManager : BaseLookupManager
    {



        /// <summary>
        /// Fixed name of the entity this lookup serves.
        /// </summary>
        public override string EntityName
        {
            get
            {
                return "SottoGruppoArticoliMG";
            }
        }



        protected override QueryDescriptor GetQueryDescriptor()
        {
            var query = base.GetQueryDescriptor();
            // The three fields are looked up once, so both branches below use the same field
            // references.
            var codFam = query.Root.Childs.Find("CodFamMg53");
            var codSfam = query.Root.Childs.Find("CodSfamMg54");
            var codGruppo = query.Root.Childs.Find("CodGruppoMg55");

            // With 0 only subgroups with empty family, subfamily and group are listed; with every
            // other value, only those with all three filled in.
            if (SessionData.ParametriMagazzino.GestioneCodiceParlante == 0)
            {
                // Each field gets its own clause on ClauseRoot, added in family, subfamily, group
                // order.
                query.ClauseRoot.AddCompareToValue(codFam, CompareOperators.Equal, string.Empty);
                query.ClauseRoot.AddCompareToValue(codSfam, CompareOperators.Equal, string.Empty);
                query.ClauseRoot.AddCompareToValue(codGruppo, CompareOperators.Equal, string.Empty);
            }
            else
            {
                // Same three fields as the other branch, with the operator flipped to Different.
                query.ClauseRoot.AddCompareToValue(codFam, CompareOperators.Different, string.Empty);
                query.ClauseRoot.AddCompareToValue(codSfam, CompareOperators.Different, string.Empty);
                query.ClauseRoot.AddCompareToValue(codGruppo, CompareOperators.Different, string.Empty);
            }

            return query;
        }



    }
}
