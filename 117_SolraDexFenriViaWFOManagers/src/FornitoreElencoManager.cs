namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The fornitore elenco manager.
    /// </summary>
    public class FornitoreElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "FornitoreElenco";

        /// <summary>
        /// The manager root entity name.
        /// </summary>
        public const string ManagerRootEntityName = "ClienteFornitoreMG";

        /// <summary>
        /// The entity name.
        /// </summary>
        public override string EntityName
        {
            // Exposes the supplier list under a name of its own; RootEntityName identifies the
            // underlying customer and supplier entity.
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            // This root is shared with the customer and supplier managers.
            get { return ManagerRootEntityName; }
        }
    }
}
