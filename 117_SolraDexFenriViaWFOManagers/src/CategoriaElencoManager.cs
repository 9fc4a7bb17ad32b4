namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The categoria elenco manager.
    /// </summary>
    public class CategoriaElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "CategoriaElenco";

        /// <summary>
        /// The manager roo entity name.
        /// </summary>
        public const string ManagerRootEntityName = "CategoriaMG";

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
            // Points this list at the CategoriaMG entity.
            get { return ManagerRootEntityName; }
        }
    }
}
