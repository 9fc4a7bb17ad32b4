namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The raggruppamento 1 elenco manager.
    /// </summary>
    public class Raggruppamento1ElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "Raggruppamento1Elenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "Raggruppamento1MG";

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
            // Points this list at the Raggruppamento1MG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
