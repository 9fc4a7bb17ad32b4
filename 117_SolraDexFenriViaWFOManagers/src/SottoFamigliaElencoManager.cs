/*
 * Points the shared BaseManager query and XML conversion flow at the SottoFamigliaElenco entity,
 * and returns SottoFamigliaMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class SottoFamigliaElencoManager : BaseManager
    {
        public const string ManagerEntityName = "SottoFamigliaElenco";
        public const string ManagerRootEntityName = "SottoFamigliaMG";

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
