namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The area elenco manager.
    /// </summary>
    public class AreaElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "AreaElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "AreaMG";

        /// <summary>
        /// The entity name.
        /// </summary>
        public override string EntityName
        {
            // The public name of the list; the data comes from the root entity below.
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            // Points this list at the AreaMG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
