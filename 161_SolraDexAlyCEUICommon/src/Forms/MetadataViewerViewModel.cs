/*
 * Backs a metadata viewer. It lazily builds a tree whose root rows are the component groups from
 * the framework descriptor provider, and it tracks which tree row has focus. When that row
 * changes, the row's content is sent into one of eight typed "selected" properties that the detail
 * panels bind to. Setting TreeRowFocused first raises notifications for the row and for all eight
 * Is...Selected flags. HandleSetPanel then assigns the matching typed property, which raises its
 * own notification, all inside the same MessageContext scope. Separately, the view model exposes
 * cached lists of enum values, each value paired with its name, for lookup columns.
 */
using SolraDex.AlyCE.UI.Common.Forms.MetadataViewer;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using Components.Controls.Grid;
    using Components.Controls.Grid.Data;
    using static SolraDex.AlyCE.UI.Common.Components.Controls.BRIRENEXGrid;
    using Models;
    using MetadataViewer;
    using MetaData.Descriptors;
    using MetaData.DescriptorsProvider;
    using Services;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Enums;
    using ViewModels;
    using SolraDex.AlyCE.Services;

    using DomainModel;

    /// <summary>
    /// The Is...Selected flags are recomputed from the focused row on every read, while the
    /// ...Selected properties keep the last content of their kind.
    /// </summary>
    internal class MetadataViewerViewModel : BaseViewModel
    {
        #region Fields

        #region Grids

        /// <summary>
        /// Null until TreeData is first read; CreateTreeData then fills it and later reads reuse
        /// it.
        /// </summary>
        private IData _treeData;

        #endregion

        #region RowFocused

        /// <summary>
        /// The only state the eight Is...Selected getters read.
        /// </summary>
        private IRow _treeRowFocused;

        #endregion

        #region TreeViewSelected

        /// <summary>
        /// Each field is replaced only when a row of its own kind gains focus, so it keeps its
        /// previous value while rows of other kinds are focused.
        /// </summary>
        private GroupTreeViewContent _groupSelected;
        private ComponentTreeViewContent _componentSelected;
        private BizTreeViewContent _bizSelected;
        private FormLayoutTreeViewContent _formLayoutSelected;
        private EntityTreeViewContent _entitySelected;
        private EntityPropertyTreeViewContent _entityPropertySelected;
        private EntityInternalRelationTreeViewContent _entityInternalRelationSelected;
        private EntityExternalRelationTreeViewContent _entityExternalRelationSelected;

        #endregion

        #region Distinct Values

        /// <summary>
        /// Each list is built from its enum on first read of the matching property and reused
        /// afterwards.
        /// </summary>
        private RangeValuesList _embeddedBizTypesList;
        private RangeValuesList _viewModelTypesList;
        private RangeValuesList _embeddedEntityTypesList;
        private RangeValuesList _hierarchyTypesList;
        private RangeValuesList _geTypesList;
        private RangeValuesList _compareToZerosList;
        private RangeValuesList _stringCaseTypesList;
        private RangeValuesList _allowedCharsList;
        private RangeValuesList _trimTypesList;
        private RangeValuesList _fieldStoreTypesList;
        private RangeValuesList _modifiersList;

        #endregion

        #endregion

        #region Constructors

        public MetadataViewerViewModel(Services.IUIService uiService)
            : base(uiService)
        {
        }

        #endregion

        #region Public Properties

        #region Grids

        #region TreeView

        /// <summary>
        /// Assigning null makes the next read rebuild the tree from the descriptor provider; the
        /// setter raises no change notification.
        /// </summary>
        public IData TreeData
        {
            get
            {
                return _treeData ??
                       (_treeData = CreateTreeData());
            }
            set
            {
                _treeData = value;
            }
        }

        #endregion

        #endregion

        #region RowFocused

        #region TreeView

        public IRow TreeRowFocused
        {
            get
            {
                return _treeRowFocused;
            }

            set
            {
                // Equals(object, object) treats two nulls as equal and otherwise defers to the
                // row's own Equals, so refocusing the same row does nothing.
                if (Equals(_treeRowFocused, value))
                {
                    return;
                }

                // The field assignment, every notification below and any notification raised by
                // the typed setters in HandleSetPanel all happen inside this one scope.
                using (MessageContext())
                {
                    _treeRowFocused = value;
                    NotifyPropertyChanged("TreeRowFocused", false);

                    // The flags read _treeRowFocused, so they are raised after the field is
                    // updated; bindings re-read them and see the kind of the new row.
                    NotifyPropertyChanged("IsGroupSelected", false);
                    NotifyPropertyChanged("IsComponentSelected", false);
                    NotifyPropertyChanged("IsBizSelected", false);
                    NotifyPropertyChanged("IsFormLayoutSelected", false);
                    NotifyPropertyChanged("IsEntitySelected", false);
                    NotifyPropertyChanged("IsEntityPropertySelected", false);
                    NotifyPropertyChanged("IsEntityInternalRelationSelected", false);
                    NotifyPropertyChanged("IsEntityExternalRelationSelected", false);

                    // Must run after _treeRowFocused is assigned, because HandleSetPanel reads it
                    // through TreeRowFocused.
                    HandleSetPanel();
                }
            }
        }

        /// <summary>
        /// Matches the focused row's content against the eight content types in a fixed order and
        /// stops at the first match. A null row, or content of any other type, leaves every typed
        /// selection unchanged.
        /// </summary>
        private void HandleSetPanel()
        {
            if (TreeRowFocused == null)
            {
                return;
            }

            // Fetched once and reused for each type test below.
            var treeViewContent = TreeRowFocused.GetContent();

            GroupTreeViewContent groupSelected = treeViewContent as GroupTreeViewContent;

            if (groupSelected != null)
            {
                // Goes through the property so the GroupSelected notification is raised; if the
                // same object is already selected, the setter returns without notifying.
                GroupSelected = groupSelected;
                return;
            }

            ComponentTreeViewContent componentSelected = treeViewContent as ComponentTreeViewContent;

            if (componentSelected != null)
            {
                ComponentSelected = componentSelected;
                return;
            }

            BizTreeViewContent bizSelected = treeViewContent as BizTreeViewContent;

            if (bizSelected != null)
            {
                BizSelected = bizSelected;
                return;
            }


            FormLayoutTreeViewContent formLayoutSelected = treeViewContent as FormLayoutTreeViewContent;

            if (formLayoutSelected != null)
            {
                FormLayoutSelected = formLayoutSelected;
                return;
            }


            EntityTreeViewContent entitySelected = treeViewContent as EntityTreeViewContent;

            if (entitySelected != null)
            {
                EntitySelected = entitySelected;
                return;
            }

            EntityPropertyTreeViewContent entityPropertySelected = treeViewContent as EntityPropertyTreeViewContent;

            if (entityPropertySelected != null)
            {
                EntityPropertySelected = entityPropertySelected;
                return;
            }

            EntityInternalRelationTreeViewContent entityInternalRelationSelected =
                treeViewContent as EntityInternalRelationTreeViewContent;

            if (entityInternalRelationSelected != null)
            {
                EntityInternalRelationSelected = entityInternalRelationSelected;
                return;
            }

            EntityExternalRelationTreeViewContent entityExternalRelationSelected =
                treeViewContent as EntityExternalRelationTreeViewContent;

            if (entityExternalRelationSelected != null)
            {
                EntityExternalRelationSelected = entityExternalRelationSelected;
                return;
            }
        }

        #endregion

        #endregion

        #region TreeViewSelected

        #region Group

        /// <summary>
        /// False when no row is focused. Otherwise the flag calls GetContent on each read and tests
        /// its type.
        /// </summary>
        public bool IsGroupSelected
        {
            get
            {
                return _treeRowFocused != null &&_treeRowFocused.GetContent() is GroupTreeViewContent;
            }
        }

        /// <summary>
        /// Content of the group row last focused; it stays set after focus moves to a row of
        /// another kind.
        /// </summary>
        public GroupTreeViewContent GroupSelected
        {
            get
            {
                return _groupSelected;
            }

            set
            {
                if (Equals(_groupSelected, value))
                {
                    return;
                }

                // The field is updated before the notification, so handlers that read
                // GroupSelected get the new value.
                _groupSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("GroupSelected", false);
                }
            }
        }

        #endregion

        #region Component

        /// <summary>
        /// Set only by HandleSetPanel when a component row gains focus; it follows the same
        /// assign-then-notify pattern as GroupSelected.
        /// </summary>
        public ComponentTreeViewContent ComponentSelected
        {
            get
            {
                return _componentSelected;
            }

            set
            {
                if (Equals(_componentSelected, value))
                {
                    return;
                }

                _componentSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("ComponentSelected", false);
                }
            }
        }

        /// <summary>
        /// Same test as IsGroupSelected, against ComponentTreeViewContent.
        /// </summary>
        public bool IsComponentSelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is ComponentTreeViewContent;
            }
        }

        #endregion

        #region Biz

        /// <summary>
        /// Last focused biz content; it is replaced only when another biz row gains focus.
        /// </summary>
        public BizTreeViewContent BizSelected
        {
            get
            {
                return _bizSelected;
            }

            set
            {
                if (Equals(_bizSelected, value))
                {
                    return;
                }

                _bizSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("BizSelected", false);
                }
            }
        }

        public bool IsBizSelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is BizTreeViewContent;
            }
        }

        #endregion

        #region FormLayout

        /// <summary>
        /// Last focused form layout content, assigned by HandleSetPanel.
        /// </summary>
        public FormLayoutTreeViewContent FormLayoutSelected
        {
            get
            {
                return _formLayoutSelected;
            }

            set
            {
                if (Equals(_formLayoutSelected, value))
                {
                    return;
                }

                _formLayoutSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("FormLayoutSelected", false);
                }
            }
        }

        public bool IsFormLayoutSelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is FormLayoutTreeViewContent;
            }
        }

        #endregion

        #region Entity

        /// <summary>
        /// Last focused entity content; when an entity's property or relation row is focused, this
        /// value is left as it was.
        /// </summary>
        public EntityTreeViewContent EntitySelected
        {
            get
            {
                return _entitySelected;
            }

            set
            {
                if (Equals(_entitySelected, value))
                {
                    return;
                }

                _entitySelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("EntitySelected", false);
                }
            }
        }

        public bool IsEntitySelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is EntityTreeViewContent;
            }
        }

        #endregion

        #region EntityProperty

        /// <summary>
        /// Last focused entity property content.
        /// </summary>
        public EntityPropertyTreeViewContent EntityPropertySelected
        {
            get
            {
                return _entityPropertySelected;
            }

            set
            {
                if (Equals(_entityPropertySelected, value))
                {
                    return;
                }

                _entityPropertySelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("EntityPropertySelected", false);
                }
            }
        }

        public bool IsEntityPropertySelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is EntityPropertyTreeViewContent;
            }
        }

        #endregion

        #region EntityInternalRelation

        /// <summary>
        /// Last focused internal relation content.
        /// </summary>
        public EntityInternalRelationTreeViewContent EntityInternalRelationSelected
        {
            get
            {
                return _entityInternalRelationSelected;
            }

            set
            {
                if (Equals(_entityInternalRelationSelected, value))
                {
                    return;
                }

                _entityInternalRelationSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("EntityInternalRelationSelected", false);
                }
            }
        }

        public bool IsEntityInternalRelationSelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is EntityInternalRelationTreeViewContent;
            }
        }

        #endregion

        #region EntityExternalRelation

        /// <summary>
        /// Last focused external relation content; this is the final type HandleSetPanel tests.
        /// </summary>
        public EntityExternalRelationTreeViewContent EntityExternalRelationSelected
        {
            get
            {
                return _entityExternalRelationSelected;
            }

            set
            {
                if (Equals(_entityExternalRelationSelected, value))
                {
                    return;
                }

                _entityExternalRelationSelected = value;

                using (MessageContext())
                {
                    NotifyPropertyChanged("EntityExternalRelationSelected", false);
                }
            }
        }

        public bool IsEntityExternalRelationSelected
        {
            get
            {
                return _treeRowFocused != null && _treeRowFocused.GetContent() is EntityExternalRelationTreeViewContent;
            }
        }

        #endregion

        #endregion

        #endregion

        #region Methods

        /// <summary>
        /// Builds only the root level: one GroupTreeViewContent per group name, each wrapping that
        /// group's descriptor. The tree is then marked for dynamic data loading.
        /// </summary>
        private IData CreateTreeData()
        {
            IDescriptorProvider descriptorProvider = FrameworkServices.DescriptorProvider;

            // Cast is needed so ToList yields a List<ITreeViewContent> rather than a
            // List<GroupTreeViewContent>, because List<T> is not covariant.
            return
                new DataTreeView(
                    descriptorProvider.GetGroupList()
                        .Select(x => new GroupTreeViewContent(descriptorProvider.GetComponentGroupDescriptor(x)))
                        .Cast<ITreeViewContent>()
                        .ToList())
                {
                    GridDataLoad = DataLoad.Dynamic
                };
        }

        #endregion

        #region Dinstict Values List

        /// <summary>
        /// No setter. Every read after the first returns the same cached instance.
        /// </summary>
        public RangeValuesList EmbeddedBizTypesList
        {
            get
            {
                return _embeddedBizTypesList ??
                       (_embeddedBizTypesList = EnumToRangeValuesList<EmbeddedBizTypeEnum>());
            }
        }

        public RangeValuesList ViewModelTypesList
        {
            get
            {
                return _viewModelTypesList ??
                       (_viewModelTypesList = EnumToRangeValuesList<ViewModelEnum>());
            }
        }

        public RangeValuesList EmbeddedEntityTypesList
        {
            get
            {
                return _embeddedEntityTypesList ??
                       (_embeddedEntityTypesList = EnumToRangeValuesList<EmbeddedEntityTypeEnum>());
            }
        }

        public RangeValuesList HierarchyTypesList
        {
            get
            {
                return _hierarchyTypesList ??
                       (_hierarchyTypesList = EnumToRangeValuesList<HierarchyType>());
            }
        }

        /// <summary>
        /// Built from FormatTypeEnum, whatever the property name suggests.
        /// </summary>
        public RangeValuesList GETypesList
        {
            get
            {
                return _geTypesList ??
                       (_geTypesList = EnumToRangeValuesList<FormatTypeEnum>());
            }
        }

        public RangeValuesList CompareToZerosList
        {
            get
            {
                return _compareToZerosList ??
                       (_compareToZerosList = EnumToRangeValuesList<CompareToZeroEnum>());
            }
        }

        public RangeValuesList StringCaseTypesList
        {
            get
            {
                return _stringCaseTypesList ??
                       (_stringCaseTypesList = EnumToRangeValuesList<StringCaseTypeEnum>());
            }
        }

        public RangeValuesList AllowedCharsList
        {
            get
            {
                return _allowedCharsList ??
                       (_allowedCharsList = EnumToRangeValuesList<AllowedChars>());
            }
        }

        public RangeValuesList TrimTypesList
        {
            get
            {
                return _trimTypesList ??
                       (_trimTypesList = EnumToRangeValuesList<TrimTypes>());
            }
        }

        public RangeValuesList FieldStoreTypesList
        {
            get
            {
                return _fieldStoreTypesList ??
                       (_fieldStoreTypesList = EnumToRangeValuesList<FieldStoreType>());
            }
        }

        public RangeValuesList ModifiersList
        {
            get
            {
                return _modifiersList ??
                       (_modifiersList = EnumToRangeValuesList<Modifier>());
            }
        }

        /// <summary>
        /// Turns each value of enum T into an item whose Value is the underlying integer as a
        /// decimal string and whose Description is the value's name. For example, a member named
        /// Upper with value 2 gives Value "2" and Description "Upper". Items follow Enum.GetValues
        /// order, which is sorted by value. Convert.ToInt32 throws OverflowException for a member
        /// whose value does not fit in an int.
        /// </summary>
        private static RangeValuesList EnumToRangeValuesList<T>()
            where T : struct, IConvertible
        {
            // The struct, IConvertible constraint also admits types such as int or double, so
            // non-enum types are rejected here at run time.
            if (!typeof(T).IsEnum)
            {
                throw new ArgumentException("T must be an enumerated type");
            }

            // The cast is valid because Enum.GetValues returns an array whose element type is T
            // itself.
            return new RangeValuesList(((T[])Enum.GetValues(typeof(T))).Select(x => new Protocol.RangeValueItem
            {
                Value = Convert.ToString(Convert.ToInt32(x)),
                Description = x.ToString()
            }));
        }

        #endregion
    }
}
