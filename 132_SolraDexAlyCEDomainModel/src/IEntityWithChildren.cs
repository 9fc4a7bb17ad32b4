namespace SolraDex.AlyCE.DomainModel
{
    using System.Collections.Generic;

    /// <summary>
    /// Interfaccia delle entities con collezioni figlie.
    /// </summary>
    internal interface IEntityWithChildren
    {
        /// <summary>
        /// Ottiene le collezioni figlie di questa entity.
        /// </summary>
        List<IEntityCollection> Children { get; }
    }
}
