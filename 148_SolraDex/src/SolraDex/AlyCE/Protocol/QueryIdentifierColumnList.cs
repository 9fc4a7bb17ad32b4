#region

using System.Collections.Generic;
using System.Runtime.Serialization;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Collezione di colonne di una query di risultato.
	/// </summary>
	[CollectionDataContract]
	public class QueryIdentifierColumnList : List<QueryIdentifierColumn>
	{
		/// <summary>
		/// Aggiunge una nuova colonna alla query.
		/// </summary>
		/// <param name="column"></param>
		public new void Add(QueryIdentifierColumn column)
		{
			// The alias dictionary is filled first, so a duplicate or null alias throws before the
			// column reaches the list, keeping both in step.
			_data.Add(column.Alias, column);
			base.Add(column);
		}

		/// <summary>
		/// Restituisce la colonna che ha l'alias indicato.
		/// </summary>
		/// <param name="alias">Alias della colonna</param>
		/// <returns>Colonna trovata, altrimenti null</returns>
		public QueryIdentifierColumn this[string alias]
		{
			get
			{
				// Missing alias returns null rather than throwing; a null alias still throws from
				// ContainsKey.
				if (!ContainsAlias(alias)) return null;
				return _data[alias];
			}
		}

	    /// <summary>
		/// Verifica se esiste la colonna con l'alias indicato.
		/// </summary>
		/// <param name="alias">Alias della colonna</param>
		/// <returns>True se la colonna esiste, altrimenti Falso</returns>
		public bool ContainsAlias(string alias)
		{
			return _data.ContainsKey(alias);
		}

		/// <summary>
		/// Restituisce l'indice della colonna con l'alias indicato
		/// </summary>
		/// <param name="alias"></param>
		/// <returns></returns>
		public int IndexOf(string alias)
		{
			QueryIdentifierColumn col = this[alias];
			if (col == null) return -1;
			// Lookup goes through the dictionary then a linear reference search of the list, so
			// columns added via AddRange or Insert bypass the dictionary and return -1.
			return base.IndexOf(col);
		}

		/// <summary>
		/// The dictionary is serialized alongside the list items so alias lookup works after
		/// deserialization without a rebuild.
		/// </summary>
		[DataMember]
		private Dictionary<string, QueryIdentifierColumn> _data = new Dictionary<string, QueryIdentifierColumn>();

	}
}
