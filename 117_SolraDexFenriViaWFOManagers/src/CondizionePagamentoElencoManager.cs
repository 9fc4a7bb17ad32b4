/*
 * Points the shared BaseManager query and XML conversion flow at the CondizionePagamentoElenco
 * entity, and returns CondizionePagamentoCO as its root entity name through RootEntityName.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    public class CondizionePagamentoElencoManager : BaseManager
    {

        public const string ManagerEntityName = "CondizionePagamentoElenco";
        public const string ManagerRootEntityName = "CondizionePagamentoCO";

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
