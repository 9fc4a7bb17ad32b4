/*
 * Points the shared BaseManager query and XML conversion flow at the DepositoElenco entity, and
 * returns DepositoMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class DepositoElencoManager : BaseManager
    {

        public const string ManagerEntityName = "DepositoElenco";
        public const string ManagerRootEntityName = "DepositoMG";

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
