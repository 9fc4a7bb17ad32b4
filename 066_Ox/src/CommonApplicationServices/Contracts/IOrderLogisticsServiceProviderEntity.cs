/*
 * Request for OrderUpdateLogisticsServiceProvider, holding the order id, a date and instructions;
 * OrderID and Date are non-nullable.
 */
using System;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderLogisticsServiceProviderEntity

    public interface IOrderLogisticsServiceProviderEntity : IValnetiaEntity
    {
        DateTime Date { get; set; }
        string Instructions { get; set; }
        int OrderID { get; set; }
    }

    #endregion
}
