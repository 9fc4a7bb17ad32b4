/*
 * Validates product strike-through price entities by running a fixed list of handler delegates
 * that the base class reads through ValidateHandlers. Each handler receives the entity and a
 * shared ResultService. On a failure it appends a message and sets StatusCode to 500. Four product
 * checks are forwarded to InnerProductValidator. The other checks try to resolve the product
 * language as a culture, test the five strike-through price slots, and apply the shared Valnetia
 * identifier check.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using System.Linq.Expressions;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Framework.Gateway.Interfaces.DataModel;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.DataModel;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;

using Ox.Sys.JalsaLio.ValidatorClasses;
using Ox.CommonApplicationServices.ValidatorClasses;

namespace Ox.CommonApplicationServices
{
	#region public sealed class

	/// <summary>
	/// Product validator !
	/// </summary>
	public sealed class ProductStrikethroughPricesValidator : AbstractServiceValidatorBase<IProductStrikethroughPricesEntity>
	{
		#region Handle validate ( EntityValidateHandlers ) : static readonly Field !

		/// <summary>
		/// The list is built once, when the type is first used, and every instance shares it
		/// because the field is static.
		/// </summary>
		private static readonly EntityValidateHandlers<IProductStrikethroughPricesEntity> handlers = init();
		private static EntityValidateHandlers<IProductStrikethroughPricesEntity> init()
		{
			return new EntityValidateHandlers<IProductStrikethroughPricesEntity>()
				{
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateProductCode),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateOptionsValues),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateOptionsType),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateLanguage),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateProductType),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValidateStrikethroughPrices),
					new ValidateHandler<IProductStrikethroughPricesEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId),

				};
		}

		#endregion Handle validate ( EntityValidateHandlers ) : static readonly Field !


		private static void ValidateLanguage(IProductStrikethroughPricesEntity product, ResultService result)
		{
			// A missing or empty language is accepted. Only a supplied value is checked, by trying
			// to resolve it as a culture.
			if (!STRUtils.IsNullOrEmpty(product.ProductLanguage))
			{
				try
				{
					CultureInfoHelper.GetValnetiaCultureInfo(product.ProductLanguage);
				}
				catch (Exception ex)
				{
					// A resolution failure is reported with the inner exception's message, and the
					// result is marked with status 500 instead of letting the exception propagate.
					result.AppendLine(ex.InnerException.Message);
					result.StatusCode = 500;
				}
			}
		}
		/// <summary>
		/// The index is only the 1-based position quoted in the message. A missing price is
		/// skipped, and any Value of -1 or more passes, so -1 is accepted while -2 adds a message
		/// and sets status 500.
		/// </summary>
		private static void TestStrikethroughPrice(int index, IPriceVATModeEntity strikethroughPrice ,ResultService result )
		{
		    if(strikethroughPrice != null)
		    {
		       if ( strikethroughPrice.Value < -1 )
               {
                  result.AppendLine( STRUtils.Format( SR.StrikethroughPriceInvalid, index,strikethroughPrice.Value));
                  result.StatusCode = 500;
               }
		    }
		}
		private static void ValidateStrikethroughPrices(IProductStrikethroughPricesEntity product, ResultService result)
		{
			// The five slots are checked independently, so several bad prices produce several
			// messages. StrikethroughPrice is reported as 1 and StrikethroughPrice4 as 5.
			TestStrikethroughPrice(1, product.StrikethroughPrice, result);
			TestStrikethroughPrice(2, product.StrikethroughPrice1, result);
			TestStrikethroughPrice(3, product.StrikethroughPrice2, result);
			TestStrikethroughPrice(4, product.StrikethroughPrice3, result);
			TestStrikethroughPrice(5, product.StrikethroughPrice4, result);
		}

		/// <summary>
		/// These wrappers fit the shared InnerProductValidator checks to the handler signature used
		/// in init.
		/// </summary>
		private static void ValidateProductCode(IProductStrikethroughPricesEntity product, ResultService result)
		{
			InnerProductValidator.ValidateProductCode(product, result);
		}
		private static void ValidateOptionsValues(IProductStrikethroughPricesEntity product, ResultService result)
		{
			InnerProductValidator.ValidateOptionsValues(product, result);
		}

		private static void ValidateOptionsType(IProductStrikethroughPricesEntity product, ResultService result)
		{
			InnerProductValidator.ValidateOptionsType(product, result);
		}

		private static void ValidateProductType(IProductStrikethroughPricesEntity product, ResultService result)
		{
			InnerProductValidator.ValidateProductType(product, result);
		}


		#region Handle of Error management

		/// <summary>
		/// Return a CollectionBase with all delegate tests !
		/// </summary>
		protected override EntityValidateHandlers<IProductStrikethroughPricesEntity> ValidateHandlers
		{
			get
			{
				// The same static list is returned on every call.
				return handlers;
			}
		}

		#endregion
	}

	#endregion public sealed class

}
