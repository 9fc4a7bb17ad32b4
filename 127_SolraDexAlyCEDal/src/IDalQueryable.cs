/*
 * Declares a query contract over entities that takes expressions, with find, first and single
 * lookups. Because the Obsolete attribute's error flag is true, any use of the interface is a
 * compile error.
 */
using System;
using System.Linq.Expressions;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Dal
{
	[Obsolete("non supportata", true)]
	public interface IDalQueryable<TEntity> where TEntity : BaseEntity, IEntity, new()
	{
		System.Collections.Generic.IEnumerable<TEntity> Find(Expression<Func<TEntity, bool>> expression);
		System.Collections.Generic.IEnumerable<TEntity> Find(Expression<Func<TEntity, bool>> expression, Expression<Func<TEntity, object>> include);
		/// <summary>
		/// This overload names the properties to include as strings rather than as a lambda.
		/// </summary>
		System.Collections.Generic.IEnumerable<TEntity> Find(Expression<Func<TEntity, bool>> expression, string[] propertiesToInclude);
		TEntity FirstOrDefault(Expression<Func<TEntity, bool>> expression);
		TEntity First(Expression<Func<TEntity, bool>> expression);
		TEntity Single(Expression<Func<TEntity, bool>> expression);
		TEntity SingleOrDefault(Expression<Func<TEntity, bool>> expression);
	}
}
