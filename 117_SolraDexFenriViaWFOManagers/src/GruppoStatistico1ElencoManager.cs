/*
 * Points the shared BaseManager query and XML conversion flow at the GruppoStatistico1Elenco
 * entity, and returns GruppoStatistico1MG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class GruppoStatistico1ElencoManager : BaseManager
    {

        public const string ManagerEntityName = "GruppoStatistico1Elenco";
        public const string ManagerRootEntityName = "GruppoStatistico1MG";

        public override string EntityName
        {
            get { return ManagerEntityName; }
        }

        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }

    }
}
