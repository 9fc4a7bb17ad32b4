/*
 * Points the shared BaseManager query and XML conversion flow at the EsclusioneSpesaElenco entity,
 * and returns EsclusioneSpesaMG as its root entity name.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class EsclusioneSpesaElencoManager : BaseManager
    {

        public const string ManagerEntityName = "EsclusioneSpesaElenco";
        public const string ManagerRootEntityName = "EsclusioneSpesaMG";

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
