using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// One tax breakdown row per rate. Unlike the other quotation entities, it does not extend
    /// IValnetiaEntity.
    /// </summary>
    public interface IQuotationTaxDetailEntity : IDisposable
    {
        Nullable<double> TaxRate { get; set; }
        Nullable<double> TotalNetTaxExcl { get; set; }
        Nullable<double> TotalNetVATAmount { get; set; }
    }
}
