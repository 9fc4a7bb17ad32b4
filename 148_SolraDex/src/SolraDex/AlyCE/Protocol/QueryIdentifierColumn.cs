#region

using System;
using System.Runtime.Serialization;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Rappresenta una colonna di risultato in una query.
	/// </summary>
	[DataContract]
	public class QueryIdentifierColumn
	{
		/// <summary>
		/// Crea una nuova colonna della query.
		/// </summary>
		/// <param name="alias">Alias</param>
		/// <param name="description">Descrizione</param>
		/// <param name="type">Tipo</param>
		/// <param name="hidden">True se la colonna è nascosta</param>
		/// <param name="rangeValueList">Lista di RangeValue associata alla colonna</param>
		public QueryIdentifierColumn(string alias, string description, Type type, RangeValueCollection rangeValueList, bool hidden = false)
		{
			// Type is required because TypeName and ToString paths dereference it; alias,
			// description and range list may be null.
			if (type == null)
				throw new ArgumentNullException("type");

			this.Alias = alias;
			this.Description = description;
			Type = type;
			RangeValueList = rangeValueList;
			Hidden = hidden;
			// Columns start accessible; only AccessDenied has a public setter, so callers outside
			// the assembly can change it later.
			AccessDenied = false;
		}

		/// <summary>
		/// Alias della colonna
		/// </summary>
		[DataMember]
		public string Alias
		{
			get;
			internal set;
		}

		/// <summary>
		/// True se la colonna è nascosta
		/// </summary>
		[DataMember]
		public bool Hidden
		{
			get; 
			internal set;
		}

		/// <summary>
		/// Marks a column the current user may not read; it is not set by any code in this library
		/// beyond the constructor default.
		/// </summary>
		[DataMember]
		public bool AccessDenied
		{
			get;
			set;
		}

		/// <summary>
		/// Descrizione della colonna
		/// </summary>
		[DataMember]
		public string Description
		{
			get; 
			internal set;
		}

		/// <summary>
		/// Tipo archiviato
		/// </summary>
		[DataMember, Obsolete("WCF", true)]
		internal string TypeName
		{
			// Serialization carries the type as its full name because Type itself is not a data
			// contract member; Obsolete with error true blocks direct use in code.
			get { return Type.FullName; }
			// On deserialization a full name without assembly qualifier that does not resolve in the
			// core or this assembly is looked up in the assemblies loaded in the current domain.
			set
			{
				Type = System.Type.GetType(value);
				if (Type == null)
					foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
						if ((Type = assembly.GetType(value)) != null)
							break;
			}
		}

		/// <summary>
		/// Tipo della colonna.
		/// </summary>
		public Type Type
		{
			get;
			private set;
		}

		/// <summary>
		/// Lista RangeValue associata alla colonna
		/// </summary>
		[DataMember]
		public RangeValueCollection RangeValueList
		{
			get;
			internal set;
		}

		/// <summary>
		/// Formati personalizzati per visualizzazione dei campi Currency e Date & Time.
		/// Codifica: Indicare il tipo di dato seguito dalla maschera da applicare. I valori attualmente gestiti sono:
		/// "d" - Cifra decimali definite in anagrafica utente
		/// "p" - Prezzo definito in anagrafica utente
		/// "q" - Quantità definita in anagrafica utente
		/// "c" - Importo di riga definito in anagrafica utente
		/// "D" - Date secondo il formato dei dati dell'utente corrente
		/// "T" - Formato lungo data con ora
		/// 
		/// Personalizzazioni: Per utilizzare dei formati personalizzati anzichè quelli definiti in anagrafica utente, 
		/// seguire lo stesso principio dei tipi Currency e Date & Time, ma associarlo al tipo di campo "Text" dando come output mask una stringa nel formato: 
		/// FORMATVER:1|TYPE:''|MASK:''
		/// 
		///Significato attributi
		///- FORMATVER - Indica la versione del formatter usata. Attualmente la versione è 1
		///- TYPE - Indica il tipo di campo formattato. I valori possibili sono: 
		///    - "d" : CurrencyDecimals
		///    - "p" : CurrencyPurchasePrices 
		///    - "q" : CurrencyQuantity 
		///    - "c" : CurrencyAmounts 
		///    - "D" - Date 
		///    - "T" - Long Time 
		///- MASK - Definisce la mascherà da utilizzare.
		/// </summary>
		[DataMember]
		public string OutputMask
		{
			// Free-form mask string; its format is interpreted by the display layer, not here.
			get;
			set;
		}

		public override string ToString()
		{
			// Alias is the display text, so debugger and list controls show the column alias.
			return Alias;
		}
		
	}
}
