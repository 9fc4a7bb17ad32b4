/*
 * One packaging line: SKU and name strings, an int Quantity that cannot be null, and a nullable
 * double Price.
 */
using Ox.Sys.JalsaLio.Entity;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductPackagingItemEntity
    /// </summary>
    public interface IProductPackagingItemEntity : IEntity
    {
        String ItemSKU { get; set; }
        int Quantity { get; set; }
        String Name { get; set; }
        Double? Price { get; set; }
    }
}
