/*
 * Points the shared BaseManager query and XML conversion flow at the SottoGruppoArticoliElenco
 * entity, and returns SottoGruppoArticoliMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class SottoGruppoArticoliElencoManager : BaseManager
    {
        public const string ManagerEntityName = "SottoGruppoArticoliElenco";
        public const string ManagerRootEntityName = "SottoGruppoArticoliMG";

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
