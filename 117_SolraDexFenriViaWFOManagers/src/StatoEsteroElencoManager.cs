namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The stato estero elenco manager.
    /// </summary>
    public class StatoEsteroElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "StatoEsteroElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "StatoEsteroCO";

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
            // Points this list at the StatoEsteroCO entity.
            get { return ManagerRootEntityName; }
        }
    }
}
