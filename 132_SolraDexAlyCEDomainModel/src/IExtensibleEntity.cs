namespace SolraDex.AlyCE.DomainModel
{
    using System;
    using SolraDex.AlyCE.MetaData.Descriptors;

    /// <summary>
    /// Define the interface for entities that handle more info via <see cref="IExtension"/>
    /// or external relations.
    /// </summary>
    public interface IExtensibleEntity
    {
        /// <summary>
        /// Returns the entity descriptor.
        /// </summary>
        /// <returns>The current <see cref="SolraDex.AlyCE.MetaData.Descriptors.IEntityDescriptor"/> instance.</returns>
        IEntityDescriptor GetEntityDescriptor();

        /// <summary>
        /// Returns the value of the specified property.
        /// </summary>
        /// <param name="propertyName">The name of the property to get.</param>
        /// <returns>The <see cref="T:System.Object"/> value of the property.</returns>
        object GetExtensionPropertyValue(string propertyName);

        /// <summary>
        /// Aggiunge l'entita' esterna alla proprieta' indicata.
        /// </summary>
        /// <param name="navigationPropertyName">La proprieta' di navigazione.</param>
        /// <param name="externalEntity">L'entita' esterna da sincronizzare.</param>
        void AddExternalEntity(string navigationPropertyName, BaseEntity externalEntity);
    }
}
