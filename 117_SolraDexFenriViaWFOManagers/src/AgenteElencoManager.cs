/*
 * Points the shared BaseManager query and XML conversion flow at the AgenteElenco entity, and
 * returns AgenteMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class AgenteElencoManager : BaseManager
    {
        public const string ManagerEntityName = "AgenteElenco";
        public const string ManagerRootEntityName = "AgenteMG";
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
