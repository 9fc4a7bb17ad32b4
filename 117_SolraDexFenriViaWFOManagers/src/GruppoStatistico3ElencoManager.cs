/*
 * Points the shared BaseManager query and XML conversion flow at the GruppoStatistico3Elenco
 * entity, and returns GruppoStatistico3MG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class GruppoStatistico3ElencoManager : BaseManager
    {

        public const string ManagerEntityName = "GruppoStatistico3Elenco";
        public const string ManagerRootEntityName = "GruppoStatistico3MG";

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
