/*
 * Builds a grid control from its title, editability and column auto-mapping. If an entity
 * descriptor is given, it then sets up the columns from that entity using the include and exclude
 * lists. It also maps grid data and focused-row bindings to grid-specific binding configs, and it
 * stores a context menu descriptor without applying it.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSGridDescriptor : ControlDescriptor, IWithContextMenuDescriptor
    {
        private TMSContextMenuDescriptor _menu;

        public string Title { get; set; }

        public bool Editable { get; set; }

        public IEntityDescriptor Descriptor { get; set; }

        public List<string> IncludedColumns { get; set; }

        public List<string> ExcludedColumns { get; set; }

        public TMSGrid.ColsAutoMapping ColsAutoMapping { get; set; }

        public TMSGridDescriptor(string name) : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            // Init runs before the columns are set up, and its result is cast back to TMSGrid, so
            // Init must return a TMSGrid here.
            var ctrl = (TMSGrid) Init(new TMSGrid(Title, Editable)
                                        {
                                            ColumnsAutoMapping = ColsAutoMapping
                                        });

            if (Descriptor != null)
            {
                // The excluded list is passed before the included one, and both stay null unless
                // assigned.
                ctrl.SetEntityByPropertyName(Descriptor,
                    ExcludedColumns,
                    IncludedColumns,
                    null);
            }

            return ctrl;
        }

        public override BaseBindingConfig CreateBindingConfig(
            BasePropertyBindingConfigDescriptor binding)
        {
            if (binding is GridDataPropertyBindingConfigDescriptor)
            {
                return new GridDataPropertyBindingConfig(binding.BindingProperty);
            }
            if (binding is RowEntityFocusedPropertyBindingConfigDescriptor)
            {
                return new GridRowFocusedPropertyBindingConfig(binding.BindingProperty);
            }
            return base.CreateBindingConfig(binding);
        }

        public TMSContextMenuDescriptor ContextMenu
        {
            get { return _menu; }
            set
            {
                // The menu is stored even though the debug message says the grid does not support
                // a custom menu, and CreateControl never reads it.
                if (Logger.IsDebugEnabled())
                    Logger.Debug("La griglia non supporta il menù custom");
                _menu = value;
            }
        }
    }
}
