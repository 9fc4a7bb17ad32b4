/*
 * Points the shared BaseManager query and XML conversion flow at the MarcaElenco entity, and
 * returns MarcaMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class MarcaElencoManager : BaseManager
    {

        public const string ManagerEntityName = "MarcaElenco";
        public const string ManagerRootEntityName = "MarcaMG";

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
