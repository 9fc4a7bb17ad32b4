/*
 * Lookup of GruppoArticoliMG that narrows the base query by CodFamMg53 and CodSfamMg54, according
 * to the ParametriMagazzino session setting.
 */
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Managers;

namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    /// <summary>
    /// This is the application logic container. (control structure)
    /// </summary>
    //SolraDex.Alyante.GruppoArticoliMG
    public class GruppoArticoliMGLookupManager : BaseLookupManager
    {
        public override string EntityName
        {
            get
            {
                return "GruppoArticoliMG";
            }
        }

        protected override QueryDescriptor GetQueryDescriptor()
        {
            var query = base.GetQueryDescriptor();
            // Both child nodes are found on the query root so that comparisons can be added
            // against them.
            var famiglie =
                query.Root.Childs.Find("CodFamMg53");
            var sottoFamiglie =
                query.Root.Childs.Find("CodSfamMg54");

            // When GestioneCodiceParlante is 0, both codes are compared Equal to an empty string.
            // With any other value, for example 1, both are compared Different from it.
            if (FrameworkServices.SessionData.ParametriMagazzino.GestioneCodiceParlante == 0)
            {
                query.ClauseRoot.AddCompareToValue(
                    famiglie,
                    SolraDex.AlyCE.Protocol.CompareOperators.Equal, string.Empty);
                query.ClauseRoot.AddCompareToValue(
                    sottoFamiglie,
                    SolraDex.AlyCE.Protocol.CompareOperators.Equal, string.Empty);
            }
            else
            {
                query.ClauseRoot.AddCompareToValue(
                    famiglie,
                    SolraDex.AlyCE.Protocol.CompareOperators.Different, string.Empty);
                query.ClauseRoot.AddCompareToValue(
                    sottoFamiglie,
                    SolraDex.AlyCE.Protocol.CompareOperators.Different, string.Empty);
            }

            // The query is returned with both comparisons added to its clause root.
            return query;
        }
    }
}
