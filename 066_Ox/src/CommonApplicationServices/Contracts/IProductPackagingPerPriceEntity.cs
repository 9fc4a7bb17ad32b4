/*
 * Holds an Int16 PriceIndex on IValnetiaEntity; this is the parameter type of the packaging delete
 * operation.
 */
using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductPackagingPerPriceEntity
    /// </summary>
    public interface IProductPackagingPerPriceEntity : IValnetiaEntity, IEntity
    {
        Int16 PriceIndex { get; set; }
    }
}
