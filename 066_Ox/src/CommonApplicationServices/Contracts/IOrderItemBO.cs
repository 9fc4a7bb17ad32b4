/*
 * One line of a new order, added to IOrderBO with AddOrderItem.
 */
using Ox.Sys.JalsaLio.Entity ;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderItemBO

    // Interfaccia da implementare per creare un nuovo ordine
    public interface IOrderItemBO : IEntity
    {
        string Code { get; set; }

        string Name { get; set; }

        double? DiscountRate { get; set; }

        double? EcoTaxValueTaxIncluded { get; set; }

        string ProductLanguageISOCode { get; set; }

        /// <summary>
        /// Quantity is the only non-nullable number here, so it always has a value, while price,
        /// tax and discount may be null.
        /// </summary>
        int Quantity { get; set; }

        double? TaxRate { get; set; }

        double? UnitPriceVATIncluded { get; set; }

        double? UnitPriceVATExcluded { get; set; }
    }

    #endregion
}
