/*
 * Points the shared BaseManager query and XML conversion flow at the GruppoArticoliElenco entity,
 * and returns GruppoArticoliMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class GruppoArticoliElencoManager : BaseManager
    {

        public const string ManagerEntityName = "GruppoArticoliElenco";
        public const string ManagerRootEntityName = "GruppoArticoliMG";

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
