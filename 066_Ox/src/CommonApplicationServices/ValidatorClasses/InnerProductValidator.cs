/*
 * Provides static checks for product identity data; callers run each one against a shared
 * ResultService. The class holds no state and registers no handlers. ValidateOptionsValues trims
 * names in place before checking value lengths, so it changes the product it is given. The option
 * and product-code checks compare lengths against fixed limits, and the type check accepts only a
 * fixed set of codes. CalculateUri is a separate helper that turns a string into a Uri.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Ressources;
using System.IO;

namespace Ox.CommonApplicationServices.ValidatorClasses
{
    /// <summary>
    /// InnerProductValidator class
    /// </summary>
    internal static class InnerProductValidator
    {
        /// <summary>
        /// Limits: 6 for option value codes; 50 each for option value names, option type names and
        /// option type system names; 20 for the item SKU and the parent SKU.
        /// </summary>
        private const int cst_OptionValuesCodeLength = 6;
        private const int cst_OptionValuesNameLength = 50;
        private const int cst_OptionTypesNameLength = 50;
        private const int cst_ProductCodeLength = 20;
        private const int cst_OptionTypesSystemNameLength = 50;

        /// <summary>
        /// Converts a path into the uri.
        /// </summary>
        /// <param name="path">The path.</param>
        /// <returns>uri path</returns>
        public static Uri CalculateUri(string path)
        {
            // A string that already parses as an absolute URI is returned directly.
            try
            {
                return new Uri(path);
            }
            catch (UriFormatException)
            {
                // On a format failure the string is treated as a file path and made absolute
                // against the current directory. For example, a relative data path becomes a full
                // path that parses as a file URI. An exception in this retry is not caught and
                // reaches the caller.
                path = Path.GetFullPath(path);
                return new Uri(path);
            }
        }

        /// <summary>
        /// Validates the options values.
        /// </summary>
        /// <param name="product">The product.</param>
        /// <param name="result">The result.</param>
        public static void ValidateOptionsValues(IProductIdEntity product, ResultService result)
        {
            // Trimming happens before any length check, so surrounding spaces do not count: a
            // 48-character name padded with four spaces passes. Option type names and system names
            // are trimmed here too, although their lengths are checked in ValidateOptionsType.
            // That method sees trimmed values only if this one ran first.
            if (product.OptionTypes1 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes1.Name))
            {
                product.OptionTypes1.Name = STRUtils.Trim(product.OptionTypes1.Name);
            }
            if (product.OptionTypes2 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes2.Name))
            {
                product.OptionTypes2.Name = STRUtils.Trim(product.OptionTypes2.Name);
            }
            if (product.OptionTypes3 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes3.Name))
            {
                product.OptionTypes3.Name = STRUtils.Trim(product.OptionTypes3.Name);
            }

            if (product.OptionTypes1 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes1.SystemName))
            {
                product.OptionTypes1.SystemName = STRUtils.Trim(product.OptionTypes1.SystemName);
            }
            if (product.OptionTypes2 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes2.SystemName))
            {
                product.OptionTypes2.SystemName = STRUtils.Trim(product.OptionTypes2.SystemName);
            }
            if (product.OptionTypes3 != null && !STRUtils.IsNullOrEmpty(product.OptionTypes3.SystemName))
            {
                product.OptionTypes3.SystemName = STRUtils.Trim(product.OptionTypes3.SystemName);
            }

            // For option values only Name is trimmed; Code is checked as given.
            if (product.OptionValues1 != null && !STRUtils.IsNullOrEmpty(product.OptionValues1.Name))
            {
                product.OptionValues1.Name = STRUtils.Trim(product.OptionValues1.Name);
            }
            if (product.OptionValues2 != null && !STRUtils.IsNullOrEmpty(product.OptionValues2.Name))
            {
                product.OptionValues2.Name = STRUtils.Trim(product.OptionValues2.Name);
            }
            if (product.OptionValues3 != null && !STRUtils.IsNullOrEmpty(product.OptionValues3.Name))
            {
                product.OptionValues3.Name = STRUtils.Trim(product.OptionValues3.Name);
            }

            // Checks stop at the first overlong field, so at most one message is added per call.
            // For example, a 51-character name on value 1 reports the name, its length 51 and the
            // limit 50, and values 2 and 3 are not examined.
            if (product.OptionValues1 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionValues1.Name) && product.OptionValues1.Name.Length > cst_OptionValuesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueNameTooLong, product.OptionValues1.Name, product.OptionValues1.Name.Length, cst_OptionValuesNameLength));
                    result.StatusCode = 500;
                    return;
                }

                // A seven-character code exceeds the limit of 6; empty or null codes pass.
                if (!STRUtils.IsNullOrEmpty(product.OptionValues1.Code) && product.OptionValues1.Code.Length > cst_OptionValuesCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueCodeTooLong, product.OptionValues1.Code, cst_OptionValuesCodeLength));
                    result.StatusCode = 500;
                    return;
                }
            }

            if (product.OptionValues2 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionValues2.Name) && product.OptionValues2.Name.Length > cst_OptionValuesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueNameTooLong, product.OptionValues2.Name, product.OptionValues2.Name.Length, cst_OptionValuesNameLength));
                    result.StatusCode = 500;
                    return;
                }

                if (!STRUtils.IsNullOrEmpty(product.OptionValues2.Code) && product.OptionValues2.Code.Length > cst_OptionValuesCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueCodeTooLong, product.OptionValues2.Code, cst_OptionValuesCodeLength));
                    result.StatusCode = 500;
                    return;
                }
            }

            if (product.OptionValues3 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionValues3.Name) && product.OptionValues3.Name.Length > cst_OptionValuesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueNameTooLong, product.OptionValues3.Name, product.OptionValues3.Name.Length, cst_OptionValuesNameLength));
                    result.StatusCode = 500;
                    return;
                }

                if (!STRUtils.IsNullOrEmpty(product.OptionValues3.Code) && product.OptionValues3.Code.Length > cst_OptionValuesCodeLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionValueCodeTooLong, product.OptionValues3.Code, cst_OptionValuesCodeLength));
                    result.StatusCode = 500;
                    return;
                }
            }
        }

        /// <summary>
        /// A null or empty SKU passes, and a 21-character SKU fails the limit of 20. The method is
        /// public, so an item SKU can also be checked on its own.
        /// </summary>
        public static void ValidateProductItemSKU(string itemSKU, ResultService result)
        {

            if (!STRUtils.IsNullOrEmpty(itemSKU) && itemSKU.Length > cst_ProductCodeLength)
            {
                result.AppendLine(STRUtils.Format(SR.ItemProductCodeTooLong, itemSKU, cst_ProductCodeLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Validates the product code.
        /// </summary>
        /// <param name="product">The product.</param>
        /// <param name="result">The result.</param>
        public static void ValidateProductCode(IProductIdEntity product, ResultService result)
        {
            // The item SKU and the parent SKU are checked independently, so a product with both
            // too long gets two messages.
            ValidateProductItemSKU(product.ItemSKU, result);

            // The parent SKU has the same 20-character limit as the item SKU, but its own message.
            if (!STRUtils.IsNullOrEmpty(product.ParentItemSKU) && product.ParentItemSKU.Length > cst_ProductCodeLength)
            {
                result.AppendLine(STRUtils.Format(SR.ItemProductParentCodeTooLong, product.ParentItemSKU, cst_ProductCodeLength));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Validates the options type.
        /// </summary>
        /// <param name="product">The product.</param>
        /// <param name="result">The result.</param>
        public static void ValidateOptionsType(IProductIdEntity product, ResultService result)
        {
            // An overlong field in option type 1 or type 2 returns immediately, so later option
            // types are not checked after it.
            if (product.OptionTypes1 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes1.Name) && product.OptionTypes1.Name.Length > cst_OptionTypesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeNameTooLong, product.OptionTypes1.Name, cst_OptionTypesNameLength));
                    result.StatusCode = 500;
                    return;
                }
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes1.SystemName) && product.OptionTypes1.SystemName.Length > cst_OptionTypesSystemNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeSystemNameTooLong, product.OptionTypes1.SystemName, product.OptionTypes1.SystemName.Length, cst_OptionTypesSystemNameLength));
                    result.StatusCode = 500;
                    return;
                }
            }

            if (product.OptionTypes2 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes2.Name) && product.OptionTypes2.Name.Length > cst_OptionTypesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeNameTooLong, product.OptionTypes2.Name, cst_OptionTypesNameLength));
                    result.StatusCode = 500;
                    return;
                }
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes2.SystemName) && product.OptionTypes2.SystemName.Length > cst_OptionTypesSystemNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeSystemNameTooLong, product.OptionTypes2.SystemName, product.OptionTypes2.SystemName.Length, cst_OptionTypesSystemNameLength));
                    result.StatusCode = 500;
                    return;
                }
            }

            if (product.OptionTypes3 != null)
            {
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes3.Name) && product.OptionTypes3.Name.Length > cst_OptionTypesNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeNameTooLong, product.OptionTypes3.Name, cst_OptionTypesNameLength));
                    result.StatusCode = 500;
                }
                if (!STRUtils.IsNullOrEmpty(product.OptionTypes3.SystemName) && product.OptionTypes3.SystemName.Length > cst_OptionTypesSystemNameLength)
                {
                    result.AppendLine(STRUtils.Format(SR.OptionTypeSystemNameTooLong, product.OptionTypes3.SystemName, product.OptionTypes3.SystemName.Length, cst_OptionTypesSystemNameLength));
                    result.StatusCode = 500;
                    return;
                }
            }
        }

        /// <summary>
        /// Validates the type of the product.
        /// </summary>
        /// <param name="product">The product.</param>
        /// <param name="result">The result.</param>
        public static void ValidateProductType(IProductIdEntity product, ResultService result)
        {
            // ProductType is nullable. Null passes, as do exactly 0, 100, 110 and 200; any other
            // value, such as 150, is reported with that value.
            if (product.ProductType != null &&
                product.ProductType != 0 &&
                product.ProductType != 100 &&
                product.ProductType != 110 &&
                product.ProductType != 200
                )
            {
                // .Value is read only here, where the first condition has already excluded null.
                result.AppendLine(STRUtils.Format(SR.IncorrectProductType, product.ProductType.Value));
                result.StatusCode = 500;
            }
        }
    }
}
