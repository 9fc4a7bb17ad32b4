/*
 * Checks that a product's short and long web block descriptions each fit within 100 characters and
 * pairs that check with the shared Valnetia id check. The handler list is built once into a static
 * field and returned to the base class through ValidateHandlers.
 */
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.DataStructs;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Validates a product's web block descriptions and its Valnetia id through the handlers from
    /// init().
    /// </summary>
    internal sealed class ProductWebBlockValidator : AbstractServiceValidatorBase<IProductWebBlockEntity>
    {
        /// <summary>
        /// The limit applies to each description separately, and a description of exactly 100
        /// characters passes.
        /// </summary>
        public const int cst_WebBlockLength = 100;   

        #region validator handlers

        /// <summary>
        /// Static and readonly, so the handler list is created once and shared by every instance.
        /// </summary>
        static readonly EntityValidateHandlers<IProductWebBlockEntity> handlers = init();
        protected override EntityValidateHandlers<IProductWebBlockEntity> ValidateHandlers
        {
            get { return handlers; }
        }

        static EntityValidateHandlers<IProductWebBlockEntity> init()
        {
            // The web block check runs alongside the shared Valnetia id check.
            return new EntityValidateHandlers<IProductWebBlockEntity>
            {
                new ValidateHandler<IProductWebBlockEntity, ResultService>(ValidateWebBlock),
                new ValidateHandler<IProductWebBlockEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<IProductWebBlockEntity>),
            };
        }

        #endregion
        #region validate product web block

        //validate web block descriptions of product
        static void ValidateWebBlock(IProductWebBlockEntity product, ResultService result)
        {
            // Empty or missing descriptions are accepted.
            if (!STRUtils.IsNullOrEmpty(product.DescriptionWebBlock) && product.DescriptionWebBlock.Length > cst_WebBlockLength)
            {
                result.AppendLine(STRUtils.Format(SR.WebBlockTooLong, product.DescriptionWebBlock, cst_WebBlockLength));
                result.StatusCode = 500;
            }

            // This check is independent of the one above, so when both descriptions are too long
            // two messages are appended and the status stays 500.
            if (!STRUtils.IsNullOrEmpty(product.LongDescriptionWebBlock) && product.LongDescriptionWebBlock.Length > cst_WebBlockLength)
            {
                result.AppendLine(STRUtils.Format(SR.WebBlockTooLong, product.LongDescriptionWebBlock, cst_WebBlockLength));
                result.StatusCode = 500;
            }
        }

        #endregion
    }
}
