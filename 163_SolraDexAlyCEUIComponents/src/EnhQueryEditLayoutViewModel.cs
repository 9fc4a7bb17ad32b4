/*
 * Backs a form that edits which query nodes of an enhanced query provider are shown, and stores
 * the result as named component settings. Initialize must run after QueryProvider and ContextName
 * are set. It binds the provider's QueryNodes into a grid data source and reads the layout names
 * already saved for the same component and context. Save, SaveAs and SaveAsGroup serialize the
 * provider to JSON and publish it under a name, while Delete removes the stored entry. Each
 * successful action records the affected name in _identifierToReturn and calls Export, and
 * TakeDataForCallerProgram hands that name back to the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.ViewModels;
using IUIService = SolraDex.AlyCE.UI.Common.Services.IUIService;

namespace SolraDex.AlyCE.UI.Components
{
    public class EnhQueryEditLayoutViewModel : BaseViewModel
    {
        #region Members

        /// <summary>
        /// Lookup name of the query used as the editing grid's source; the grid's column field
        /// names are built by appending suffixes to it, as in the selection and description fields
        /// below.
        /// </summary>
        internal const string EnhQueryEditLayoutLookupName = "EnhQEditLayoutNotGenCO";

        private readonly UI.Common.Services.IGridLayoutService _service;

        private QueryDescriptor _queryDescriptor;
        /// <summary>
        /// Names of the layouts already stored for this component and context, captured once in
        /// Initialize. CanSaveAs rejects any name in this list, and names saved later in the same
        /// session are not added to it.
        /// </summary>
        private List<string> _existingItemNames;

        private IEnhQueryProvider _queryProvider;
        private string _contextName;

        private string _nameLayoutToSave;
        private string _findInDescriptions;

        private IData _data;
        private IRow _rowSelected;
        private ICellEdit _cellEdited;

        /// <summary>
        /// False only when the stored layout matching the current name belongs to a group and the
        /// user is not an admin; see Initialize.
        /// </summary>
        private bool _canDelete;
        /// <summary>
        /// Name of the layout last saved or deleted. It stays null until an action succeeds, and
        /// TakeDataForCallerProgram turns null into an empty string.
        /// </summary>
        private string _identifierToReturn;

        #endregion

        #region Constructor

        public EnhQueryEditLayoutViewModel(UI.Common.Services.IGridLayoutService service)
            : base(service)
        {
            if (service == null)
            {
                throw new ArgumentNullException("service");
            }

            _service = service;
        }

        /// <summary>
        /// Must run after QueryProvider and ContextName are assigned, and before CanSaveAs, which
        /// reads the name list filled here.
        /// </summary>
        internal void Initialize()
        {
            if (QueryProvider == null)
            {
                throw new ArgumentException("QueryProvider null");
            }
            if (ContextName == null)
            {
                throw new ArgumentException("ContextName null");
            }

            IDescriptorProvider descriptorProvider = FrameworkServices.DescriptorProvider;
            // Obtains the one and only query
            var queryDescriptorItemDescriptor = descriptorProvider.GetFirstQuery(EnhQueryEditLayoutLookupName);
            var qd = FrameworkServices.QueryManager.GetQueryDescriptor(queryDescriptorItemDescriptor);
            // Data to edit
            _queryDescriptor = qd;
            // Points the query descriptor at the provider's own node list, so edits made through
            // the grid change the provider's nodes.
            _queryDescriptor.Data = QueryProvider.QueryNodes;
            Data = new DataQuery(_queryDescriptor);

            // Serialization
            ComponentSettingsSearchDescriptor css = new ComponentSettingsSearchDescriptor();
            css.ComponentName = typeof(BRIRENEXEnhQuery).Name;
            css.ContextName = ContextName;
            IComponentSettingsSearchDescriptor csd = css;

            IList<IComponentSettingsItemDescriptor> allLayouts = descriptorProvider.GetAllComponentSettings(csd);
            _existingItemNames = allLayouts.Select(i => i.ItemName).ToList();

            // It may be saved in a group and not modifyable
            _canDelete = true;
            // SingleOrDefault throws if two stored entries share the current name. With no match,
            // the layout is not yet stored and deletion stays allowed.
            var item = allLayouts.SingleOrDefault(i => string.Equals(i.ItemName, QueryProvider.Name));
            if (item != null)
            {
                // A group-owned layout can be deleted only by an admin.
                if (item.IdGruppo.HasValue)
                {
                    _canDelete = UserAccount.IsAdmin;
                }
                else
                {
                    _canDelete = true;
                }
            }
            else
            {
                _canDelete = true;
            }
        }

        #endregion

        #region Properties

        internal IEnhQueryProvider QueryProvider 
        {
            get { return _queryProvider; }
            set
            {
                _queryProvider = value;
                NotifyPropertyChanged("QueryProvider");
            }
        }

        internal string ContextName
        {
            get { return _contextName; }
            set
            {
                _contextName = value;
                NotifyPropertyChanged("ContextName");
            }
        }

        public string CurrentLayoutName
        {
            // Reads through to the provider, so after SaveAs renames it in PublishQueryProvider,
            // this returns the new name.
            get { return QueryProvider.Name; }
        }

        public string NameLayoutToSave
        {
            get { return _nameLayoutToSave; }
            set
            {
                if (object.Equals(_nameLayoutToSave, value))
                {
                    return;
                }
                _nameLayoutToSave = value;
                NotifyPropertyChanged("NameLayoutToSave");
            }
        }

        public string FindInDescriptions
        {
            get { return _findInDescriptions; }
            set
            {
                if (object.Equals(_findInDescriptions, value))
                {
                    return;
                }
                _findInDescriptions = value;
                NotifyPropertyChanged("FindInDescriptions");

                // Each change of the search text rebuilds the grid filter at once; setting the
                // same value again does nothing because of the equality check above.
                TryFindInDescriptions();
            }
        }

        public IData Data
        {
            get { return _data; }
            set
            {
                _data = value;
                NotifyPropertyChanged("Data");
            }
        }

        public IRow RowSelected
        {
            get { return _rowSelected; }
            set
            {
                if (object.Equals(_rowSelected, value))
                {
                    return;
                }
                _rowSelected = value;
                NotifyPropertyChanged("RowSelected");
            }
        }

        public ICellEdit CellEdited
        {
            get { return _cellEdited; }
            set
            {
                _cellEdited = value;

                // Some adjustments
                if (_cellEdited != null && _cellEdited.Column.FieldName == EnhQueryEditLayoutLookupName + "_Selezionato")
                {
                    // Values edited in the selection column are normalized to a bool, where any
                    // non-zero number becomes true: 1 gives true and 0 gives false.
                    var selected = (int)Convert.ChangeType(_cellEdited.Value, typeof(int));
                    _cellEdited.Value = selected != 0;
                }

                NotifyPropertyChanged("CellEdited");
            }
        }

        #endregion

        #region Commands & Functions

        /// <summary>
        /// Save
        /// </summary>
        public bool CanSave()
        {
            // Standard providers cannot be saved in place or deleted; SaveAs and SaveAsGroup do
            // not check this.
            return !QueryProvider.IsStandard;
        }

        public void Save()
        {
            if (!CanSave())
            {
                return;
            }

            string layoutName = CurrentLayoutName;
            PublishQueryProvider(ContextName, QueryProvider, layoutName, 0);

            _identifierToReturn = layoutName;
            Export();
        }

        /// <summary>
        /// SaveAs
        /// </summary>
        public bool CanSaveAs()
        {
            // A new name is required, so an empty name, the current name or any name read in
            // Initialize returns false. The comparisons are ordinal and case-sensitive, so
            // 'Layout' and 'layout' count as different.
            if (string.IsNullOrEmpty(NameLayoutToSave) ||
                string.Equals(NameLayoutToSave, CurrentLayoutName))
            {
                return false;
            }

            if (_existingItemNames.Contains(NameLayoutToSave))
            {
                return false;
            }

            return true;
        }

        public void SaveAs()
        {
            if (!CanSaveAs())
            {
                return;
            }

            string layoutName = NameLayoutToSave;
            PublishQueryProvider(ContextName, QueryProvider, layoutName, 0);

            _identifierToReturn = layoutName;
            Export();
        }

        /// <summary>
        /// SaveAsGroup
        /// </summary>
        public bool CanSaveAsGroup(object obj)
        {
            // Needs only admin rights and a non-empty name; unlike CanSaveAs, it does not reject
            // the current name or an existing one.
            return IsUserAdmin && !string.IsNullOrEmpty(NameLayoutToSave);
        }

        public void SaveAsGroup(object obj)
        {
            if (!CanSaveAsGroup(obj))
            {
                return;
            }
             
            // The command argument must be an ICommandParameter whose CommandParameter is a boxed
            // int, or the casts throw.
            int idGruppo = (int)((ICommandParameter)obj).CommandParameter;
            string layoutName = NameLayoutToSave;
            PublishQueryProvider(ContextName, QueryProvider, layoutName, idGruppo);

            _identifierToReturn = layoutName;
            Export();
        }

        /// <summary>
        /// Delete
        /// </summary>
        public bool CanDelete()
        {
            if (QueryProvider.IsStandard)
            {
                return false;
            }

            return _canDelete;
        }

        public void Delete()
        {
            if (!CanDelete())
            {
                return;
            }

            string currentLayoutName = CurrentLayoutName;
            bool deleted = DeleteQueryProvider(ContextName, currentLayoutName);
            // When no stored entry exists, the form just closes and nothing is returned to the
            // caller.
            if (!deleted)
            {
                Close();
                return;
            }

            _identifierToReturn = currentLayoutName;
            Export();
        }

        public void Close()
        {
            _service.CloseForm();
        }

        /// <summary>
        /// FindInDescriptions
        /// </summary>
        private void TryFindInDescriptions()
        {
            using (_service.MessageContext())
            {
                // Works on a clone and assigns it back, so the service receives a new layout
                // instance rather than the mutated current one.
                GridLayout layout = (GridLayout)_service.CurrentGridLayout.Clone();
                SearchGroup filters = layout.FiltriAggiuntivi;
                // All additional filters are cleared, so only the description search remains, and
                // an empty text leaves no filter at all.
                filters.Clear();
                if (!string.IsNullOrEmpty(FindInDescriptions))
                {
                    filters.AddSearch(string.Format("{0}_Descrizione", EnhQueryEditLayoutLookupName), SearchComparer.Contains, FindInDescriptions);
                }
                _service.CurrentGridLayout = layout;
            }
        }

        public void RemoveFilters()
        {
            using (_service.MessageContext())
            {
                // If the text was not empty, this setter already runs TryFindInDescriptions, which
                // clears the filters; the steps below clear them again on the current layout and
                // reassign it.
                FindInDescriptions = string.Empty;

                var layout = _service.CurrentGridLayout;
                layout.FiltriAggiuntivi.Clear();
                _service.CurrentGridLayout = layout;
            }
        }

        #endregion

        #region Output data

        protected internal override string TakeDataForCallerProgram()
        {
            return _identifierToReturn ?? string.Empty;
        }

        #endregion

        #region Data serialization

        private static void PublishQueryProvider(string contextName, IEnhQueryProvider queryProvider, string providerName, int idGruppo)
        {
            if (queryProvider == null)
            {
                throw new ArgumentNullException("queryProvider");
            }
            if (contextName == null)
            {
                throw new ArgumentNullException("contextName");
            }
            if (string.IsNullOrEmpty(providerName))
            {
                throw new ArgumentNullException("providerName");
            }

            // When the target name differs, the provider object itself is renamed before
            // serializing, so both the JSON and the in-memory provider carry the new name
            // afterwards.
            string internalProviderName = queryProvider.Name;
            if (!string.Equals(internalProviderName, providerName))
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Saving a copy of QueryProvider '{0}' with a different name '{1}'", internalProviderName, providerName);
                }
                queryProvider.Name = providerName;
            }

            string serializedData = Utils.ToJSON(queryProvider, true);
            var newCsd = new ComponentSettingsItemDescriptor();
            newCsd.ComponentName = typeof(BRIRENEXEnhQuery).Name;
            newCsd.ContextName = contextName;
            newCsd.ItemName = providerName;
            newCsd.SerializedData = serializedData;
            IComponentSettingsItemDescriptor csd = newCsd;

            IFullDescriptorProvider descriptorProvider = LightDescriptorProvider.Instance;
            // Only a positive id marks the entry as belonging to a group; the 0 passed by Save and
            // SaveAs leaves IdGruppo unset.
            if (idGruppo > 0)
            {
                csd.IdGruppo = idGruppo;
            }
            descriptorProvider.PublishComponentSettings(csd, false);
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Serialized 'QueryProvider' settings published: '{0}'", csd);
            }
        }

        private static bool DeleteQueryProvider(string contextName, string providerName)
        {
            if (contextName == null)
            {
                throw new ArgumentNullException("contextName");
            }
            if (string.IsNullOrEmpty(providerName))
            {
                throw new ArgumentNullException("providerName");
            }

            // Gets the existing layout
            ComponentSettingsSearchDescriptor css = new ComponentSettingsSearchDescriptor();
            css.ComponentName = typeof(BRIRENEXEnhQuery).Name;
            css.ContextName = contextName;
            IComponentSettingsSearchDescriptor csd = css;
            IFullDescriptorProvider descriptorProvider = LightDescriptorProvider.Instance;
            // Looks up the entry by component, context and name. A missing entry is logged and
            // reported as false instead of throwing.
            var descr = descriptorProvider.GetComponentSettings(csd, providerName);
            if (descr == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Expected serialized 'QueryProvider' not found: '{0}'", providerName);
                }
                return false;
            }

            descriptorProvider.DeleteComponentSettings(descr);
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("Serialized 'QueryProvider' settings deleted: '{0}'", descr);
            }
            return true;
        }

        #endregion

        #region Disposing

        /// <summary>
        /// The provider is disposed here, and the field is cleared so that a second call does not
        /// dispose it again.
        /// </summary>
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();
            if (_queryProvider != null)
            {
                _queryProvider.Dispose();
            }
            _queryProvider = null;
        }

        #endregion
    }
}
