/*
 * Factory contract, extending IOxEntityFactory, that creates new product-related entities:
 * products and their ids, keys and lists, quantities, brands, VAT-mode prices, stock updates and
 * bundles.
 */
using Ox.Sys.JalsaLio.Contracts;
using System;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IProductFactory : IOxEntityFactory
    {
        IProductEntity NewProductEntity();
        IProductIdEntity NewProductIdEntity();
        IProductEntity NewProductEntity(Boolean constructAll);
        IProductListEntity NewProductListEntity();
        IQuantityEntity NewQuantityEntity();
        IBrandEntity NewBrandEntity();
        IPriceVATModeEntity NewPriceVATModeEntity();
        IUpdateItemStockEntity NewUpdateItemStockEntity();
        IUpdateItemStockListEntity NewUpdateItemStockListEntity();
        /// <summary>
        /// Called with no arguments, C# picks the parameterless overload above. Otherwise the given
        /// stock entities arrive as one array.
        /// </summary>
        IUpdateItemStockListEntity NewUpdateItemStockListEntity(params IUpdateItemStockEntity[] itemQtyEntityArray);
        IProductBundleEntity NewProductBundleEntity();
        IProductKeyEntity NewProductKeyEntity();
    }
}
