#region

using System.Runtime.Serialization;

#endregion

namespace SolraDex.AlyCE.Protocol
{
	/// <summary>
	/// Elemento di una picklist: valore, descrizione e codice.
	/// </summary>
	[DataContract(IsReference = true)]
	public class RangeValueItem
	{
		/// <summary>
		/// Valore dell'elemento
		/// </summary>
		[DataMember]
		public string Value { get; set; }

		/// <summary>
		/// Descrizione dell'elemento
		/// </summary>
		[DataMember]
		public string Description { get; set; }

		/// <summary>
		/// Codice dell'elemento
		/// </summary>
		[DataMember]
		public string Code { get; set; }

		/// <summary>
		/// An item compares as text by its value.
		/// </summary>
		public static explicit operator string(RangeValueItem item)
		{
			return item == null ? null : item.Value;
		}
	}
}
