/*
 * Creates packaging entities. Creating an item takes an SKU, a quantity, a name and a price that
 * may be null.
 */
using Ox.Sys.JalsaLio.Contracts;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProductPackagingFactory : IOxEntityFactory
    {
        IProductPackagingEntity NewProductPackagingEntity();
        IProductPackagingPerPriceEntity NewProductPackagingPerPriceEntity();
        IProductPackagingItemEntity NewProductPackagingItemEntity(String itemSKU, int quantity, String name, Double? price);
    }
}
