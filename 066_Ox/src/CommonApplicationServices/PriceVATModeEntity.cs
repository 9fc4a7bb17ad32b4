using System;
using Ox.Sys;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Utilities;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;



namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Used to contain the "GetPriceVAT" data.  
	/// The Value property is the price, VATIncluded is true if the price includes VAT.
	/// </summary>
	[System.Serializable]
	[XmlRoot("PriceVAT")]
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public sealed class PriceVATModeEntity : OxObject, IPriceVATModeEntity
	{
		#region constructor(s)

		/// <summary>
		/// Internal so that only this assembly creates instances; VATIncluded defaults to false
		/// until set.
		/// </summary>
		internal PriceVATModeEntity() {}

		#endregion

		#region IPriceVATModeEntity Members

		/// <summary>
		/// Plain bool, so an unset flag reads as false, meaning tax is not included.
		/// </summary>
		private bool vATIncluded;
		/// <summary>
		/// Null means no price was supplied; zero is a real price.
		/// </summary>
		private Double? value;

		/// <summary>
		/// The gross price to be used in the sale computation 
		/// </summary>
		public Double? Value
		{
			get{ return value; }
			set{ this.value = value; }
		}

		/// <summary>
		/// Indicates if the price should include the tax or not
		/// </summary>
		public bool VATIncluded
		{
			get{ return vATIncluded; }
			set{ vATIncluded = value; }
		}

		#endregion
	}
}
