namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The zona elenco manager.
    /// </summary>
    public class ZonaElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "ZonaElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "ZonaMG";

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
            // Points this list at the ZonaMG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
