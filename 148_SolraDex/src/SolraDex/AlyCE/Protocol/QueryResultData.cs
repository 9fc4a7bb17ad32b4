/*
 * Holds the rows of a QueryResult in order; AddNew binds each new row to this list, so the row
 * adds one null slot per column of the parent result.
 */
#region

using System.Collections.Generic;
using System.Runtime.Serialization;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	[CollectionDataContract]
	public class QueryResultData : List<QueryResultDataRow>
	{
		private QueryResult _parent;

		private QueryResultData()
		{
		}

		/// <summary>
		/// QueryResult calls this before adding any row.
		/// </summary>
		internal QueryResultData(QueryResult parent)
		{
			_parent = parent;
		}

		[DataMember]
		protected internal QueryResult Parent
		{
			get { return _parent; }
			set { _parent = value; }
		}

		/// <summary>
		/// Aggiunge una nuova riga al risultato.
		/// </summary>
		/// <returns></returns>
		public QueryResultDataRow AddNew()
		{
			var ris = new QueryResultDataRow(this);
			Add(ris);
			return ris;
		}
	}
}
