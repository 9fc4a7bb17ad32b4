namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// List manager for fixed texts; the name must match its IoC registration key.
    /// </summary>
    public class ObberaFissoElencoManager : BaseManager
    {

        public const string ManagerEntityName = "ObberaFissoElenco";
        public const string ManagerRootEntityName = "ObberaFissoMG";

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
