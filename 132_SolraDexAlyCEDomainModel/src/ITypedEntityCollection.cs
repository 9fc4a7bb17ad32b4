namespace SolraDex.AlyCE.DomainModel
{
    using System.Collections.Generic;
    using System.ComponentModel;

    /// <summary>
    /// An entity collection whose items are of type TEntity.
    /// </summary>
    public interface ITypedEntityCollection<TEntity> : IList<TEntity>, IEntityCollection, INotifyPropertyChanged
        where TEntity : class, IEntity
    {
    }
}
