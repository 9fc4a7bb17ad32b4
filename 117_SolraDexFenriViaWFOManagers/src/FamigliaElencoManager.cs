/*
 * Points the shared BaseManager query and XML conversion flow at the FamigliaElenco entity, and
 * returns FamigliaMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class FamigliaElencoManager : BaseManager
    {
        public const string ManagerEntityName = "FamigliaElenco";
        public const string ManagerRootEntityName = "FamigliaMG";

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
