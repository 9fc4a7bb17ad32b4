using System.Collections.Generic;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Class to load entity descriptor informations.
    /// </summary>
    public interface IDescriptorLoader : IThesaurusProvider
    {
        /// <summary>
        /// Returns the descriptor for a business which name is provider
        /// </summary>
        /// <param name="bizName"></param>
        /// <returns></returns>
        MetaBiz RetrieveMetaBiz(string bizName);

        /// <summary>
        /// Returns a biz which contains the provided entity as a root
        /// </summary>
        /// <param name="rootEntityName"></param>
        /// <returns></returns>
        MetaBiz RetriveMetaBizFromEntityRoot(string rootEntityName);

        /// <summary>
        /// Return the entity metadata
        /// </summary>
        /// <param name="entityName"></param>
        /// <returns></returns>
        MetaEntity RetrieveMetaEntity(string entityName);

        /// <summary>
        /// Find the component this entity name belongs to
        /// </summary>
        /// <param name="bizName"></param>
        /// <returns></returns>
        string FindComponentNameFromBizName(string bizName);

        /// <summary>
        /// Finds all entities.
        /// </summary>
        /// <param name="fillEntities">If True, root ,entities and property descriptors will be loaded</param>
        /// <returns></returns>
        IEnumerable<MetaEntity> FindAllEntities(bool fillEntities);

    }
}
