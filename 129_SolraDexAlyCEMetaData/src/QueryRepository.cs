/*
 * Plain record holding a query's Guid id, description and XML text; every property is virtual, so
 * subclasses can override them.
 */
using System;

namespace SolraDex.AlyCE.MetaData
{
	public class QueryRepository
	{
		public virtual Guid Id { get; set; }

		public virtual string Description { get; set; }

		public virtual string Xml { get; set; }

	}
}
