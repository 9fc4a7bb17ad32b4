#region

using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Shared;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Rappresenta un risultato di una query.
	/// </summary>
	[DataContract]
	public class QueryResult
	{
		/// <summary>
		/// Parameterless constructor kept private for the serializer.
		/// </summary>
		private QueryResult()
		{
		}

		/// <summary>
		/// Crea un nuovo risultato di query
		/// </summary>
		/// <param name="columnsList">Elenco delle colonne del risultato.</param>
		/// <param name="pageNumber">Numero della pagina corrente.</param>
		/// <param name="reader">Datareader di origine dati</param>
		public QueryResult(QueryIdentifierColumnList columnsList, int pageNumber, IDataReader reader)
			: this(columnsList, pageNumber)
		{
			// Every column alias must exist in the reader; GetOrdinal throws
			// IndexOutOfRangeException for a missing one.
			while (reader.Read())
			{
				var row = Data.AddNew();

				foreach (var col in Columns)
				{
					//Qui accodo la riga
					var name = col.Alias;
					var val = reader.GetValue(reader.GetOrdinal(col.Alias));
					// DBNull is stored as null so consumers test only for null.
					if (val == DBNull.Value)
						row[name] = null;
					else
						row[name] = val;
				}
			}
		}

		public QueryResult(QueryIdentifierColumnList columnsList, int pageNumber, IEnumerable<IDataRecord> data)
		{
			Columns = columnsList;
			PageNumber = pageNumber;
			Data = new QueryResultData(this);

			// The sequence is materialized once unless it is already a list, so a lazy query is
			// enumerated only once.
			foreach (var dataRow in (data as IList<IDataRecord> ?? data.ToList()))
			{
				var row = Data.AddNew();

				foreach (var col in Columns)
				{
					//Qui accodo la riga
					var name = col.Alias;
					if (dataRow[name] == DBNull.Value)
						row[name] = null;
					else
						row[name] = dataRow[name];
				}
			}
		}

		/// <summary>
		/// Crea un nuovo risultato di query vuoto
		/// </summary>
        /// <param name="cols">Elenco delle colonne del risultato.</param>
		/// <param name="pageNumber">Numero della pagina corrente.</param>
		public QueryResult(QueryIdentifierColumnList cols, int pageNumber)
		{
			Columns = cols;
			PageNumber = pageNumber;
			Data = new QueryResultData(this);
		}

		/// <summary>
		/// Elenco delle colonne del risultato
		/// </summary>
		[DataMember]
		public QueryIdentifierColumnList Columns
		{
			get; 
			private set;
		}

		/// <summary>
		/// Numero della pagina rappresentata
		/// </summary>
		[DataMember]
		public int PageNumber
		{
			get;
			private set;
		}

		/// <summary>
		/// Crea un nuovo risultato di query a partire da una collezione di entità
		/// </summary>
		/// <param name="columnsList">Elenco delle colonne del risultato.</param>
		/// <param name="pageNumber">Numero della pagina corrente.</param>
		/// <param name="entityCollection">Collezioni di entità oggetto della conversione</param>
		public QueryResult(QueryIdentifierColumnList columnsList, int pageNumber, IEnumerable<IGetPropertyValue> entityCollection)
		{
			Columns = columnsList;
			PageNumber = pageNumber;
			Data = new QueryResultData(this);

			// A null entity collection gives an empty result instead of throwing.
			if (entityCollection != null)
				foreach (var c in entityCollection)
					_data.AddNew().ExternalObject = c;
		}

		[DataMember]
		public QueryResultData Data
		{
			get { return _data; }
			private set
			{
				_data = value;
				// Rebinds parent links after deserialization, when the serializer sets Data on an
				// object built without constructors.
				SetHeader();
			}
		}

		private QueryResultData _data;

		private void SetHeader()
		{
			// Already bound data is left alone, so constructor-built data is not walked twice.
			if (_data.Parent != null) return;

			_data.Parent = this;

			foreach (var item in _data)
				item.Parent = _data;
		}
	}

}
