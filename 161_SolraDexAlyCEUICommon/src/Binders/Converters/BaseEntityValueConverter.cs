/*
 * Two-way converter between an entity and the text of its key. Convert renders the entity through
 * AsString. ConvertBack builds a BaseKey from the text via the abstract CreateKey and reads the
 * entity through the business object; null or empty text yields null. Exists reuses Decode, so
 * checking existence costs a full read.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public abstract class BaseEntityValueConverter : BaseEntityConverter, IEntityValueConverter
    {
        protected BaseEntityValueConverter(IHasFilterInfo filterInfo, string entityRootName, string propertyName)
            : base(filterInfo, entityRootName, propertyName)
        {
        }

        public virtual Boolean Exists(BaseKey key)
        {
            return Decode(key) != null;
        }

        /// <summary>
        /// A null key short-circuits to null before any business object is created. Otherwise
        /// Read's result is returned as is, including null.
        /// </summary>
        public virtual BaseEntity Decode(BaseKey key)
        {
            if (key == null)
                return null;

            BaseEntity entity = CreateBiz().Read(key);

            if (Logger.IsDebugEnabled())
                Logger.Debug("decoded entity with key '{0}'", key);

            return entity;
        }

        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            var entity = value as BaseEntity;
            if (entity == null)
                return null;

            return AsString(entity, culture);
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Empty input clears the binding instead of building a key.
            if (value == null || Equals(string.Empty, value))
                return null;

            string strValue;

            var tmp = value as string;
            if (tmp == null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("BaseEntityValueConverter.ConvertBack: Convert.ToString '{0}' ({1})", value, value.GetType());

                // Non-string values are turned into culture-formatted text before key creation.
                strValue = System.Convert.ToString(value, culture);
            }
            else
            {
                strValue = tmp;
            }

            var key = CreateKey(strValue, culture);
            return Decode(key);
        }

        public abstract BaseKey CreateKey(object keyElement, CultureInfo culture);
    }
}
