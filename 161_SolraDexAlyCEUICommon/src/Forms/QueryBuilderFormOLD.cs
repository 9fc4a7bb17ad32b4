/*
 * Builds a form for composing a query descriptor. Setup checks the caller and the XML lookup info,
 * creates a view model that holds this form, and lays out the controls: lists of available
 * relations and fields, a column of command buttons, a checked list of selected items and a stack
 * of filter rows. It then binds each control to a view-model property or command. After opening,
 * PostOpen asks the view model to add its initial filter rows. Create builds the row for one
 * WhereItems key and Destroy tears it down, and the key-to-box dictionary is the state they share.
 * Setup must run before Create, because Create relies on the DataContext and the stack container
 * that Setup assigns.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    // viene sfruttato il DataContext del form per 'mantenere lo stato' delle informazioni del box di input dell'interfaccia utente
    // per la creazione del QueryDescriptor
    // però il controllo in conseguente stato laidout che viene creato tramite il layoutmanager dei controlli non viene contenuto
    // nella struttura MVVM / Binder. C'è un solo MessageContext dove viene eseguita tutta fase di creazione e binding dei controlli.
    internal class QueryBuilderFormOLD : BaseLookupForm, IQueryBuilderService
    {
        /// <summary>
        /// Height of each filter row in the stack. The row's controls sit at y 15 with height 25,
        /// so they end at y 40 inside the 50 units, under the 12-unit top margin set in Create.
        /// </summary>
        private const int InnerPanelHeight = 50;

        // salvo un dizionario [IQueryBuilderService indexKey -> BoxControl]
        private readonly IDictionary<int, BaseContainerControl> _boxAddedToContainer;
        /// <summary>
        /// The stack frame assigned near the end of Setup's layout. Create appends every filter row
        /// to it, so it stays null until Setup has run.
        /// </summary>
        private TMSFrame _container;

        protected override string ComponentName
        {
            get { return "SolraDex.AlyCE.UI.Common"; }
        }

        protected override string FormName
        {
            get { return "SolraDex.AlyCE.UI.Common.Forms.QueryBuilderForm"; }
        }

        public QueryBuilderFormOLD()
            : base()
        {
            // The map is created in the constructor, so disposal can clear it even when Setup
            // never ran or threw.
            _boxAddedToContainer = new Dictionary<int, BaseContainerControl>();
        }

        public override void Setup()
        {
            // il CallerInfo può provenire da un Lookup esterno che viene utilizzato per comporre il QueryDescriptor
            // per mezzo delle funzionalità di questo form
            if (CallerInfo == null)
            {
                throw new ArgumentException("ExternalCallerInfo should be not null!");
            }

            // Reads the lookup descriptor from the form arguments as XML. A null or empty
            // LookupName stops setup with ArgumentException before any control is built.
            var lookupInfo = TryGetLookupInfoFromArgs<QueryBuilderInfoDTO>(SerializationType.Xml);
            string lookupName = lookupInfo.LookupName;
            if (string.IsNullOrEmpty(lookupName))
            {
                throw new ArgumentException("LookupName null");
            }

            // For a lookup named Orders the caption reads QueryDescriptorBuilder 'Orders'.
            Caption = String.Format("QueryDescriptorBuilder '{0}'", lookupName);
            // The form starts at 800 by 600 and can be resized. The grid manager places the top
            // and bottom panels added below.
            LayoutInfo = new AbsoluteLayoutInfo(new Size(800, 600));
            LayoutManager = new GridLayoutManager();
            Resizable = true;

            // The view model receives this form as well as the lookup info. The same instance is
            // both the binder's source and the DataContext that PostOpen and Create read back by
            // casting.
            var vm = new QueryBuilderFormViewModelOLD(this, lookupInfo);
            Binder = new ModelBinder(vm);
            DataContext = vm;

            // Upper area with two lists, one bound to the available relations and one to the
            // available fields.
            var topPanel = new TMSFrame()
            {
                LayoutInfo = new GridLayoutInfo(0, 0),
                LayoutManager = new GridLayoutManager(),
                Caption = "Relazioni e proprietà disponibili"
            };
            AddControl(topPanel);

            var lstControl = new TMSList()
            {
                LayoutInfo = new GridLayoutInfo(0, 0)
            };
            var attributesListControl = new TMSList()
            {
                LayoutInfo = new GridLayoutInfo(0, 1)
            };

            topPanel.AddControls(new BaseControl[]
            {
                lstControl,
                attributesListControl,
            });

            // Lower area under a dock layout: the button column is docked left at width 40, and
            // the filter area is added after it.
            var bottomPanel = new TMSFrame(false)
            {
                LayoutInfo = new GridLayoutInfo(0, 1),
                LayoutManager = new DockLayoutManager(),
            };
            AddControl(bottomPanel);

            var selectButtonsPanel = new TMSFrame(false)
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 40),
                LayoutManager = new AbsoluteLayoutManager()
            };
            bottomPanel.AddControl(selectButtonsPanel);

            // Button icons are 16 units square at x 5. Select all sits at y 10, add at 30, remove
            // at 50 and deselect all at 70, 20 units apart. The two where buttons sit lower at 250
            // and 280, and export at 400.
            var selectAllAttributesFieldsCmdButton = new TMSButton()
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "redo",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 10), new Size(16, 16))
            };
            var addAttributesFieldsCmdButton = new TMSButton()
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "arrow2_right",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 30), new Size(16, 16))
            };
            var removeAttributesCmdButton = new TMSButton()
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "arrow2_left",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 50), new Size(16, 16))
            };
            var deSelectAllAttributesFieldsCmdButton = new TMSButton()
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "undo",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 70), new Size(16, 16))
            };

            var addNewWherePropertyAndCmdButton = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "segnalino1_rosso",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 250), new Size(16, 16))
            };
            var addNewWherePropertyOrCmdButton = new TMSButton
            {
                Style = TMSButton.ButtonStyle.Image,
                Image = "segnalino0_rosso",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 280), new Size(16, 16))
            };

            var exportCmdButton = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(5, 400), new Size(16, 16)),
                Style = TMSButton.ButtonStyle.Image,
                Image = "ok3",
            };

            selectButtonsPanel.AddControls(new BaseControl[]
            {
                selectAllAttributesFieldsCmdButton,
                deSelectAllAttributesFieldsCmdButton,

                addAttributesFieldsCmdButton,
                removeAttributesCmdButton,

                addNewWherePropertyAndCmdButton,
                addNewWherePropertyOrCmdButton,

                exportCmdButton
            });

            var whereListPanel = new TMSFrame(false)
            {
                LayoutInfo = new DockLayoutInfo(),
                LayoutManager = new GridLayoutManager()
            };
            bottomPanel.AddControl(whereListPanel);

            var selectedAttributesListGroupBox = new TMSFrame()
            {
                Caption = "Elementi selezionati",
                LayoutInfo = new GridLayoutInfo(0, 0),
                LayoutManager = new GridLayoutManager()
            };
            whereListPanel.AddControl(selectedAttributesListGroupBox);

            // Checked list of chosen fields: its items come from SelectedItems and its checked
            // items from VisibleSelectedItems.
            var selectedAttributesListControl = new TMSCheckedList()
            {
                LayoutInfo = new GridLayoutInfo(0, 0)
            };

            selectedAttributesListGroupBox.AddControl(selectedAttributesListControl);

            // aggiungo uno StackPanel per gestire il la visualizzazione in stack delle varie righe dei WhereItems
            var stackFrame = new TMSFrame()
            {
                Caption = "Filtri configurati",
                LayoutInfo = new GridLayoutInfo(1, 0, 2, 1),
                LayoutManager = new StackLayoutManager()
            };
            whereListPanel.AddControl(stackFrame);
            // Kept so Create can add one frame per filter row to this stack.
            _container = stackFrame;

            // Each list is bound twice by view-model property name, once for its items and once
            // for its selected item.
            Binder.Add(lstControl, new RangeValuesPropertyBindingConfig("AvailableRelations"));
            Binder.Add(lstControl, new SelectedItemPropertyBindingConfig("AvailableRelation") { HandleAsValueType = false });

            Binder.Add(attributesListControl, new RangeValuesPropertyBindingConfig("AvailableFields"));
            Binder.Add(attributesListControl, new SelectedItemPropertyBindingConfig("AvailableField") { HandleAsValueType = false });

            Binder.Add(selectedAttributesListControl, new RangeValuesPropertyBindingConfig("SelectedItems"));
            Binder.Add(selectedAttributesListControl, new CheckedItemsPropertyBindingConfig("VisibleSelectedItems"));
            Binder.Add(selectedAttributesListControl, new SelectedItemPropertyBindingConfig("SelectedItem") { HandleAsValueType = false });

            // Select all and deselect all have no can-execute method, unlike the buttons bound
            // below.
            Binder.Add(selectAllAttributesFieldsCmdButton, new CommandPropertyBindingConfig("AddAllAvailableFieldsToSelectedItems"));
            Binder.Add(deSelectAllAttributesFieldsCmdButton, new CommandPropertyBindingConfig("RemoveAllAvailableFieldsFromSelectedItems"));

            Binder.Add(addAttributesFieldsCmdButton, new CommandPropertyBindingConfig(
                commandName: "AddAvailableFieldToSelectedItems",
                canExecuteMethodName: "CanAddAvailableFieldToSelectedItems"));

            Binder.Add(removeAttributesCmdButton, new CommandPropertyBindingConfig(
                commandName: "RemoveAvailableFieldFromSelectedItems",
                canExecuteMethodName: "CanRemoveAvailableFieldFromSelectedItems"));

            // Both where buttons share one can-execute check and differ only in the command, one
            // named with And and the other with Or.
            Binder.Add(addNewWherePropertyAndCmdButton, new CommandPropertyBindingConfig(
                commandName: "AddAvailableFieldToWhereItemsAnd",
                canExecuteMethodName: "CanAddAvailableFieldToWhereItems"));

            Binder.Add(addNewWherePropertyOrCmdButton, new CommandPropertyBindingConfig(
                commandName: "AddAvailableFieldToWhereItemsOr",
                canExecuteMethodName: "CanAddAvailableFieldToWhereItems"));

            Binder.Add(exportCmdButton, new CommandPropertyBindingConfig(
                commandName: "Export",
                canExecuteMethodName: "CanExport"));
        }

        public override void PostOpen()
        {
            // Base opening runs first, so the initial filter rows are added to a form that is
            // already open.
            base.PostOpen();

            ((QueryBuilderFormViewModelOLD)DataContext).AddInitialWhereItems();
        }

        /// <summary>
        /// Creazione del controllo per interfacciarsi con l'editing di un filtro del QueryDescriptor
        /// ed esecuzione del binding al layoutmanager del messagecontext.
        /// </summary>
        /// <param name="key">La chiave di riferimento nella collezione whereItems</param>
        public void Create(int key)
        {
            // The key must be a valid WhereItems key in the view model. The filter's property name
            // is looked up in the current query descriptor to get the node that sets the caption
            // and the value control.
            var vm = (QueryBuilderFormViewModelOLD)DataContext;
            LookupFilter filter = vm.WhereItems[key];          
            
            QueryDescriptor descr = vm.CurrentQueryDescriptor;
            string propertyName = filter.PropertyName;
            QueryDescriptorNode node = descr.GetNode(propertyName);
            
            var frame = new TMSFrame(true)
            {
                LayoutInfo = new StackLayoutInfo(InnerPanelHeight)
                {
                    Margin = new Thickness(2, 12, 2, 2)
                },
                LayoutManager = new AbsoluteLayoutManager(),
                Caption = node.ToString()
            };
            _container.AddControls(new BaseControl[]
            {
                frame
            });

            // Records the row under its key so Destroy can find it. Dictionary.Add throws
            // ArgumentException if that key is already present.
            _boxAddedToContainer.Add(key, frame);

            // il box viene materializzato in un flusso messagecontext
            // vista l'assenza di un framework di databinding.

            var cmbNavigationProperties = new TMSComboBox()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(25, 15), new Size(120, 25))
            };

            // A node with a non-null RangeValueList gets a combo box over those values, even when
            // the list is empty. Otherwise a DateTime field gets a date control and any other
            // field gets a text box.
            bool isListOfValues = node.RangeValueList != null;

            var valueControl = isListOfValues 
                ? new TMSComboBox()
                {
                    RangeValues = new RangeValuesList(node.RangeValueList)
                } as BaseControl
                : (node.FieldType == typeof(DateTime) ? new TMSDate() : new TMSTextValue() as BaseControl);

            // The three row controls share y 15 and height 25, at x 25 for the comparer combo, 170
            // for the value and 315 for the remove button.
            valueControl.LayoutInfo = new AbsoluteLayoutInfo(new Point(170, 15), new Size(120, 25));

            var removeCmdButton = new TMSButton()
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(315, 15), new Size(25, 25)),
                Style = TMSButton.ButtonStyle.Image,
                Image = "elimina",
                // usato dalla CommandPropertyBindingConfig per invocare il metodo RemoveAvailableFieldFromWhereItems(int index)
                // i comandi come Remove non giocano con le proprietà del binder.
                CommandParameter = key
            };

            frame.AddControls(new BaseControl[]
            {
                cmbNavigationProperties,
                valueControl,
                removeCmdButton
            });

            // Materialization runs inside a message context, and the bindings below are added only
            // after it.
            using (MessageContext())
            {
                frame.Materialize();
            }
            
            Binder.Add(cmbNavigationProperties, new RangeValuesPropertyBindingConfig("ComparersList"));
            // Binding paths are indexed by key: key 3 binds this combo to WhereItems[3].Comparer
            // and the value control to WhereItems[3].Value. The comparer choices come from the
            // shared ComparersList.
            Binder.Add(cmbNavigationProperties, new SelectedItemPropertyBindingConfig(string.Format("WhereItems[{0}].Comparer", key)));

            string exp = string.Format("WhereItems[{0}].Value", key);
            
            // A list-of-values row binds the selected combo item. Other rows bind the typed value,
            // converting with ActualFieldType rather than the FieldType that chose the control.
            BaseBindingConfig bindingConfig = isListOfValues
                ? new SelectedItemPropertyBindingConfig(exp) as BaseBindingConfig
                : new ValuePropertyBindingConfig(exp, node.ActualFieldType);

            Binder.Add(valueControl, bindingConfig);

            Binder.Add(removeCmdButton, new CommandPropertyBindingConfig("RemoveAvailableFieldFromWhereItems"));
        }

        /// <summary>
        /// Cancellazione e dematerializzazione del box di input.
        /// </summary>
        /// <param name="key">La chiave di riferimento nella collezione whereItems</param>
        public void Destroy(int key)
        {
            // An unknown key throws, including one already destroyed, so each Create can be
            // matched by one Destroy.
            if (!_boxAddedToContainer.ContainsKey(key))
            {
                throw new ArgumentException(string.Format("key {0} not found", key));
            }

            var box = _boxAddedToContainer[key];
            // The entry is removed before dematerializing, which frees the key for a later Create.
            _boxAddedToContainer.Remove(key);
            box.Dematerialize();
        }

        protected override void DisposeManagedResources()
        {
            // Only the map is cleared here; this method does not dematerialize boxes still in it.
            _boxAddedToContainer.Clear();

            base.DisposeManagedResources();
        }
    }
}
