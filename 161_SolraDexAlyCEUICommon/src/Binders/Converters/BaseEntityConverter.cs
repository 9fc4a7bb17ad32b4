/*
 * Base for converters that turn domain entities into text and back. It holds the entity root name,
 * the property to display, an optional external handler name and a filter source. CreateBiz picks
 * the business object that subclasses use for reads and searches: the handler name wins when set,
 * otherwise the root name is used. When no business object is found, it logs the failure and
 * throws ArgumentException. AsString renders the configured property for display.
 * TryExtractFilterInfo exposes extra filter criteria that subclasses fold into their keys or
 * searches.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using filterUtil = SolraDex.AlyCE.UI.Common.Helpers.UI;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public abstract class BaseEntityConverter : BaseConverter
    {
        public string EntityRootName { get; private set; }

        public string PropertyName { get; private set; }

        /// <summary>
        /// Settable after construction. When it is non-empty it takes precedence over
        /// EntityRootName, both here and in GenericEntityValueConverter.CreateEmptyKey.
        /// </summary>
        public string ExternalBizHandlerName { get; set; }

        protected readonly IHasFilterInfo FilterInfo;

        /// <summary>
        /// Empty strings are rejected like nulls, so both names are always usable lookups once the
        /// object exists.
        /// </summary>
        protected BaseEntityConverter(IHasFilterInfo filterInfo, string entityRootName, string propertyName)
        {
            if (filterInfo == null) throw new ArgumentNullException("filterInfo");
            if (String.IsNullOrEmpty(entityRootName)) throw new ArgumentNullException("entityRootName");
            if (String.IsNullOrEmpty(propertyName)) throw new ArgumentNullException("propertyName");

            FilterInfo = filterInfo;
            EntityRootName = entityRootName;
            PropertyName = propertyName;
        }

        /// <summary>
        /// A new BizService is built on every call, so each Decode resolves its business object
        /// afresh and may throw ArgumentException when the name is unknown.
        /// </summary>
        protected IBiz CreateBiz()
        {
            IBizService service = new BizService();

            IBiz biz;
            if (!String.IsNullOrEmpty(ExternalBizHandlerName))
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Creating biz from ExternalBizHandlerName '{0}'", ExternalBizHandlerName);

                biz = service.CreateBiz(ExternalBizHandlerName);
                if (biz == null)
                {
                    var message = String.Format("Biz not found for ExternalBizHandlerName '{0}'", ExternalBizHandlerName);
                    if (Logger.IsErrorEnabled())
                        Logger.Error(message);

                    throw new ArgumentException(message);
                }
            }
            else
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Creating biz from EntityRootName '{0}'", EntityRootName);

                biz = service.CreateBizFromEntityRoot(EntityRootName);
                if (biz == null)
                {
                    var message = String.Format("Biz not found for EntityRootName '{0}'", EntityRootName);
                    if (Logger.IsErrorEnabled())
                        Logger.Error(message);

                    throw new ArgumentException(message);
                }
            }
            return biz;
        }

        /// <summary>
        /// Reads the property by name and formats it with the binding culture. A null property
        /// value comes back as an empty string, because Convert.ToString does that for null.
        /// </summary>
        public virtual string AsString(BaseEntity entity, CultureInfo culture)
        {
            if (entity == null) throw new ArgumentNullException("entity");

            return System.Convert.ToString(entity.GetPropertyValue(PropertyName), culture);
        }

        /// <summary>
        /// Callers treat a null result as "no extra filters" and skip that step.
        /// </summary>
        protected FilterInfo TryExtractFilterInfo()
        {
            return filterUtil.TryExtractFilterInfo(FilterInfo);
        }
    }
}
