namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The macroarea elenco manager.
    /// </summary>
    public class MacroareaElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "MacroareaElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "MacroAreaMG";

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
            // Points this list at MacroAreaMG, whose spelling differs from the list name.
            get { return ManagerRootEntityName; }
        }
    }
}
