/*
 * Points the shared BaseManager query and XML conversion flow at the SpesaVariaElenco entity, and
 * returns SpesaVariaMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class SpesaVariaElencoManager : BaseManager
    {

        public const string ManagerEntityName = "SpesaVariaElenco";
        public const string ManagerRootEntityName = "SpesaVariaMG";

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
