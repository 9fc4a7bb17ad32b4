using System;
using Ox.Sys;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using System.ComponentModel;
using Ox.Utilities;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Entity that contains the quantity.
	/// </summary>
	[System.Serializable]
	[XmlRoot("Quantity")]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public sealed class QuantityEntity : OxObject, IQuantityEntity
	{
		#region constructor(s)

		/// <summary>
		/// Internal so that only code in this assembly creates instances; Value and Append both
		/// start null until set.
		/// </summary>
		internal QuantityEntity() {}

		#endregion

		#region IQuantityEntity Members

		/// <summary>
		/// Null leaves the append-or-overwrite choice unset, which is distinct from an explicit
		/// false.
		/// </summary>
		private Boolean? append;
		/// <summary>
		/// Null means no quantity was supplied, which is not the same as a quantity of zero.
		/// </summary>
		private Nullable<Int32> value;

		/// <summary>
		/// The quantity value
		/// </summary>
		public Int32? Value
		{
			get{ return value; }
			set{ this.value = value; }
		}

		/// <summary>
		/// Specifies if quantity should be appended (on quantity update) or overwritten (on product update).
		/// </summary>
		public Boolean? Append
		{
			get{ return this.append; }
			set{ this.append = value; }
		}

		#endregion
	}
}
