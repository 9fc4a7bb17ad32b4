namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The banca aziendale elenco manager.
    /// </summary>
    public class BancaAziendaleElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "BancaAziendaleElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "AziendaBancaCO";

        /// <summary>
        /// The entity name.
        /// </summary>
        public override string EntityName
        {
            // The public name of the list; records come from the root entity.
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            // Points this list at AziendaBancaCO, whose name differs from the list name.
            get { return ManagerRootEntityName; }
        }
    }
}
