/*
 * Points the shared BaseManager query and XML conversion flow at the ValutaElenco entity, and
 * returns ValutaCO as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class ValutaElencoManager : BaseManager
    {

        public const string ManagerEntityName = "ValutaElenco";
        public const string ManagerRootEntityName = "ValutaCO";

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
