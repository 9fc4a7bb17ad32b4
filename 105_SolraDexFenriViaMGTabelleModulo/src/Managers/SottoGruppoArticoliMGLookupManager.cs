using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Query;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.Services.Managers;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Protocol;


namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    /// <summary>
    /// Lookup over SottoGruppoArticoliMG, narrowed by the structured item-code setting just as the
    /// subfamily lookup is.
    /// </summary>
    public class SottoGruppoArticoliMGLookupManager : BaseLookupManager
    {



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
            // Family, subfamily and group fields always take the same operator, so all three
            // conditions are added to ClauseRoot together.
            var codFam = query.Root.Childs.Find("CodFamMg53");
            var codSfam = query.Root.Childs.Find("CodSfamMg54");
            var codGruppo = query.Root.Childs.Find("CodGruppoMg55");

            // Only 0 selects NoContains; every other value selects Contains, each compared against
            // an empty string.
            if (SessionData.ParametriMagazzino.GestioneCodiceParlante == 0)
            {
                query.ClauseRoot.AddCompareToValue(codFam, CompareOperators.NoContains, string.Empty);
                query.ClauseRoot.AddCompareToValue(codSfam, CompareOperators.NoContains, string.Empty);
                query.ClauseRoot.AddCompareToValue(codGruppo, CompareOperators.NoContains, string.Empty);
            }
            else
            {
                query.ClauseRoot.AddCompareToValue(codFam, CompareOperators.Contains, string.Empty);
                query.ClauseRoot.AddCompareToValue(codSfam, CompareOperators.Contains, string.Empty);
                query.ClauseRoot.AddCompareToValue(codGruppo, CompareOperators.Contains, string.Empty);
            }

            return query;
        }



    }
}
