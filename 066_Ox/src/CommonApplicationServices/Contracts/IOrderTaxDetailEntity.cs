/*
 * Net total and VAT amount for one tax rate, listed in IOrderEntity.OrderTaxDetails; it extends
 * IDisposable rather than an entity base.
 */
using System;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderTaxDetailEntity

    public interface IOrderTaxDetailEntity : IDisposable
    {
        double? TaxRate { get; set; }
        double? TotalNetTaxExcl { get; set; }
        double? TotalNetVATAmount { get; set; }
    }

    #endregion
}
