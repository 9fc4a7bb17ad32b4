namespace SolraDex.AlyCE.Query
{
	/// <summary>
	/// Builds query descriptor node trees from entity metadata.
	/// </summary>
	public interface IMetadataInspector
	{
		QueryDescriptorNode GetRoot(string entityName);

		void PopulateChilds(QueryDescriptorNode parent);
		void PopulateChildsProperties(QueryDescriptorNode parent);
		void PopulateChildsPropertiesLinked(QueryDescriptorNode parent);

        /// <summary>
        ///  during editing is wise to also clean dependent nodes.
        /// </summary>
        /// <param name="restorable"> restorable: means that node should be restored by lookup view if still valid.</param>
        void CleanUnused(QueryDescriptor query, bool restorable= false);

        /// <summary>
        /// Forse aggiornamento del descrittore inserendo i campi che esistono nel metadata, ma mancnati nel descrittore.
        /// </summary>
        void PopulateChildsMissing(QueryDescriptor query);
    }
}
