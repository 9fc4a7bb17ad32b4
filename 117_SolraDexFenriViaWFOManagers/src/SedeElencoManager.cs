/*
 * Points the shared BaseManager query and XML conversion flow at the SedeElenco entity, and
 * returns SedeCO as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class SedeElencoManager : BaseManager
    {

        public const string ManagerEntityName = "SedeElenco";
        public const string ManagerRootEntityName = "SedeCO";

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
