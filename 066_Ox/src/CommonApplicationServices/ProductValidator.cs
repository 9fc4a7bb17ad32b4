/*
 * Checks a product entity field by field. Each check compares one field, or a group of related
 * fields, with a fixed length limit, a numeric range or a set of allowed codes. On failure it
 * appends a formatted resource message to the shared ResultService and sets its StatusCode to 500.
 * The checks are static methods that init gathers once into a handler list, which the
 * ValidateHandlers override gives to the base validator. The checks report through the result
 * instead of returning a value, so one product can collect several messages. Some checks also
 * change the product: they trim image file names in place and reset an out-of-range out-of-stock
 * scenario to 0.
 */
using System;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.SqlDataAccess;
using Ox.Sys.JalsaLio.Entity.Helpers;

using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;

using Ox.InternalConstants;
using Ox.InternalConstants.WebServiceCRUD;
using Ox.CommonApplicationServices.ValidatorClasses;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Product-specific validator. It adds no instance state; all behaviour comes from the static
    /// handler list exposed through ValidateHandlers.
    /// </summary>
    public sealed class ProductValidator : AbstractServiceValidatorBase<IProductEntity>
    {
        // Parameters -------------------------
        private const short cst_ThumbnailImgFileNameLength = 100;
        /// <summary>
        /// Maximum lengths, in characters, for the per-image file names checked in
        /// ValidateImgagesListFileNameLength.
        /// </summary>
        private const short cst_ImgFileNameLength = 100;
        private const short cst_ZoomImgFileNameLength = 100;
        /// <summary>
        /// Inclusive upper bounds for the additional-image size settings. The matching checks use 0
        /// as the lower bound, so an accepted width or height lies between 0 and 999.
        /// </summary>
        private const short cst_ImgWidth = 999;
        private const short cst_ZoomWidth = 999;
        private const short cst_ZoomHeight = 999;
        private const short cst_ThumbnailImgWidth = 999;
        private const short cst_ImgHeight = 999;

        /// <summary>
        /// The only zoom position codes that ValidateZoomPos accepts. Any other value, for example
        /// 0, 1 or 3, is reported.
        /// </summary>
        private const short cst_ZoomPosRight = 2;
        private const short cst_ZoomPosLeft = 4;
        private const short cst_ZoomPosInner = 5;

        /// <summary>
        /// Thumbnail change mode codes, passed to the error message only;
        /// ValidateThumbnailChangeMode itself compares against the literals 0 and 1.
        /// </summary>
        private const short cst_ThumbChangeModeClick = 0;
        private const short cst_ThumbChangeModeMouseOver = 1;
        // --------------------------------------
        private const int cst_ProductCodeLength = 20;
        /// <summary>
        /// Character limits for the product's own text fields; each is compared with string.Length,
        /// so a value of exactly the limit passes.
        /// </summary>
        private const int cst_NameLength = 100;
        private const int cst_SmallImgFileNameLength = 100;
        private const int cst_BigImgFileNameLength = 100;
        private const int cst_BrandLength = 50;
        private const int cst_MetaTitleLength = 100;
        private const int cst_MetaDescriptionLength = 200;
        private const int cst_MetaKeywordsLength = 200;

        /// <summary>
        /// Discount grid codes may have at most 6 characters; an empty code passes because only
        /// null is skipped and the length check is then 0.
        /// </summary>
        private const int cst_DiscountGridCodeLength = 6;

        /// <summary>
        /// Limits for the key[=]value parts that ValidateCategory reads from extended category
        /// strings. The category name limit also applies to plain category paths and to family
        /// names.
        /// </summary>
        private const int cst_HeaderLength = 2048;
        private const int cst_CategoryNameLength = 100;
        private const int cst_CategoryDescriptionLength = 4096;
        /// <summary>
        /// Manufacturer part numbers may have at most 32 characters.
        /// </summary>
        private const int cst_MPNLength = 32;

        private const int cst_CategoryMetaDescriptionLength = 200;
        private const int cst_CategoryMetaKeyWordsLength = 200;
        private const int cst_CategoryMetaTitleLength = 100;

        private const int cst_CanonicalURLCustomizedContentLength = 100;

        /// <summary>
        /// The EAN code and description limits are public, unlike the other limits in this class.
        /// </summary>
        public const int cst_EANCodeLength = 20;

        public const int cst_DescriptionsLength = 4096;
        public const int cst_LongDescriptionsLength = 16384;

        /// <summary>
        /// Limit for the external link URL, applied only when the link is not blank.
        /// </summary>
        private const int cst_UrlExternalLinkLength = 225;

        /// <summary>
        /// Builds the handler list once for the static handlers field. Each entry wraps one static
        /// check with the (product, result) signature. The list holds them in the order added here,
        /// ending with the shared Valnetia id check from ValnetiaEntityValidator. A new check has
        /// no effect until it is added here.
        /// </summary>
        private static EntityValidateHandlers<IProductEntity> init()
        {
            EntityValidateHandlers<IProductEntity> v_handlers = new EntityValidateHandlers<IProductEntity>();

            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateProductCode));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateProductName));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateProductQtyInStock));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateProductQtyReorder));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateSmallImgFileName));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateBigImgFileName));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateDaysToShip));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateBrand));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateMetaTitle));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateMetaDescription));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateMetaKeywords));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateDimensionsWeigth));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidatePrices));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateDiscountGridCode));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateDescriptions));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateSaleIfOutOfStockScenario));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateImgagesListFileNameLength));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateImgHeight));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateImgWidth));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateThumbnailWidth));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateThumbnailChangeMode));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateZoomPos));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateZoomWidth));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateOptionsValues));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateOptionsType));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateLanguage));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateProductType));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateEANCode));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidatePackagingStatus));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidatePackagingQty));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateCostPrice));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateCategoriesName));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateMPN));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateStrikethroughPrices));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateCanonicalURLCustomizedContent));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValidateUrlExternalLink));
            v_handlers.Add(new ValidateHandler<IProductEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId<IProductEntity>));

            return v_handlers;
        }

        /// <summary>
        /// A null, empty or whitespace-only link passes. Otherwise the link must be at most 225
        /// characters; the message includes the offending link and the limit.
        /// </summary>
        private static void ValidateUrlExternalLink(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.UrlExternalLink) && product.UrlExternalLink.Length > cst_UrlExternalLinkLength)
            {
                result.AppendLine(STRUtils.Format(SR.UrlExternalLinkTooLong, product.UrlExternalLink, cst_UrlExternalLinkLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Same pattern as the external link: blank content is skipped, and non-blank content
        /// longer than 100 characters is reported.
        /// </summary>
        private static void ValidateCanonicalURLCustomizedContent(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.CanonicalURLCustomizedContent) && product.CanonicalURLCustomizedContent.Length > cst_CanonicalURLCustomizedContentLength)
            {
                result.AppendLine(STRUtils.Format(SR.CanonicalURLCustomizedContentTooLong, product.CanonicalURLCustomizedContent, cst_CanonicalURLCustomizedContentLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Validates the language by asking CultureInfoHelper to resolve it and treating any
        /// exception as a rejection. A blank language is not checked at all.
        /// </summary>
        private static void ValidateLanguage(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.ProductLanguage))
                try
                {
                    CultureInfoHelper.GetValnetiaCultureInfo(product.ProductLanguage);
                }
                catch (Exception v_ex)
                {
                    // The reported text is taken from the exception's inner exception, not from
                    // the exception itself.
                    result.AppendLine(v_ex.InnerException.Message);
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// A missing cost passes. A present cost must lie between 0 and Int32.MaxValue inclusive,
        /// so a negative cost such as -1 is reported with its value.
        /// </summary>
        private static void ValidateCostPrice(IProductEntity product, ResultService result)
        {
            if (product.Cost.HasValue)
            {
                if ((product.Cost.Value > Int32.MaxValue) || (product.Cost.Value < 0))
                {
                    result.AppendLine(STRUtils.Format(SR.CostInvalid, product.Cost.Value));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Rejects negative values in the ten price slots and in the shipping price; zero and null
        /// are accepted. Every slot is checked even after a failure, so a product with three
        /// negative prices gets three messages.
        /// </summary>
        private static void ValidatePrices(IProductEntity product, ResultService result)
        {
            if (product.Price != null && product.Price.Value < 0) 
            {
                // The number passed to the message is the 1-based slot number, one more than the
                // property suffix: Price is 1, Price1 is 2, and so on up to Price9, which is 10.
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 1, product.Price.Value));
                result.StatusCode = 500;
            }
            if (product.Price1 != null && product.Price1.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 2, product.Price1.Value));
                result.StatusCode = 500;
            }
            if (product.Price2 != null && product.Price2.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 3, product.Price2.Value));
                result.StatusCode = 500;
            }
            if (product.Price3 != null && product.Price3.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 4, product.Price3.Value));
                result.StatusCode = 500;
            }
            if (product.Price4 != null && product.Price4.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 5, product.Price4.Value));
                result.StatusCode = 500;
            }
            if (product.Price5 != null && product.Price5.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 6, product.Price5.Value));
                result.StatusCode = 500;
            }
            if (product.Price6 != null && product.Price6.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 7, product.Price6.Value));
                result.StatusCode = 500;
            }
            if (product.Price7 != null && product.Price7.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 8, product.Price7.Value));
                result.StatusCode = 500;
            }
            if (product.Price8 != null && product.Price8.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 9, product.Price8.Value));
                result.StatusCode = 500;
            }
            if (product.Price9 != null && product.Price9.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.PriceInvalid, 10, product.Price9.Value));
                result.StatusCode = 500;
            }
            // The shipping price has its own message and no slot number.
            if (product.ShipPrice != null && product.ShipPrice.Value < 0)
            {
                result.AppendLine(STRUtils.Format(SR.ShipPriceInvalid, product.ShipPrice.Value));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Rejects a strikethrough price only when it is below -1; null, -1, 0 and positive values
        /// all pass. For example, -2 is reported and -1 is not.
        /// </summary>
        private static void TestStrikethroughPrice(int index, IPriceVATModeEntity strikethroughPrice, IPriceVATModeEntity price, ResultService result)
        {
            if (strikethroughPrice != null && strikethroughPrice.Value < -1)
            {
                result.AppendLine(STRUtils.Format(SR.StrikethroughPriceInvalid, index, strikethroughPrice.Value));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Runs the strikethrough check for all ten price slots, using the same 1-based numbering
        /// as ValidatePrices (StrikethroughPrice is 1, StrikethroughPrice9 is 10).
        /// </summary>
        private static void ValidateStrikethroughPrices(IProductEntity product, ResultService result)
        {
            TestStrikethroughPrice(1, product.StrikethroughPrice, product.Price, result);
            TestStrikethroughPrice(2, product.StrikethroughPrice1, product.Price1, result);
            TestStrikethroughPrice(3, product.StrikethroughPrice2, product.Price2, result);
            TestStrikethroughPrice(4, product.StrikethroughPrice3, product.Price3, result);
            TestStrikethroughPrice(5, product.StrikethroughPrice4, product.Price4, result);
            TestStrikethroughPrice(6, product.StrikethroughPrice5, product.Price5, result);
            TestStrikethroughPrice(7, product.StrikethroughPrice6, product.Price6, result);
            TestStrikethroughPrice(8, product.StrikethroughPrice7, product.Price7, result);
            TestStrikethroughPrice(9, product.StrikethroughPrice8, product.Price8, result);
            TestStrikethroughPrice(10, product.StrikethroughPrice9, product.Price9, result);
        }

        /// <summary>
        /// Corrects rather than reports: a scenario outside 0 to 3 is silently reset to 0 on the
        /// product itself, and no message or status code is added. Null is left as it is.
        /// </summary>
        private static void ValidateSaleIfOutOfStockScenario(IProductEntity product, ResultService result)
        {
            if (product.SaleIfOutOfStockScenario != null)
            {
                if (product.SaleIfOutOfStockScenario > 3 || product.SaleIfOutOfStockScenario < 0)
                {
                    product.SaleIfOutOfStockScenario = 0;
                }
            }
        }

        /// <summary>
        /// Each of height, length, width and weight, when present, must lie between 0 and
        /// Int32.MaxValue inclusive. The four checks are independent, so several messages can
        /// result.
        /// </summary>
        private static void ValidateDimensionsWeigth(IProductEntity product, ResultService result)
        {
            if (product.DimensionHeight != null)
            {
                if (product.DimensionHeight > Int32.MaxValue || product.DimensionHeight < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.DimensionHeightInvalid, product.DimensionHeight));
                    result.StatusCode = 500;
                }
            }
            if (product.DimensionLength != null)
            {
                if (product.DimensionLength > Int32.MaxValue || product.DimensionLength < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.DimensionLengthtInvalid, product.DimensionLength));
                    result.StatusCode = 500;
                }
            }
            if (product.DimensionWidth != null)
            {
                if (product.DimensionWidth > Int32.MaxValue || product.DimensionWidth < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.DimensionWidthInvalid, product.DimensionWidth));
                    result.StatusCode = 500;
                }
            }
            if (product.Weight != null)
            {
                if (product.Weight > Int32.MaxValue || product.Weight < 0)
                {
                    result.AppendLine(STRUtils.Format(SR.WeightInvalid, product.Weight));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Runs the shared product code rules from InnerProductValidator first. It then checks the
        /// linked item SKU against the same 20-character limit used for product codes, skipping
        /// blank values.
        /// </summary>
        private static void ValidateProductCode(IProductEntity product, ResultService result)
        {
            InnerProductValidator.ValidateProductCode(product, result);
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.LinkedItemSKU))
            {
                if (product.LinkedItemSKU.Length > cst_ProductCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ItemProductLinkCodeTooLong, product.LinkedItemSKU, cst_ProductCodeLength));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Blank EAN codes pass; a non-blank code longer than 20 characters is reported. Only the
        /// length is checked here, not the digits or a check digit.
        /// </summary>
        private static void ValidateEANCode(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.EANCode))
            {
                if (product.EANCode.Length > cst_EANCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.EANCodeTooLong, product.EANCode, cst_EANCodeLength));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Blank MPNs pass; non-blank values over 32 characters are reported together with the
        /// limit.
        /// </summary>
        private static void ValidateMPN(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.MPN))
            {
                if (product.MPN.Length > cst_MPNLength)
                {
                    result.AppendLine(STRUtils.Format(SR.MPNTooLong, product.MPN, cst_MPNLength));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Uses IsNullOrEmpty rather than the whitespace variant, so a name made only of spaces is
        /// still length-checked. For example, 101 spaces are reported.
        /// </summary>
        private static void ValidateProductName(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmpty(product.Name))
            {
                if (product.Name.Length > cst_NameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductNameTooLong, product.Name, cst_NameLength));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Only null skips these checks. The messages include the limit but not the text itself,
        /// which may be up to 4096 or 16384 characters long.
        /// </summary>
        private static void ValidateDescriptions(IProductEntity product, ResultService result)
        {
            if (product.Description != null)
            {
                if (product.Description.Length > cst_DescriptionsLength)
                {
                    result.AppendLine(STRUtils.Format(SR.DescriptionTooLong, cst_DescriptionsLength));
                    result.StatusCode = 500;
                }
            }
            if (product.LongDescription != null)
            {
                if (product.LongDescription.Length > cst_LongDescriptionsLength)
                {
                    result.AppendLine(STRUtils.Format(SR.LongDescriptionTooLong, cst_LongDescriptionsLength));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Present stock quantities are compared with the full Int32 range. The message identifies
        /// the product by ItemSKU and states the allowed bounds.
        /// </summary>
        private static void ValidateProductQtyInStock(IProductEntity product, ResultService result)
        {
            if (product.QuantityInStock != null)
            {
                if (product.QuantityInStock.Value > Int32.MaxValue || product.QuantityInStock.Value < Int32.MinValue)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductQtyInStockInvalid, product.ItemSKU, Int32.MinValue, Int32.MaxValue));
                    result.StatusCode = 500;
                }
            }

        }

        /// <summary>
        /// Applies the same packaging-unit rule to all ten UnitsForSale slots. Each slot is checked
        /// independently, so every bad slot adds its own message.
        /// </summary>
        private static void ValidatePackagingQty(IProductEntity product, ResultService result)
        {
            TestUnitsForSale(product, product.UnitsForSale, result);
            TestUnitsForSale(product, product.UnitsForSale1, result);
            TestUnitsForSale(product, product.UnitsForSale2, result);
            TestUnitsForSale(product, product.UnitsForSale3, result);
            TestUnitsForSale(product, product.UnitsForSale4, result);
            TestUnitsForSale(product, product.UnitsForSale5, result);
            TestUnitsForSale(product, product.UnitsForSale6, result);
            TestUnitsForSale(product, product.UnitsForSale7, result);
            TestUnitsForSale(product, product.UnitsForSale8, result);
            TestUnitsForSale(product, product.UnitsForSale9, result);
        }

        /// <summary>
        /// A null slot passes. A value of 0 skips the range check, so it also passes. Any other
        /// value must be between 1 and 9999 inclusive: 0 and 9999 pass, while -3 and 10000 are
        /// reported.
        /// </summary>
        private static void TestUnitsForSale(IProductEntity product, Int16? UnitsForSale, ResultService result)
        {
            if (UnitsForSale.HasValue)
            {
                if ((UnitsForSale.HasValue ? UnitsForSale : null) != 0)
                    if (UnitsForSale.Value > 9999 || UnitsForSale.Value < 1)
                    {
                        result.AppendLine(STRUtils.Format(SR.UnitsForSaleInvalid, UnitsForSale, product.ItemSKU, 1, 9999));
                        result.StatusCode = 500;
                        // The early return after a report skips the zero handling below, which
                        // only matters for a value of 0, and 0 never reaches this point.
                        return;
                    }

                if ((UnitsForSale.HasValue ? UnitsForSale : null) == 0)
                    UnitsForSale = null;                    
            }
        }

        /// <summary>
        /// Same Int32 range rule as the stock quantity check, and it reuses the stock quantity
        /// message. The first value in the message is the reorder quantity itself rather than the
        /// SKU.
        /// </summary>
        private static void ValidateProductQtyReorder(IProductEntity product, ResultService result)
        {
            if (product.QuantityReorder != null)
            {
                if (product.QuantityReorder.Value > Int32.MaxValue || product.QuantityReorder.Value < Int32.MinValue)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductQtyInStockInvalid, product.QuantityReorder, Int32.MinValue, Int32.MaxValue));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// A non-blank small image name is first trimmed and written back to the product, so
        /// trailing spaces do not count toward the limit and are removed for later steps.
        /// </summary>
        private static void ValidateSmallImgFileName(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.SmallImgFileName))
            {
                product.SmallImgFileName = STRUtils.Trim(product.SmallImgFileName);
                // The 100-character limit applies only when InnerProductValidator.CalculateUri
                // yields a file URI (Uri.IsFile). Names that resolve to other URI kinds are not
                // length-checked.
                if (InnerProductValidator.CalculateUri(product.SmallImgFileName).IsFile)
                    if (product.SmallImgFileName.Length > cst_SmallImgFileNameLength)
                    {
                        result.AppendLine(STRUtils.Format(SR.SmallImgFileNameTooLong, product.SmallImgFileName, cst_SmallImgFileNameLength));
                        result.StatusCode = 500;
                    }
            }
        }

        /// <summary>
        /// Same trim-then-check flow as the small image name. The message lists the ItemSKU before
        /// the file name.
        /// </summary>
        private static void ValidateBigImgFileName(IProductEntity product, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.BigImgFileName))
            {
                product.BigImgFileName = STRUtils.Trim(product.BigImgFileName);
                if (InnerProductValidator.CalculateUri(product.BigImgFileName).IsFile)
                    if (product.BigImgFileName.Length > cst_BigImgFileNameLength)
                    {
                        result.AppendLine(STRUtils.Format(SR.BigImgFileNameTooLong, product.ItemSKU, product.BigImgFileName, cst_BigImgFileNameLength));
                        result.StatusCode = 500;
                    }
            }
        }

        /// <summary>
        /// Present days-to-ship values are compared with the full Int32 range; the message states
        /// both bounds.
        /// </summary>
        private static void ValidateDaysToShip(IProductEntity product, ResultService result)
        {
            if (product.DaysToShip != null)
            {
                if (product.DaysToShip > Int32.MaxValue || product.DaysToShip < Int32.MinValue)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductDaysToShipInvalid, product.DaysToShip, Int32.MinValue, Int32.MaxValue));
                    result.StatusCode = 500;
                }
            }
        }

        /// <summary>
        /// Only null skips the check. Codes longer than 6 characters are reported with the code and
        /// the limit.
        /// </summary>
        private static void ValidateDiscountGridCode(IProductEntity product, ResultService result)
        {
            if (product.DiscountGridCode != null)
                if (product.DiscountGridCode.Length > cst_DiscountGridCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductDiscountGridCodeTooLong, product.DiscountGridCode, cst_DiscountGridCodeLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Checks the brand's Name, not the brand object itself. Both the brand and its name must
        /// be non-null for the length to be tested, and the message formats the brand object.
        /// </summary>
        private static void ValidateBrand(IProductEntity product, ResultService result)
        {
            if (product.Brand != null && product.Brand.Name != null)
                if (product.Brand.Name.Length > cst_BrandLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductBrandTooLong, product.Brand, cst_BrandLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Null meta titles pass; anything longer than 100 characters is reported with the title
        /// and the limit.
        /// </summary>
        private static void ValidateMetaTitle(IProductEntity product, ResultService result)
        {
            if (product.MetaTitle != null)
                if (product.MetaTitle.Length > cst_MetaTitleLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductMetaTitleTooLong, product.MetaTitle, cst_MetaTitleLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Null meta descriptions pass; the limit is 200 characters.
        /// </summary>
        private static void ValidateMetaDescription(IProductEntity product, ResultService result)
        {
            if (product.MetaDescription != null)
                if (product.MetaDescription.Length > cst_MetaDescriptionLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductMetaDescriptionTooLong, product.MetaDescription, cst_MetaDescriptionLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Null meta keywords pass; the limit is 200 characters for the whole keyword string.
        /// </summary>
        private static void ValidateMetaKeywords(IProductEntity product, ResultService result)
        {
            if (product.MetaKeywords != null)
                if (product.MetaKeywords.Length > cst_MetaKeywordsLength)
                {
                    result.AppendLine(STRUtils.Format(SR.ProductMetaKeywordsTooLong, product.MetaKeywords, cst_MetaKeywordsLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Walks every entry of the image list and handles its main, thumbnail and zoom file names
        /// the same way. A non-blank name is trimmed, written back to the entry, and then compared
        /// with its 100-character limit. A null or empty list is skipped. Each entry is
        /// dereferenced, so entries must not be null.
        /// </summary>
        private static void ValidateImgagesListFileNameLength(IProductEntity product, ResultService result)
        {
            if (product.ImagesList != null && product.ImagesList.Length > 0)
            {
                for (int i = 0; i < product.ImagesList.Length; i++)
                {
                    if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.ImagesList[i].ImgFileName))
                    {
                        product.ImagesList[i].ImgFileName = STRUtils.Trim(product.ImagesList[i].ImgFileName);
                        if (product.ImagesList[i].ImgFileName.Length > cst_ImgFileNameLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.ImgFileNameTooLong, product.ImagesList[i].ImgFileName, cst_ImgFileNameLength));
                            result.StatusCode = 500;
                        }
                    }
                    // The thumbnail name is checked independently of the main name, so one entry
                    // can add up to three messages.
                    if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.ImagesList[i].ThumbnailImgFileName))
                    {
                        product.ImagesList[i].ThumbnailImgFileName = STRUtils.Trim(product.ImagesList[i].ThumbnailImgFileName);
                        if (product.ImagesList[i].ThumbnailImgFileName.Length > cst_ThumbnailImgFileNameLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.ThumbnailImgFileNameTooLong, product.ImagesList[i].ThumbnailImgFileName, cst_ThumbnailImgFileNameLength));
                            result.StatusCode = 500;
                        }
                    }
                    if (!STRUtils.IsNullOrEmptyOrWhiteSpace(product.ImagesList[i].ZoomImgFileName))
                    {
                        product.ImagesList[i].ZoomImgFileName = STRUtils.Trim(product.ImagesList[i].ZoomImgFileName);
                        if (product.ImagesList[i].ZoomImgFileName.Length > cst_ZoomImgFileNameLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.ZoomImgFileNameTooLong, product.ImagesList[i].ZoomImgFileName, cst_ZoomImgFileNameLength));
                            result.StatusCode = 500;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A present height must be between 0 and 999 inclusive; for example, 1000 is reported with
        /// the limit 999.
        /// </summary>
        private static void ValidateImgHeight(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesHeight != null)
                if (product.AdditionalImagesHeight < 0 || product.AdditionalImagesHeight > cst_ImgHeight)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidImgHeight, product.AdditionalImagesHeight, cst_ImgHeight));
                    result.StatusCode = 500;
                }						
        }

        /// <summary>
        /// A present width must be between 0 and 999 inclusive.
        /// </summary>
        private static void ValidateImgWidth(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesWidth != null)
                if (product.AdditionalImagesWidth < 0 || product.AdditionalImagesWidth > cst_ImgWidth)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidImgWidth, product.AdditionalImagesWidth, cst_ImgWidth));
                    result.StatusCode = 500;
                }						
        }

        /// <summary>
        /// A present thumbnail width must be between 0 and 999 inclusive.
        /// </summary>
        private static void ValidateThumbnailWidth(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesThumbnailWidth != null)
                if (product.AdditionalImagesThumbnailWidth < 0 || product.AdditionalImagesThumbnailWidth > cst_ThumbnailImgWidth)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidThumbnailWidth, product.AdditionalImagesThumbnailWidth, cst_ThumbnailImgWidth));
                    result.StatusCode = 500;
                }				
        }

        /// <summary>
        /// Only 0 and 1 are accepted. The message lists both allowed codes from the named
        /// constants.
        /// </summary>
        private static void ValidateThumbnailChangeMode(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesThumbnailChangeMode != null)
                if (product.AdditionalImagesThumbnailChangeMode < 0 || product.AdditionalImagesThumbnailChangeMode > 1)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidThumbChangeMode, product.AdditionalImagesThumbnailChangeMode, cst_ThumbChangeModeClick, cst_ThumbChangeModeMouseOver));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Accepts exactly the three codes 2, 4 and 5; every other present value is reported with
        /// the list of allowed codes.
        /// </summary>
        private static void ValidateZoomPos(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesZoomPosition != null)
                if (product.AdditionalImagesZoomPosition != cst_ZoomPosInner && product.AdditionalImagesZoomPosition != cst_ZoomPosLeft && product.AdditionalImagesZoomPosition != cst_ZoomPosRight)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidZoomPosition, product.AdditionalImagesZoomPosition, cst_ZoomPosLeft, cst_ZoomPosRight, cst_ZoomPosInner));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// A present zoom width must be between 0 and 999 inclusive. The message passes 0
        /// explicitly as the lower bound.
        /// </summary>
        private static void ValidateZoomWidth(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesZoomWidth != null)
                if (product.AdditionalImagesZoomWidth < 0 || product.AdditionalImagesZoomWidth > cst_ZoomWidth)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidZoomWidth, product.AdditionalImagesZoomWidth, 0, cst_ZoomWidth));
                    result.StatusCode = 500;
                }
        }

        private static void ValidateZoomHeight(IProductEntity product, ResultService result)
        {
            if (product.AdditionalImagesZoomHeight != null)
                if (product.AdditionalImagesZoomHeight < 0 || product.AdditionalImagesZoomHeight > cst_ZoomHeight)
                {
                    result.AppendLine(STRUtils.Format(SR.InvalidZoomHeight, product.AdditionalImagesZoomHeight, 0, cst_ZoomHeight));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Delegates option value rules to InnerProductValidator, which writes into the same
        /// result.
        /// </summary>
        private static void ValidateOptionsValues(IProductEntity product, ResultService result)
        {
            ValidatorClasses.InnerProductValidator.ValidateOptionsValues(product, result);
        }

        /// <summary>
        /// Delegates option type rules to InnerProductValidator.
        /// </summary>
        private static void ValidateOptionsType(IProductEntity product, ResultService result)
        {
            ValidatorClasses.InnerProductValidator.ValidateOptionsType(product, result);
        }

        /// <summary>
        /// Delegates product type rules to InnerProductValidator.
        /// </summary>
        private static void ValidateProductType(IProductEntity product, ResultService result)
        {
            ValidatorClasses.InnerProductValidator.ValidateProductType(product, result);
        }

        /// <summary>
        /// The item condition, when present, must be one of 0, 1, 2 or 3. The message lists the
        /// value and both bounds.
        /// </summary>
        private static void ValidatePackagingStatus(IProductEntity product, ResultService result)
        {
            if(product.ItemCondition != null)
                if(product.ItemCondition < 0 || product.ItemCondition > 3)
                {
                    result.AppendLine(STRUtils.Format(SR.IncorrectItemCondition, product.ItemCondition, 0, 3));
                    result.StatusCode = 500;
                    return;
                }					
        }

        /// <summary>
        /// Looks up one key in an extended category level. It splits each key[=]value part by the
        /// key and returns the text after the key from the first part that yields exactly two
        /// pieces, or null when no part does. For example, with parts Name[=]Shoes and Desc[=]Red,
        /// looking up Desc[=] gives Red.
        /// </summary>
        internal static string CategoryItem(string[] extendedCategory, string keyValue)
        {
            for (int j = 0; j < extendedCategory.Length; j++)
            {
                string[] CategoryParts = STRUtils.StringToArrayString(extendedCategory[j], keyValue, StringSplitOptions.None, true);
                if (CategoryParts.Length == 2)
                    return CategoryParts[1];
            }

            return null;
        }        

        /// <summary>
        /// Validates one category string in one of two formats. The extended format uses [/]
        /// between levels and [|] between key[=]value parts. The plain format uses backslashes
        /// between levels. The number of levels allowed depends on the type: 10 for Product, 5 for
        /// Image and 1 for User. A blank name passes without any check.
        /// </summary>
        internal static void ValidateCategory(string categoryName, CategoryType categoryType, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(categoryName))
            {
                // Extended category
                string[] extendedCategories = STRUtils.StringToArrayString(categoryName, "[/]", StringSplitOptions.None, true);
                // A name is treated as extended when it has more than one [/] level or contains
                // any of the known keys anywhere. A single-level string such as Name[=]Shoes
                // therefore takes this branch.
                if (extendedCategories.Length > 1 
                    || STRUtils.Contains(categoryName, "Name[=]") 
                    || STRUtils.Contains(categoryName, "Img[=]") 
                    || STRUtils.Contains(categoryName, "Desc[=]") 
                    || STRUtils.Contains(categoryName, "Header[=]") 
                    || STRUtils.Contains(categoryName, "MetaDesc[=]") 
                    || STRUtils.Contains(categoryName, "MetaKW[=]") 
                    || STRUtils.Contains(categoryName, "MetaTitle[=]"))
                {
                    // Because && binds tighter than ||, each level count is paired with its own
                    // type. For example, 6 levels pass for Product but not for Image.
                    if (extendedCategories.Length <= 10 && categoryType == CategoryType.Product || extendedCategories.Length <= 5 && categoryType == CategoryType.Image || extendedCategories.Length <= 1 && categoryType == CategoryType.User)
                    {
                        bool toReport = false;
                        foreach (string oneExtendedCategory in extendedCategories)
                        {
                            // Splits each level into its key[=]value parts. For
                            // Name[=]Shoes[|]Desc[=]Red[/]Name[=]Boots, the first level has two
                            // parts and is checked; the second has only one part and is skipped.
                            string[] categoryParts = STRUtils.StringToArrayString(oneExtendedCategory, "[|]");
                            if (categoryParts.Length >= 2)
                            {
                                // Marks that at least one level was parsed as key/value parts,
                                // which turns off the whole-string length check after the loop.
                                toReport = true;
                                string v_catName = CategoryItem(categoryParts, "Name[=]");
                                // Each key is looked up separately and, when present and
                                // non-blank, compared with its own limit. One level can therefore
                                // add up to six messages.
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_catName) && v_catName.Length > cst_CategoryNameLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryNameTooLong, v_catName, cst_CategoryNameLength));
                                    result.StatusCode = 500;
                                }
                                string v_catDesc = CategoryItem(categoryParts, "Desc[=]");
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_catDesc) && v_catDesc.Length > cst_CategoryDescriptionLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryDescriptionTooLong, v_catDesc, cst_CategoryDescriptionLength));
                                    result.StatusCode = 500;
                                }
                                string v_Header = CategoryItem(categoryParts, "Header[=]");
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_Header) && v_Header.Length > cst_HeaderLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryHeaderTooLong, v_Header, cst_HeaderLength));
                                    result.StatusCode = 500;
                                }
                                string v_MetaDesc = CategoryItem(categoryParts, "MetaDesc[=]");
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_MetaDesc) && v_MetaDesc.Length > cst_CategoryMetaDescriptionLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryMetaDescriptionTooLong, v_MetaDesc, cst_CategoryMetaDescriptionLength));
                                    result.StatusCode = 500;
                                }
                                string v_MetaKW = CategoryItem(categoryParts, "MetaKW[=]");
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_MetaKW) && v_MetaKW.Length > cst_CategoryMetaKeyWordsLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryMetaKeyWordsTooLong, v_MetaKW, cst_CategoryMetaKeyWordsLength));
                                    result.StatusCode = 500;
                                }
                                string v_MetaTitle = CategoryItem(categoryParts, "MetaTitle[=]");
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_MetaTitle) && v_MetaTitle.Length > cst_CategoryMetaTitleLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryMetaTitleTooLong, v_MetaTitle, cst_CategoryMetaTitleLength));
                                    result.StatusCode = 500;
                                }
                            }
                        }
                        // When no level had two or more parts, the category string is
                        // length-checked as a whole against the category name limit.
                        if (!toReport && categoryName.Length > cst_CategoryNameLength)
                        {
                            result.AppendLine(STRUtils.Format(SR.CategoryDescriptionTooLong, categoryName, cst_CategoryNameLength));
                            result.StatusCode = 500;
                            return;
                        }
                    }
                }
                else
                {
                    // Plain path format: each backslash separates a level, so A\B\C has three
                    // levels.
                    extendedCategories = STRUtils.StringToArrayString(categoryName, "\\");
                    if (extendedCategories.Length > 1)
                    {
                        // Uses the same per-type level limits as the extended branch. For User,
                        // any path with a backslash has more than one level and so always falls
                        // through to the sub-level error.
                        if (extendedCategories.Length <= 10 && categoryType == CategoryType.Product || extendedCategories.Length <= 5 && categoryType == CategoryType.Image || extendedCategories.Length <= 1 && categoryType == CategoryType.User)
                        {
                            foreach (string v_category in extendedCategories)
                            {
                                if (!STRUtils.IsNullOrEmptyOrWhiteSpace(v_category) && v_category.Length > cst_CategoryNameLength)
                                {
                                    result.AppendLine(STRUtils.Format(SR.CategoryDescriptionTooLong, v_category, cst_CategoryNameLength));
                                    result.StatusCode = 500;
                                }
                            }
                            // Returns once the levels have been checked, so the whole-string
                            // length check below applies only to single-level names.
                            return;
                        }
                        // Reports the level limit for the category's type: 5 for Image, 10 for
                        // Product and 1 for any other type, followed by the full category name.
                        result.AppendLine(STRUtils.Format(SR.CategorySubLevelMax, categoryType == CategoryType.Image ? 5 : categoryType == CategoryType.Product ? 10 : 1, categoryName));
                        result.StatusCode = 500;
                        return;
                    }

                    // Single-level plain names are compared as a whole with the category name
                    // limit.
                    if (categoryName.Length > cst_CategoryNameLength)
                    {
                        result.AppendLine(STRUtils.Format(SR.CategoryDescriptionTooLong, categoryName, cst_CategoryNameLength));
                        result.StatusCode = 500;
                    }
                }
            }
        }

        /// <summary>
        /// Blank family names pass. A non-blank family name must fit the category name limit of 100
        /// characters.
        /// </summary>
        internal static void ValidateFamily(string familyName, CategoryType categoryType, ResultService result)
        {
            if (!STRUtils.IsNullOrEmptyOrWhiteSpace(familyName))
                if (familyName.Length > cst_CategoryNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.CategoryDescriptionTooLong, familyName, cst_CategoryNameLength));
                    result.StatusCode = 500;
                }
        }

        /// <summary>
        /// Validates the names of the three category slots as Product categories, skipping empty
        /// slots, and then the family name. Messages from every slot add up in the same result.
        /// </summary>
        private static void ValidateCategoriesName(IProductEntity product, ResultService result)
        {
            if (product.Category1 != null)
                ValidateCategory(product.Category1.Name, CategoryType.Product, result);

            if (product.Category2 != null)
                ValidateCategory(product.Category2.Name, CategoryType.Product, result);

            if (product.Category3 != null)
                ValidateCategory(product.Category3.Name, CategoryType.Product, result);

            ValidateFamily(product.FamilyName, CategoryType.Product, result);
        }
                
        /// <summary>
        /// Returns the shared static handler list. Every instance exposes the same list rather than
        /// building its own.
        /// </summary>
        protected override EntityValidateHandlers<IProductEntity> ValidateHandlers
        { 
			get { return handlers; } 
		}

		/// <summary>
		/// Built once by init when the type is initialized; because it is static and readonly, it
		/// is shared by all instances.
		/// </summary>
		private static readonly EntityValidateHandlers<IProductEntity> handlers = init();
    }
}
