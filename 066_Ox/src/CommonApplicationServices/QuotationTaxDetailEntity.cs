using System;
using System.Xml.Serialization;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices;
using TotalNetTaxExclType = System.Double;

namespace Ox.CommonApplicationServices {
	#region QuotationTaxDetailEntity

	/// <summary>
	/// This entity manages all Taxes (that are different from the standard one)
	/// </summary>
	[Serializable, XmlRoot("QuotationTaxDetail")]
	public class QuotationTaxDetailEntity : ValnetiaEntity, IQuotationTaxDetailEntity {

		#region Private members

		/// <summary>
		/// Null means the amount was not supplied; it is not treated as zero.
		/// </summary>
		private double? totalNetTaxExcl;
		/// <summary>
		/// The rate's scale, whether a percentage or a fraction, is not set here; the stored value
		/// is used as given.
		/// </summary>
		private double? taxRate;
		private double? totalNetVATAmount;

        #endregion

        /// <summary>
        /// Gets or sets the total net value tax excluded
        /// </summary>
        public double? TotalNetTaxExcl { get { return totalNetTaxExcl; } set { totalNetTaxExcl = value; } }

        /// <summary>
        /// Gets or sets the rate of the tax
        /// </summary>
        public double? TaxRate { get { return taxRate; } set { taxRate = value; } }

        /// <summary>
        /// Gets or sets the total value of Net VAT
        /// </summary>
        public double? TotalNetVATAmount { get { return totalNetVATAmount; } set { totalNetVATAmount = value; } }

        /// <summary>
        /// internal constructor
        /// </summary>
        internal QuotationTaxDetailEntity() : base() {}
	}

	#endregion
}
