/*
 * Defines the fluent call chain that describes which internal and external relations of an entity
 * to include. No method records or checks anything: each returns the incoming level unchanged or a
 * new empty placeholder of the right interface, so chains only have to type-check.
 * DeserializationLevelVisitor reads such chains from an expression tree by method name and by the
 * selected property, and it never runs these bodies. The "And" variants switch the generic type to
 * the child, so calls that follow select properties of the child.
 */
namespace SolraDex.AlyCE.Dal.DeserializationLevel
{
    using System;
    using System.Linq.Expressions;

    using SolraDex.AlyCE.DomainModel;

    public static class DeserializationLevelExtension
    {
        /// <summary>
        /// Empty placeholder returned wherever the chain must continue on a different entity type,
        /// since the incoming level cannot be reused there.
        /// </summary>
        private class FakeDeserializationLevel<T> : IDeserializationLevel<T>
        { }

        private class FakeExternalDeserializationLevel<T> : IExternalDeserializationLevel<T>
        { }

        /// <summary>
        /// Returns the same level, so further calls still select properties of TEntity; the
        /// expression argument is never evaluated or stored.
        /// </summary>
        public static IDeserializationLevel<TEntity> WithInternal<TEntity, TChild>(
            this IDeserializationLevel<TEntity> level,
            Expression<Func<TEntity, EntityCollection<TChild>>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return level;
        }

        /// <summary>
        /// The incoming level is discarded and a placeholder typed to TChild is returned, so the
        /// next call in the chain selects properties of the child entity.
        /// </summary>
        public static IDeserializationLevel<TChild> WithInternalAnd<TEntity, TChild>(
             this IDeserializationLevel<TEntity> level,
             Expression<Func<TEntity, EntityCollection<TChild>>> expression)
             where TEntity : class, IEntity
             where TChild : class, IEntity
        {
            return new FakeDeserializationLevel<TChild>();
        }

        public static IDeserializationLevel<TEntity> WithSingleInternal<TEntity, TChild>(
            this IDeserializationLevel<TEntity> level,
            Expression<Func<TEntity, TChild>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return level;
        }

        public static IDeserializationLevel<TChild> WithSingleInternalAnd<TEntity, TChild>(
             this IDeserializationLevel<TEntity> level,
             Expression<Func<TEntity, TChild>> expression)
             where TEntity : class, IEntity
             where TChild : class, IEntity
        {
            return new FakeDeserializationLevel<TChild>();
        }

        /// <summary>
        /// Moves the chain from a plain level to an external level; in this class only WithExternal
        /// and WithExternalAnd accept an external level, so a chain can continue only with those
        /// calls.
        /// </summary>
        public static IExternalDeserializationLevel<TEntity> WithExternal<TEntity, TChild>(
            this IDeserializationLevel<TEntity> level, Expression<Func<TEntity, TChild>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return new FakeExternalDeserializationLevel<TEntity>();
        }

        public static IExternalDeserializationLevel<TEntity> WithExternal<TEntity, TChild>(
            this IExternalDeserializationLevel<TEntity> level,
            Expression<Func<TEntity, TChild>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return new FakeExternalDeserializationLevel<TEntity>();
        }

        public static IDeserializationLevel<TChild> WithExternalAnd<TEntity, TChild>(
            this IDeserializationLevel<TEntity> level, Expression<Func<TEntity, TChild>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return new FakeDeserializationLevel<TChild>();
        }

        /// <summary>
        /// Returns from an external level to a plain level typed to the child, which makes internal
        /// calls available again, now on TChild.
        /// </summary>
        public static IDeserializationLevel<TChild> WithExternalAnd<TEntity, TChild>(
            this IExternalDeserializationLevel<TEntity> level,
            Expression<Func<TEntity, TChild>> expression)
            where TEntity : class, IEntity
            where TChild : class, IEntity
        {
            return new FakeDeserializationLevel<TChild>();
        }
    }
}
