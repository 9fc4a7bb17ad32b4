/*
 * Checks a packaging entity in a fixed order: the price index range first, then each item's SKU,
 * quantity and price. The per-item checks are skipped when the packaging is the single-empty-SKU
 * placeholder. A failing index, SKU or quantity check returns at once with the error set on the
 * ResultService.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{

	[Serializable]
	internal sealed class ProductPackagingValidator : AbstractServiceValidatorBase<IProductPackagingEntity>
	{
		static readonly EntityValidateHandlers<IProductPackagingEntity> handlers = init();
		/// <summary>
		/// Inclusive upper bound for an item quantity: 99999 passes and 100000 fails.
		/// </summary>
		private const int _QtyMax = 99999;
		private const int cst_PackagingItemNameLength = 30;

		// Initializing Validators
		static EntityValidateHandlers<IProductPackagingEntity> init()
		{
			return new EntityValidateHandlers<IProductPackagingEntity>() { 
                new ValidateHandler<IProductPackagingEntity, ResultService>(ValidateProductPackaging)
            };
		}

		static void ValidateProductPackaging(IProductPackagingEntity ProductPackaging, ResultService result)
        {

            if ((ProductPackaging.PriceIndex < 1) ||
                (ProductPackaging.PriceIndex > 10))
            {
                result.SetResult(ResultServiceHelper.
                    NewError(STRUtils.Format(SR.InvalidPriceIndex, (ProductPackaging.PriceIndex), 1, 10)));
                return;
            }

            // NoItemsFound is true only for a single item with a null or empty SKU, so that
            // placeholder bypasses every per-item check.
            if (!ProductPackaging.NoItemsFound())
            {
                foreach (IProductPackagingItemEntity item in ProductPackaging.ProductPackagingItems)
                {
                    InnerProductValidator.ValidateProductItemSKU(item.ItemSKU, result);
                    if (result.IsError)
                    {
                        return;
                    }

                    // Zero and negative quantities are rejected, as are quantities above _QtyMax.
                    // The message names the item's SKU and the limit.
                    if ((item.Quantity <= 0) || (item.Quantity > _QtyMax))
                    {
                        result.SetResult(ResultServiceHelper.
                            NewError(STRUtils.Format(SR.ProductPackagingItemQty, item.ItemSKU, _QtyMax)));
                    }

                    if (result.IsError)
                    { return; }

                    // A missing price is allowed. A negative price appends a message and sets
                    // status 500 without returning, so later items are still checked and further
                    // messages may pile up.
                    if (item.Price.HasValue)
                    {
                        if (item.Price.Value < 0.0)
                        {
                            result.AppendLine(STRUtils.Format(SR.PriceInvalid, 1, item.Price.Value));
                            result.StatusCode = 500;
                        }
                    }
                }
            }
            return;
        }


        protected override EntityValidateHandlers<IProductPackagingEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
