/*
 * Validates a packaging-per-price entity by running a single static handler. That handler flags
 * any PriceIndex outside 1 to 10 as an error on the ResultService it is given.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Helpers;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{

    [Serializable]
    internal sealed class ProductPackagingPerPriceValidator : AbstractServiceValidatorBase<IProductPackagingPerPriceEntity>
    {
        /// <summary>
        /// Built once for the type by init and returned by ValidateHandlers on every call, so all
        /// validator instances share the same handler list.
        /// </summary>
        static readonly EntityValidateHandlers<IProductPackagingPerPriceEntity> handlers = init();

        // Initializing Validators
        static EntityValidateHandlers<IProductPackagingPerPriceEntity> init()
        {
            return new EntityValidateHandlers<IProductPackagingPerPriceEntity>() { 
                new ValidateHandler<IProductPackagingPerPriceEntity, ResultService>(ValidateProductPackagingPerPrice)
            };
        }

        static void ValidateProductPackagingPerPrice(IProductPackagingPerPriceEntity productPackagingPerPriceEntity, ResultService result)
        {

            // Both bounds are inclusive, so 1 and 10 pass while 0 and 11 fail. The message is
            // formatted with the offending index and the two bounds, for example 0, 1 and 10.
            if ((productPackagingPerPriceEntity.PriceIndex < 1) || (productPackagingPerPriceEntity.PriceIndex > 10))
            {
                result.SetResult(ResultServiceHelper.
                    NewError(STRUtils.Format(SR.InvalidPriceIndex, productPackagingPerPriceEntity.PriceIndex, 1, 10)));
                return;
            }
        }

        protected override EntityValidateHandlers<IProductPackagingPerPriceEntity> ValidateHandlers
        {
            get { return handlers; }
        }
    }
}
