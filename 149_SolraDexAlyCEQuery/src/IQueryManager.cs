/*
 * Contract for loading, saving and deleting query descriptors by Guid or item descriptor, and for
 * executing them into a full result or only a long count.
 */
using System;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Query
{
	public interface IQueryManager
	{
		QueryDescriptor GetQueryDescriptor(Guid id);

		bool Delete(Guid id);

		void Save(QueryDescriptor query);

		QueryDescriptor GetQueryDescriptor(IQueryDescriptorItemDescriptor item);

		QueryResult Execute(QueryDescriptor query);
		long ExecuteCount(QueryDescriptor query);

        void SetEntityKey(QueryDescriptor query, QueryDescriptorNode nodeEntity);
	}
}
