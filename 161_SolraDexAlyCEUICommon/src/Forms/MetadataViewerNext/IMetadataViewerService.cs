/*
 * Internal metadata viewer contract: it exposes the current EntityName and starts an external
 * relation for a named entity.
 */
namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewerNext
{
    internal interface IMetadataViewerService
    {
        void StartExternalRelation(string entityName);

        string EntityName { get; }
    }
}
