namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The raggruppamento 3 elenco manager.
    /// </summary>
    public class Raggruppamento3ElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "Raggruppamento3Elenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "Raggruppamento3MG";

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
            // Points this list at the Raggruppamento3MG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
