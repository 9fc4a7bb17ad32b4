/*
 * Validator for related product entities, each pairing an Item with a RelatedItem. init returns an
 * empty handler list, which ValidateHandlers hands to the base class. The private methods apply
 * the same InnerProductValidator check to Item and then RelatedItem, writing into one
 * ResultService. CalculateUri turns a string into a Uri.
 */
using System;
using System.Runtime.Remoting.Messaging;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Validator of the related product entities.
	/// </summary>
	internal sealed class RelatedProductsEntityValidator : AbstractServiceValidatorBase<IRelatedProductEntity>
	{
		// static const used to avoid unnecessary  reoccurring delegate construction
		private static readonly EntityValidateHandlers<IRelatedProductEntity> handlers = init();
		private static EntityValidateHandlers<IRelatedProductEntity> init()
		{
			return new EntityValidateHandlers<IRelatedProductEntity>();
		}

		/// <summary>
		/// Tries the string as an absolute URI first. When Uri rejects it with UriFormatException,
		/// the string is resolved with Path.GetFullPath against the current directory and retried,
		/// so a relative path becomes a file URI. Other exceptions, and a failure on the retry,
		/// propagate to the caller.
		/// </summary>
		internal static Uri CalculateUri(string path)
		{
			try
			{
				return new Uri(path);
			}
			catch (UriFormatException)
			{
                path = System.IO.Path.GetFullPath(path);
				return new Uri(path);
			}
		}

		/// <summary>
		/// An empty ProductLanguage passes. Otherwise any exception from the culture lookup is
		/// reported with its inner exception's message and StatusCode 500.
		/// </summary>
		private static void ValidateLanguage(IRelatedProductEntity product, ResultService result)
		{
			if (!STRUtils.IsNullOrEmpty(product.Item.ProductLanguage))
			{
				try
				{					
					CultureInfoHelper.GetValnetiaCultureInfo(product.Item.ProductLanguage);
				}
				catch (Exception ex)
				{
					result.AppendLine(ex.InnerException.Message);
					result.StatusCode = 500;
				}
			}
		}

		private static void ValidateProductCode(IRelatedProductEntity product, ResultService result)
		{
			InnerProductValidator.ValidateProductCode(product.Item, result);
			InnerProductValidator.ValidateProductCode(product.RelatedItem, result);
		}

		/// <summary>
		/// Each side needs an ItemSKU or a non-zero OxId; an empty SKU with OxId 0 fails. A failing
		/// Item returns at once, so RelatedItem is checked only when Item passes.
		/// </summary>
		private static void ValidateProductCodes(IRelatedProductEntity product, ResultService result)
		{
			// Two possibilities but at least one must be filled
			// An item code
			if (STRUtils.IsNullOrEmpty(product.Item.ItemSKU) && (!product.Item.OxId.HasValue || (product.Item.OxId.HasValue && product.Item.OxId.Value == 0)))
			{
				result.AppendLine(STRUtils.Format(SR.InvalidItemCode));
				result.StatusCode = 500;
				return;
			}

			if (STRUtils.IsNullOrEmpty(product.RelatedItem.ItemSKU) && (!product.RelatedItem.OxId.HasValue || (product.RelatedItem.OxId.HasValue && product.RelatedItem.OxId.Value == 0)))
			{
				result.AppendLine(STRUtils.Format(SR.InvalidRelatedItemCode));
				result.StatusCode = 500;
			}
		}

		private static void ValidateOptionsValues(IRelatedProductEntity product, ResultService result)
		{
			InnerProductValidator.ValidateOptionsValues(product.Item, result);
			InnerProductValidator.ValidateOptionsValues(product.RelatedItem, result);
		}

		private static void ValidateOptionsType(IRelatedProductEntity product, ResultService result)
		{
			InnerProductValidator.ValidateOptionsType(product.Item, result);
			InnerProductValidator.ValidateOptionsType(product.RelatedItem, result);
		}

		private static void ValidateProductType(IRelatedProductEntity product, ResultService result)
		{
			InnerProductValidator.ValidateProductType(product.Item, result);
			InnerProductValidator.ValidateProductType(product.RelatedItem, result);
		}

		protected override EntityValidateHandlers<IRelatedProductEntity> ValidateHandlers
		{
			get
			{
				return handlers;
			}
		}
	}
}
