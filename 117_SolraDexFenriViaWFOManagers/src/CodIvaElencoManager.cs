/*
 * Points the shared BaseManager query and XML conversion flow at the CodIvaElenco entity, and
 * returns CodIvaCO as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class CodIvaElencoManager : BaseManager
    {

        public const string ManagerEntityName = "CodIvaElenco";
        public const string ManagerRootEntityName = "CodIvaCO";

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
