/*
 * Validates a product attributes entity. It checks the free-text attribute, then both multiple
 * attributes, then the Valnetia id, all registered once in a static handler list. Each failure
 * appends a message and sets StatusCode to 500. TextAttribute.Text and each attribute's
 * DisplayedText are trimmed and written back, so validation also normalises the entity.
 * ValidateMultipleAttribute is internal and can check a single multiple attribute on its own.
 */
using System;
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.CommonApplicationServices.Ressources;
using Ox.InternalConstants.WebServiceCRUD;
using Ox.Sys.JalsaLio.Entity.Helpers;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Checks the free-text attribute and both multiple attributes, then the Valnetia id.
    /// </summary>
    internal sealed class ProductAttributesValidator : AbstractServiceValidatorBase<IProductAttributesEntity>
    {
        // static const used to avoid unnecessary  reoccurring delegate construction
        private static readonly EntityValidateHandlers<IProductAttributesEntity> handlers = init();

        #region Constants
        private const short cst_CustomFieldName = 50;
        private const short cst_AttributeName = 50;
        private const short cst_AttributeCode = 10;
        private const short cst_DisplayedText = 50;
        #endregion

        private static EntityValidateHandlers<IProductAttributesEntity> init()
        {
            EntityValidateHandlers<IProductAttributesEntity> retval = new EntityValidateHandlers<IProductAttributesEntity>();

            retval.Add(new ValidateHandler<IProductAttributesEntity, ResultService>(ValidateCustomFieldName));
            retval.Add(new ValidateHandler<IProductAttributesEntity, ResultService>(ValidateMultipleAttributes));
            retval.Add(new ValidateHandler<IProductAttributesEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId));
            return retval;
        }

        /// <summary>
        /// Trims the free text before measuring, so surrounding whitespace does not count. For
        /// example, 48 characters padded with spaces to 60 pass. A missing TextAttribute or an
        /// empty text passes.
        /// </summary>
        private static void ValidateCustomFieldName(IProductAttributesEntity productAttributesEntity, ResultService result)
        {
            if (productAttributesEntity.TextAttribute != null)
                productAttributesEntity.TextAttribute.Text = STRUtils.Trim(productAttributesEntity.TextAttribute.Text);

            if ((productAttributesEntity.TextAttribute != null) && (!STRUtils.IsNullOrEmpty(productAttributesEntity.TextAttribute.Text)) && productAttributesEntity.TextAttribute.Text.Length > cst_CustomFieldName)
            {
                result.AppendLine(STRUtils.Format(SR.AttributeTextTooLong, productAttributesEntity.TextAttribute.Text, cst_CustomFieldName));
                result.StatusCode = 500;
            }
        }

        /// <summary>
        /// Returns at the first problem, so each call adds at most one message. The order is: name
        /// over 50 characters; then, for each attribute in turn, an empty displayed text, a code
        /// over 10 characters, or a displayed text over 50; lastly MaxIsReached. A null entity
        /// passes. Attributes must not be null when the entity is set.
        /// </summary>
        internal static void ValidateMultipleAttribute(IProductMultipleAttributeEntity productMultipleAttributeEntity, ResultService result)
        {
            if (productMultipleAttributeEntity != null)
            {
                if (!STRUtils.IsNullOrEmpty(productMultipleAttributeEntity.Name) && productMultipleAttributeEntity.Name.Length > cst_AttributeName)
                {
                    result.AppendLine(STRUtils.Format(SR.AttributeNameTooLong, productMultipleAttributeEntity.Name, cst_AttributeName));
                    result.StatusCode = 500;
                    return;
                }
                foreach (Attribute attribute in productMultipleAttributeEntity.Attributes)
                {
                    // Trimmed before the empty test, so a displayed text of only spaces counts as
                    // not filled.
                    attribute.DisplayedText = STRUtils.Trim(attribute.DisplayedText);

                    if (STRUtils.IsNullOrEmpty(attribute.DisplayedText))
                    {
                        result.AppendLine(STRUtils.Format(SR.DisplayedTextNotFilled));
                        result.StatusCode = 500;
                        return;
                    }
                    if (!STRUtils.IsNullOrEmpty(attribute.AttributeCode) && attribute.AttributeCode.Length > cst_AttributeCode)
                    {
                        result.AppendLine(STRUtils.Format(SR.AttributeCodeTooLong, attribute.AttributeCode, cst_AttributeCode));
                        result.StatusCode = 500;
                        return;
                    }
                    if (!STRUtils.IsNullOrEmpty(attribute.DisplayedText) && attribute.DisplayedText.Length > cst_DisplayedText)
                    {
                        result.AppendLine(STRUtils.Format(SR.AttributeDisplayedTextTooLong, attribute.DisplayedText, cst_DisplayedText));
                        result.StatusCode = 500;
                        return;
                    }
                }
                // MaxIsReached is only consulted once every attribute has passed its own checks.
                if (productMultipleAttributeEntity.MaxIsReached())
                {
                    result.AppendLine(STRUtils.Format(SR.AttributeMaxIsReached));
                    result.StatusCode = 500;
                    return;
                }
            }
        }

        /// <summary>
        /// Both calls always run, because the early return inside ValidateMultipleAttribute ends
        /// only that call. The result can therefore hold one message from each multiple attribute.
        /// </summary>
        private static void ValidateMultipleAttributes(IProductAttributesEntity productAttributesEntity, ResultService result)
        {
            ValidateMultipleAttribute(productAttributesEntity.MultipleAttribute1, result);
            ValidateMultipleAttribute(productAttributesEntity.MultipleAttribute2, result);
        }

        protected override EntityValidateHandlers<IProductAttributesEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
    }
}
