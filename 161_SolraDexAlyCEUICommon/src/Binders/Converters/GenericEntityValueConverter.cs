/*
 * Builds entity keys from typed text for key-based lookups. CreateKey creates an empty instance of
 * the entity's key type, found through the metadata descriptors, and sets the display property
 * from the typed value. It then copies each simple filter element into the key property of the
 * same name. CreateEmptyKey picks its descriptor the same way CreateBiz picks a business object:
 * the external handler name first, otherwise the entity root name. SetKeyVal converts each value
 * to the property's type with the binding culture before assigning it, and rethrows conversion
 * errors after logging them.
 */
using System;
using System.Globalization;
using System.Reflection;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Models;
using FrameworkServices = SolraDex.AlyCE.Services.FrameworkServices;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class GenericEntityValueConverter : BaseEntityValueConverter
    {
        public GenericEntityValueConverter(IHasFilterInfo filterInfo, string entityRootName, string propertyName)
            : base(filterInfo, entityRootName, propertyName)
        {
        }

        public override BaseKey CreateKey(object keyElement, CultureInfo culture)
        {
            if (keyElement == null)
                throw new ArgumentNullException("keyElement");

            // The typed value goes in first, so a filter element naming the same property
            // overwrites it.
            BaseKey key = CreateEmptyKey();
            SetKeyVal(key, PropertyName, keyElement, culture);

            FilterInfo info = TryExtractFilterInfo();
            if (info == null)
                return key;

            foreach (SearchNode node in info.Filters)
            {
                // Only SearchElement carries a single property/value pair. Other node kinds cannot
                // map to a key property, so they are logged and skipped.
                var element = node as SearchElement;
                if (element == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("GenericEntityValueConverter.CreateKey: expected 'SearchElement' but was '{0}'", node.GetType().Name);

                    continue;
                }

                // The filter's property must exist on the key type, or SetKeyVal throws
                // ArgumentException.
                SetKeyVal(key, element.PropertyName, element.Value, culture);
            }

            return key;
        }

        /// <summary>
        /// Throws ArgumentException when no descriptor matches. The key type is created through
        /// Activator.CreateInstance, which needs a public parameterless constructor, and the result
        /// must derive from BaseKey or the cast throws.
        /// </summary>
        private BaseKey CreateEmptyKey()
        {
            IEntityDescriptor iEntityDescriptor;
            var descriptors = FrameworkServices.DescriptorProvider;
            if (!String.IsNullOrEmpty(ExternalBizHandlerName))
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Creating EmptyKey from ExternalBizHandlerName '{0}'", ExternalBizHandlerName);

                IBizDescriptor bizDescriptor = descriptors.FindDescriptorsFromBizName(ExternalBizHandlerName);
                if (bizDescriptor == null)
                {
                    var message = String.Format("BizDescriptor not found for ExternalBizHandlerName '{0}'", ExternalBizHandlerName);
                    if (Logger.IsErrorEnabled())
                        Logger.Error(message);

                    throw new ArgumentException(message);
                }

                // With a handler name, the key type comes from the root entity of that business
                // descriptor.
                iEntityDescriptor = bizDescriptor.EntityRoot;
            }
            else
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Creating EmptyKey from EntityRootName '{0}'", EntityRootName);

                iEntityDescriptor = descriptors.FindDescriptorsFromEntityName(EntityRootName);
                if (iEntityDescriptor == null)
                {
                    var message = String.Format("EntityDescriptor not found for EntityRootName '{0}'", EntityRootName);
                    if (Logger.IsErrorEnabled())
                        Logger.Error(message);

                    throw new ArgumentException(message);
                }
            }

            return (BaseKey)Activator.CreateInstance(iEntityDescriptor.TypeKeyInfoDescriptor.Activation.ResolveType());
        }

        /// <summary>
        /// The lookup uses the public property with exactly this name, case-sensitive.
        /// </summary>
        private void SetKeyVal(IGetSetPropertyValue key, String propertyName, object propertyVal, CultureInfo culture)
        {
            if (key == null)
                throw new ArgumentNullException("key");

            if (String.IsNullOrEmpty(propertyName))
                throw new ArgumentNullException("propertyName");

            PropertyInfo info = key.GetType().GetProperty(propertyName);
            if (info == null)
                throw new ArgumentException(String.Format("Property not found: {0}", propertyName));

            try
            {
                // Converts to the declared property type; for example, "42" becomes the int 42 for
                // an Int32 key property, while "abc" throws FormatException.
                var convertedVal = System.Convert.ChangeType(propertyVal, info.PropertyType, culture);
                key.SetPropertyValue(propertyName, convertedVal);
            }
            catch (Exception ex)
            {
                Logger.Warn("SetKeyVal conversion error: property {0} with val {1} to type {2} => {3}", info.Name, propertyVal, info.PropertyType, ex);
                // The rethrow keeps the original stack trace, so callers such as the validation
                // rule see the real conversion failure.
                throw;
            }
        }
    }
}
