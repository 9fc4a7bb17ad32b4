/*
 * Declares boolean checks of an entity, a base entity or a named property; any use fails
 * compilation.
 */
using System;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Dal
{
    [Obsolete("non supportata", true)]
    public interface IValidatableDal<in TEntity> where TEntity : class, IEntity, new()
    {
        bool Validate(TEntity item);

        bool ValidateEntity(BaseEntity item);

        bool ValidateProperty(string propertyName, BaseEntity entity);
    }
}
