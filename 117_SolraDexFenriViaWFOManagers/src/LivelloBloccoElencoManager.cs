namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The livello blocco elenco manager.
    /// </summary>
    public class LivelloBloccoElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "LivelloBloccoElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "LivelloBloccoMG";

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
            // Points this list at the LivelloBloccoMG entity.
            get { return ManagerRootEntityName; }
        }

    }
}
