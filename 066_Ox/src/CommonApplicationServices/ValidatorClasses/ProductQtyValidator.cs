/*
 * Checks the size of a stock-update list: a list with 1 to 50 entries passes. The handlers list is
 * static and built once by init from the field initializer. Every instance therefore returns the
 * same single-handler list through ValidateHandlers.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using SR = Ox.CommonApplicationServices.Ressources.SR;

namespace Ox.CommonApplicationServices.ValidatorClasses
{
    /// <summary>
    /// Product Quantity Validator
    /// </summary>
    internal sealed class ProductQtyValidator : AbstractServiceValidatorBase<IUpdateItemStockListEntity>
    {
        /// <summary>
        /// Upper bound on entries per update. A list of 51 entries fails with the exceeded message
        /// naming 50.
        /// </summary>
        private const int MaxRecords = 50;

        /// <summary>
        /// Validation handlers
        /// </summary>
        private static EntityValidateHandlers<IUpdateItemStockListEntity> handlers = init();

        private static EntityValidateHandlers<IUpdateItemStockListEntity> init()
        {
            return new EntityValidateHandlers<IUpdateItemStockListEntity>()
                    {                        
                        new ValidateHandler<IUpdateItemStockListEntity, ResultService>(ValidateProductQtyInStock)
                    };
        }

        /// <summary>
        /// Validation handlers
        /// </summary>
        protected override EntityValidateHandlers<IUpdateItemStockListEntity> ValidateHandlers { get { return handlers; } }

        internal static void ValidateProductQtyInStock(IUpdateItemStockListEntity quantityProductList, ResultService result)
        {
            if (quantityProductList.Count > MaxRecords)
            {
                result.AppendLine(STRUtils.Format(SR.ItemQtyToUpdateExceeded, MaxRecords));
                result.StatusCode = 500;
                return;
            }

            // An empty list (Count 0) gets the generic entity error instead. A count above 50 has
            // already returned, so this method adds at most one message.
            if (quantityProductList.Count <= 0)
            {
                result.AppendLine(SR.UpdateItemsEntityError);
                result.StatusCode = 500;
                return;
            }
        }


    }
}
