/*
 * Points the shared BaseManager query and XML conversion flow at the GruppoStatistico4Elenco
 * entity, and returns GruppoStatistico4MG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class GruppoStatistico4ElencoManager : BaseManager
    {

        public const string ManagerEntityName = "GruppoStatistico4Elenco";
        public const string ManagerRootEntityName = "GruppoStatistico4MG";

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
