/*
 * Two-way converter between an entity and the text of one of its properties, used when the text
 * does not form a full key. Convert renders the entity with AsString. ConvertBack turns the typed
 * text into a search through the abstract CreateSearch, runs it on the business object and returns
 * the first entity found, or null.
 */
using System;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public abstract class BaseEntitySearchConverter : BaseEntityConverter, IEntitySearchConverter
    {
        /// <summary>
        /// Read by CreateSearch implementations (such as GenericEntitySearchConverter) to pick the
        /// comparison and sort direction.
        /// </summary>
        internal SearchComparer SearchComparer { get; set; }

        internal bool Descending { get; set; }

        protected BaseEntitySearchConverter(IHasFilterInfo filterInfo, string entityRootName, string propertyName)
            : base(filterInfo, entityRootName, propertyName)
        {
        }

        /// <summary>
        /// Only rejects null here. Overrides can tighten it, and Decode then returns null without
        /// querying.
        /// </summary>
        public virtual Boolean IsValid(SimpleSearchRequestInfo search)
        {
            return search != null;
        }

        public virtual Boolean Exists(SimpleSearchRequestInfo search)
        {
            return Decode(search) != null;
        }

        /// <summary>
        /// Returns null for an invalid search or an empty result. Otherwise it returns only the
        /// first row, so the search ordering decides which entity wins.
        /// </summary>
        public BaseEntity Decode(SimpleSearchRequestInfo search)
        {
            if (!IsValid(search))
                return null;

            var collection = CreateBiz().Search(search);

            if (Logger.IsDebugEnabled())
                Logger.Debug("decoded entity using search '{0}'", search);

            return collection.FirstOrDefault();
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
            // Null and empty input clear the binding to a null entity without running any search.
            if (value == null || Equals(string.Empty, value))
                return null;

            string strValue;

            var tmp = value as string;
            if (tmp == null)
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("BaseEntitySearchConverter.ConvertBack: Convert.ToString '{0}' ({1})", value, value.GetType());

                // Non-string input is formatted first with the binding culture; for example, the
                // int 42 becomes "42".
                strValue = System.Convert.ToString(value, culture);
            }
            else
            {
                strValue = tmp;
            }

            var search = CreateSearch(strValue, culture);
            // Null here means no entity matched, and the bound source receives null.
            return Decode(search);
        }

        public abstract SimpleSearchRequestInfo CreateSearch(object keyElement, CultureInfo culture);
    }
}
