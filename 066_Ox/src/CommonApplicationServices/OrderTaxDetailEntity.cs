using System;
using System.Linq;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderTaxDetailEntity.
    /// </summary>
    [Serializable]
    [XmlRoot("OrderTaxDetail")]
    public class OrderTaxDetailEntity : ValnetiaEntity, IOrderTaxDetailEntity
    {
        // TotalNetTaxExcl.
        /// <pdm.element name="TotalNetTaxExcl" />
        private double? totalNetTaxExcl;

        // TaxRate.
        /// <pdm.element name="TaxRate" />
        private double? taxRate;

        // TotalNetVATAmount.
        /// <pdm.element name="TotalNetVATAmount" />
        private double? totalNetVATAmount;

        /// <summary>
        /// Gets or sets the total net tax excl.
        /// </summary>
        /// <value>The total net tax excl.</value>
        public double? TotalNetTaxExcl
        {
            // All three amounts are nullable so that an absent value stays distinct from zero;
            // nothing here checks that they are consistent with each other.
            get
            {
                return totalNetTaxExcl;
            }

            set
            {
                totalNetTaxExcl = value;
            }
        }

        /// <summary>
        /// Gets the tax rate.
        /// </summary>
        /// <value>The tax rate.</value>
        public double? TaxRate
        {
            get
            {
                return taxRate;
            }

            set
            {
                taxRate = value;
            }
        }

        /// <summary>
        /// Gets the order net VAT amount.
        /// </summary>
        /// <value>The order net VAT amount.</value>
        public double? TotalNetVATAmount
        {
            // Stored as given; it is not derived from TotalNetTaxExcl and TaxRate.
            get
            {
                return totalNetVATAmount;
            }

            set
            {
                totalNetVATAmount = value;
            }
        }

        /// <summary>
        /// Prevents a default instance of the OrderTaxDetailEntity class from being created.
        /// </summary>
        internal OrderTaxDetailEntity()
            : base()
        {

        }
    }
}
