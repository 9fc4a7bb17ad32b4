#region

using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Rappresenta una riga di un dataset ottenuto con una query.
	/// </summary>
	[CollectionDataContract]
	public class QueryResultDataRow : List<object>, IGetPropertyValue
	{
		private QueryResultData _parent;
		protected QueryResultDataRow()
		{
		}

		[DataMember]
		protected internal QueryResultData Parent
		{
			get { return _parent; }
			set { _parent = value; }
		}

		internal QueryResultDataRow(QueryResultData parent)
		{
			_parent = parent;
			// The row gets one null slot per column; without a parent or columns it stays empty
			// and indexed writes by position throw.
			if (parent != null && parent.Parent != null && parent.Parent.Columns != null)
				AddRange(new object[parent.Parent.Columns.Count]);
		}

		public IGetPropertyValue ExternalObject { get; internal set; }

		public QueryIdentifierColumnList Header
		{
			// Throws NullReferenceException if the row or its data was built without a parent.
			get { return _parent.Parent.Columns; }
		}

		private object GetValueFromEntity(IGetSetDescrPropertyValue entity, string propertyPath)
		{
			object value = null;
			IGetSetDescrPropertyValue current = entity;
			// A path like "X_Customer_Name|n" walks Customer then Name; the first token is skipped
			// and text after the last pipe in each token is dropped.
			var tokens = propertyPath.Split('_');
			for (int i = 1; i < tokens.Length; i++)
			{
				propertyPath = tokens[i];
				if (propertyPath.Contains("|"))
				{
					int pipeIndex = propertyPath.LastIndexOf('|');
					propertyPath = propertyPath.Substring(0, pipeIndex);
				}
				value = current.GetPropertyValue(propertyPath);
				// A null link anywhere in the path ends the walk with null.
				if (value == null)
					return null;
				// A value that is not a further entity makes the next step throw on a null
				// current.
				current = value as IGetSetDescrPropertyValue;
			}
			// A path with no underscore is read directly from the entity as a whole.
			if (tokens.Length == 1)
				value = current.GetPropertyValue(propertyPath);
			return value;
		}

		/// <summary>
		/// Restituisce il valore di una colonna in base all'indice della colonna.
		/// </summary>
		/// <param name="key">Indice della colonna.</param>
		/// <returns>Valore della colonna.</returns>
		public new object this[int key]
		{
			get
			{
				if (ExternalObject == null)
					return base[key];
				// Entity rows map the position to the column alias and read by name.
				return this[Header[key].Alias];
			}
		}

		/// <summary>
		/// Imposta o restituisce il valore di una colonna in base al nome della colonna.
		/// </summary>
		/// <param name="key">Nome della colonna.</param>
		/// <returns>Valore della colonna, null se la colonna non è presente.</returns>
		public object this[string key]
		{
			get
			{
				if (ExternalObject != null)
				{
					var gsdpv = ExternalObject as IGetSetDescrPropertyValue;
					if (gsdpv != null)
						return GetValueFromEntity(gsdpv, key);
					return ExternalObject.GetPropertyValue(key);
				}
				int index = Header.IndexOf(key);
				if (index == -1) return null;
				return this[index];
			}
			set
			{
				// Writes go to the entity only if it supports setting; otherwise they fall through
				// to the local slots, which entity reads never see.
				var gpv = ExternalObject as IGetSetPropertyValue;
				if (gpv != null)
				{
					gpv.SetPropertyValue(key, value);
					return;
				}
				int index = Header.IndexOf(key);
				// Unknown column names are ignored on write.
				if (index == -1) return;
				base[index] = value;
			}
		}

		object IGetPropertyValue.GetPropertyValue(string propertyName)
		{
			return this[propertyName];
		}
	}
}
