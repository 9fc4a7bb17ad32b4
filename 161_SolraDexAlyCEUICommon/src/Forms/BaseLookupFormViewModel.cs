/*
 * Resolves the query descriptor a lookup form runs, and passes grid layouts between forms through
 * a temporary settings store. Initialize takes the first query registered for the lookup name,
 * falls back to a default descriptor when none is registered, and fails if the result is still
 * null. SetGridLayout and GetGridLayout make a one-shot hand-off. The layout is published as XML
 * under a fresh GUID name and that name is returned. Reading it back by that name deserializes the
 * layout and deletes the stored entry.
 */
using System;
using System.Windows;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Helpers;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Controllers.Tiles;
using SolraDex.AlyCE.UI.Common.Forms;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    public abstract class BaseLookupFormViewModel : BaseViewModel
    {
        /// <summary>
        /// Fixed component and context names that mark the temporary layout entries. Publishing and
        /// lookup both use this descriptor, so the names always match.
        /// </summary>
        private static readonly IComponentSettingsSearchDescriptor TempStoreDataSearch = new ComponentSettingsSearchDescriptor
        {
            ComponentName = "LookupForm",
            ContextName = "TempStoreData_Lookup"
        };

        protected internal readonly BaseLookupDTO LookupInfo;

        protected BaseLookupFormViewModel(IUIService uiService, BaseLookupDTO lookupInfo)
            : base(uiService)
        {
            if (lookupInfo == null)
            {
                throw new ArgumentNullException("lookupInfo");
            }

            LookupInfo = lookupInfo;
        }

        public QueryDescriptor CurrentQueryDescriptor { get; private set; }

        /// <summary>
        /// Must run before CurrentQueryDescriptor is used. The null check also covers derived
        /// overrides of RetrieveQueryDescriptor that leave the property unset.
        /// </summary>
        protected internal virtual void Initialize()
        {
            RetrieveQueryDescriptor();
            if (CurrentQueryDescriptor == null)
            {
                throw new Exception("CurrentQueryDescriptor null: initialization error");
            }
        }

        protected virtual void RetrieveQueryDescriptor()
        {
            string lookupName = LookupInfo.LookupName;

            // A null item means no query is registered under this lookup name.
            var item = FrameworkServices.DescriptorProvider.GetFirstQuery(lookupName);
            if (item == null)
            {
                CurrentQueryDescriptor = QueryDescriptorHelper.CreateDefaultQueryDescriptor(lookupName);
            }
            else
            {
                CurrentQueryDescriptor = RetrieveQueryFromRepository(item);
            }

            if (CurrentQueryDescriptor == null)
            {
                throw new ArgumentException(String.Format("QueryDescriptor not found for lookupName '{0}'", LookupInfo.LookupName));
            }
        }

        static QueryDescriptor RetrieveQueryFromRepository(IQueryDescriptorItemDescriptor item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            return FrameworkServices.QueryManager.GetQueryDescriptor(item);
        }

        /// <summary>
        /// dto.GridLayoutId must hold a name returned by SetGridLayout. A second call with the same
        /// id throws, because the first call deleted the entry.
        /// </summary>
        protected internal static GridLayout GetGridLayout([NotNull] LookupFilterInfoDTO dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            string layoutName = dto.GridLayoutId;
            if (String.IsNullOrEmpty(layoutName))
            {
                throw new ArgumentException("GridLayoutId null", "dto");
            }

            var provider = SolraDex.AlyCE.MetaData.Descriptors.LightDescriptorProvider.Instance;

            var cs = provider.GetComponentSettings(TempStoreDataSearch, layoutName);
            if (cs == null)
            {
                string message = string.Format("Expected IComponentSettingsItem '{0}' not found", layoutName);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }

                throw new ArgumentException(message);
            }

            // Deletion comes after deserialization, so if FromXML throws, the entry stays stored.
            var result = Utils.FromXML<GridLayout>(cs.SerializedData);
            provider.DeleteComponentSettings(cs);
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Serialized 'GridLayout' settings deleted: '{0}'", cs);
            }

            return result;
        }

        protected internal static string SetGridLayout([NotNull] GridLayout layout)
        {
            if (layout == null)
            {
                throw new ArgumentNullException("layout");
            }

            var provider = SolraDex.AlyCE.MetaData.Descriptors.LightDescriptorProvider.Instance;

            string data = Utils.ToXML(layout);

            // Each call gets a new GUID as ItemName, so two published layouts never share a name.
            var item = new ComponentSettingsItemDescriptor
            {
                ComponentName = TempStoreDataSearch.ComponentName,
                ContextName = TempStoreDataSearch.ContextName,
                ItemName = Guid.NewGuid().ToString(),
                SerializedData = data
            };
            provider.PublishComponentSettings(item, false);
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Serialized 'GridLayout' settings published: '{0}'", item);
            }

            // The caller stores this name, for example in a LookupFilterInfoDTO's GridLayoutId, so
            // GetGridLayout can find the layout later.
            return item.ItemName;
        }
    }
}
