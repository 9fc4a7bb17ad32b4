/*
 * Validates product option layout entities with two handlers, held in a static list that the base
 * class reads through ValidateHandlers. One handler range-checks the layout type, and the other
 * applies the shared Valnetia identifier check. A failing layout type appends a resource message
 * to the shared ResultService and sets its status to 500.
 */
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using System.Linq.Expressions;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Framework.Gateway.Interfaces.DataModel;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.DataModel;
using Ox.CommonApplicationServices.Ressources;
using Ox.Sys.JalsaLio.ValidatorClasses;
using Ox.Framework.Sys.Utils;


namespace Ox.CommonApplicationServices.ValidatorClasses
{
	#region public sealed class Product Option Layout

	internal sealed class ProductOptionLayoutEntityValidator : AbstractServiceValidatorBase<IProductOptionLayoutEntity>
    {
      #region Local private constants
      private const int cst_ImageWidthValue = 999;
      private const int cst_NumberOfColumnsValue = 99;
      #endregion

        #region Handle validate ( EntityValidateHandlers ) : static readonly Field !

        /// <summary>
        /// The list is built once, when the type is initialised, and ValidateHandlers returns it
        /// unchanged.
        /// </summary>
        private static readonly EntityValidateHandlers<IProductOptionLayoutEntity> handlers = init();

        private static EntityValidateHandlers<IProductOptionLayoutEntity> init()
        {
            return new EntityValidateHandlers<IProductOptionLayoutEntity>()
                {
                    new ValidateHandler<IProductOptionLayoutEntity, ResultService>(ValidateLayoutType),
                    new ValidateHandler<IProductOptionLayoutEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId),
                };
        }
        #endregion

        private static void ValidateLayoutType(IProductOptionLayoutEntity productOptionLayoutEntity, ResultService result)
        {
            // The accepted range is inclusive at both ends and is read from the
            // ProductOptionLayoutType enum. A null type fails, as does one below Min or above Max.
            // The message quotes both bounds, so the caller sees which values are allowed.
            if (productOptionLayoutEntity.LayoutType == null
                || productOptionLayoutEntity.LayoutType < (int)ProductOptionLayoutType.Min
                || productOptionLayoutEntity.LayoutType > (int)ProductOptionLayoutType.Max
            )
            {
                result.AppendLine(STRUtils.Format(SR.ProductOptionLayoutTypeNotValid,
                    (int)ProductOptionLayoutType.Min,
                    (int)ProductOptionLayoutType.Max
                    )
                    );
                result.StatusCode = 500;
                return;
            }
        }
        
        #region Handle of Error management

        /// <summary>
        /// Return a CollectionBase with all delegate tests !
        /// </summary>
        protected override EntityValidateHandlers<IProductOptionLayoutEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
        #endregion
    }

	#endregion public sealed class
}
