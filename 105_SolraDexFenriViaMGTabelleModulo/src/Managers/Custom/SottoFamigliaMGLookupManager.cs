using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Query;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.AlyCE.Query.Parameters;
using SolraDex.AlyCE.Services.Managers;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Protocol;


namespace SolraDex.FenriVia.MG_TabelleModulo.Managers.Custom
{
    /// <summary>
    /// Lookup over SottoFamigliaMG whose query is narrowed on every call by the structured
    /// item-code setting of the session.
    /// </summary>
    public class SottoFamigliaMGLookupManager : BaseLookupManager
    {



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
            var codiceparlante = query.Root.Childs.Find("CodFamMg53");
            // Only 0 selects NoContains; any other value, not just 1, selects Contains. Both
            // compare CodFamMg53 against an empty string.
            if (SessionData.ParametriMagazzino.GestioneCodiceParlante == 0)
                query.ClauseRoot.AddCompareToValue(codiceparlante, CompareOperators.NoContains, string.Empty);
            else
                query.ClauseRoot.AddCompareToValue(codiceparlante, CompareOperators.Contains, string.Empty);
            return query;
        }




    }
}
