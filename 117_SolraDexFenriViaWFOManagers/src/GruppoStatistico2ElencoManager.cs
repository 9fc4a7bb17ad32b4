/*
 * Points the shared BaseManager query and XML conversion flow at the GruppoStatistico2Elenco
 * entity, and returns GruppoStatistico2MG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class GruppoStatistico2ElencoManager : BaseManager
    {

        public const string ManagerEntityName = "GruppoStatistico2Elenco";
        public const string ManagerRootEntityName = "GruppoStatistico2MG";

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
