namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The raggruppamento 2 elenco manager.
    /// </summary>
    public class Raggruppamento2ElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "Raggruppamento2Elenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "Raggruppamento2MG";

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
            // Points this list at the Raggruppamento2MG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
