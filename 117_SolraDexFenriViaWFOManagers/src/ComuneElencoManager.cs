namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The comune elenco manager.
    /// </summary>
    public class ComuneElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "ComuneElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "ComuneCO";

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
            // Points this list at the ComuneCO entity.
            get { return ManagerRootEntityName; }
        }
    }
}
