/*
 * Validates a bundle by checking each bundled item in turn and stops at the first error written
 * into the shared ResultService. One static handler list is built once and holds the only check,
 * ValidateProductCode. ValidateHandlers hands that list to the base validator.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    [Serializable]
    internal sealed class BundleValidator
    : AbstractServiceValidatorBase<IBundleEntity>
    {
        /// <summary>
        /// Upper bound for an item quantity. Together with the lower check below, accepted
        /// quantities run from 1 to 999.
        /// </summary>
        const Int32 _QtyMax = 999;

        private static EntityValidateHandlers<IBundleEntity> init()
        {
            return new EntityValidateHandlers<IBundleEntity>
	        {
                new ValidateHandler< IBundleEntity,ResultService>(ValidateProductCode),
	        };
        }

        private static readonly EntityValidateHandlers<IBundleEntity> handlers = init();

        /// <summary>
        /// Valide ItemSKU
        /// </summary>
        private static void ValidateProductCode(IBundleEntity bundle, ResultService result)
        {
            // A bundle with exactly one item whose product OxId is null and whose SKU is empty
            // counts as having no items, and it is accepted unchecked. An empty bundle also
            // passes, because the loop has nothing to visit.
            if (bundle.NoItemsFound())
            {
                return;
            }

            foreach (IBundledItemEntity item in bundle.BundledItems)
            {
                // Each step writes into result. The IsError check after each step ends validation
                // at the first failing rule of the first failing item, so later items are never
                // examined.
                InnerProductValidator.ValidateProductCode(item.ProductId, result);

                if (result.IsError)
                {
                    return;
                }

                InnerProductValidator.ValidateOptionsType(item.ProductId, result);

                if (result.IsError)
                {
                    return;
                }

                InnerProductValidator.ValidateOptionsValues(item.ProductId, result);

                if (result.IsError)
                {
                    return;
                }

                InnerProductValidator.ValidateProductType(item.ProductId, result);

                if (result.IsError)
                {
                    return;
                }

                // An OxId of null or 0 counts as no product id. In that case the SKU, once
                // trimmed, must be non-empty.
                if (item.ProductId.OxId == null || item.ProductId.OxId == 0)
                {
                    if (STRUtils.IsNullOrEmpty(STRUtils.Trim(item.ProductId.ItemSKU)))
                    {
                        result.SetResult(ResultServiceHelper.NewError(new String[] { SR.BundledItemIdentifier }));
                    }
                }

                if (result.IsError)
                {
                    return;
                }

                // Quantity must lie in 1..999, so 0 or 1000 fails. The message names the item by
                // SKU when it has no OxId, and by OxId otherwise.
                if (item.Quantity <= 0 || item.Quantity > _QtyMax)
                {
                    result.SetResult(ResultServiceHelper.NewError(new String[] { STRUtils.Format(SR.BundledItemQty, (item.ProductId.OxId == null || item.ProductId.OxId == 0) ? item.ProductId.ItemSKU : item.ProductId.OxId.ToString(), _QtyMax) }));
                }

                if (result.IsError)
                {
                    return;
                }

                // Rejects an item whose product id equals the bundle's own OxId, so a bundle
                // cannot list itself.
                if (bundle.OxId == item.ProductId.OxId)
                {
                    result.SetResult(ResultServiceHelper.NewError(new String[] { STRUtils.Format(SR.BundledItemSameID, item.ProductId.OxId.ToString(), bundle.OxId) }));
                }

                if (result.IsError)
                {
                    return;
                }

                
            }
        }

        protected override EntityValidateHandlers<IBundleEntity> ValidateHandlers
        {
            get
            {
                return BundleValidator.handlers;
            }
        }
    }
}
