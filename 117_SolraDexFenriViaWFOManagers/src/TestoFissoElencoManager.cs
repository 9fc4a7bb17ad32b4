/*
 * Points the shared BaseManager query and XML conversion flow at the TestoFissoElenco entity, and
 * returns TestoFissoMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class TestoFissoElencoManager : BaseManager
    {

        public const string ManagerEntityName = "TestoFissoElenco";
        public const string ManagerRootEntityName = "TestoFissoMG";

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
