/*
 * Implements a dialog for browsing a server path tree and picking or naming a folder or file. The
 * caller passes its settings as string arguments, and Setup reads them from CallerInfo into
 * private properties. Setup then builds three docked frames: navigation and search at the top, the
 * file grid and name fields in the middle, and action buttons at the bottom. Each control is wired
 * through Binder to a member of BRIRENEXEditPathServerDialogViewModel, looked up by name. Init
 * creates that view model and Binder, which Setup uses. Activate passes the parsed settings to the
 * view model, so it relies on Setup having filled them first.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Layouts;
using System.Windows;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Models.Editor;
using System.Reflection;

namespace SolraDex.AlyCE.UI.Components {
    public class BRIRENEXEditPathServerDialog : BaseForm {

        /// <summary>
        /// Keys that InitParameters looks up in CallerInfo.Args, and callers must supply each one.
        /// The key for the open-dialog flag is the text "IsOpenDialog", without the "Param" suffix,
        /// so callers should use these constants rather than retyping the strings.
        /// </summary>
        internal const string IsFolderParam = "IsFolderParam";
        internal const string InitialPathParam = "InitialPathParam";
        internal const string FileNameParam = "FileNameParam";
        internal const string IsOpenDialogParam = "IsOpenDialog";
        internal const string FiltersParam = "FiltersParam";
        internal const string ParentPathParam = "ParentPathParam";

        #region registry functions
        /// <summary>
        /// Resolves a lambda such as o =&gt; o.CurrentPath to its PropertyInfo. Only the Name is
        /// used, so bindings name view-model members through checked expressions instead of string
        /// literals.
        /// </summary>
        private static PropertyInfo ToProperty(Expression<Func<BRIRENEXEditPathServerDialogViewModel, object>> expr) {
            return ReflectionHelper.PropertyInfo(expr);
        }
        
        /// <summary>
        /// Resolves a lambda such as o =&gt; o.GoBack() to its MethodInfo. Its Name supplies the
        /// command and can-execute method names for button and grid bindings.
        /// </summary>
        private static MethodInfo ToMethod(Expression<Action<BRIRENEXEditPathServerDialogViewModel>> expr) {
            return ReflectionHelper.MethodInfo(expr);
        }
        #endregion

        #region constructors
        public BRIRENEXEditPathServerDialog() {
			ToolbarEnabled = false;
		}
        #endregion

        #region form members
        /// <summary>
        /// Reading either name throws NotSupportedException.
        /// </summary>
        protected override string ComponentName {
            get { throw new NotSupportedException(); }
        }

        protected override string FormName {
            get { throw new NotSupportedException(); }
        }

        protected internal override void Init(IComponentHost host) {
            base.Init(host);

            // The view model and binder are created only after the base Init has run.
            this.InternalInit();
        }

        private void InternalInit() {
            // The view model receives this form, so both refer to each other.
            var model = new BRIRENEXEditPathServerDialogViewModel(this);

            // Binder and DataContext hold the same model instance, so bound controls and the cast
            // in InternalActivate work on one shared state.
            Binder = new ModelBinder(model);
            DataContext = model;

        }

        public override void Activate() {
            base.Activate();

            this.InternalActivate();
        }

        /// <summary>
        /// The cast fails if DataContext has been replaced by anything other than this dialog's
        /// view model. The six values are passed positionally, in the order Initialize declares. If
        /// Setup has not run, the bools are false and the strings are null.
        /// </summary>
        private void InternalActivate() {
            ((BRIRENEXEditPathServerDialogViewModel)DataContext).Initialize(IsFolder, IsOpenDialog,
                InitialPath, FileName, Filters, ParentPath);
        }

        #endregion

        #region inner fields
        /// <summary>
        /// Filled only by InitParameters, and read afterwards by the layout methods and by
        /// Activate.
        /// </summary>
        private bool IsFolder { get; set; }
        private string InitialPath { get; set; }
        private string FileName { get; set; }
        private bool IsOpenDialog { get; set; }
        private string Filters { get; set; }
        private string ParentPath { get; set; }
        #endregion

        /// <summary>
        /// Applied in Setup as the starting size. Resizable lets the user change it afterwards.
        /// </summary>
        private static readonly Size DefaultSize = new Size(800d, 600d);

        #region layout functions
        public override void Setup() {
            // Must come first, because the caption, grid columns, name label, button caption and
            // enabled state below all depend on IsFolder and IsOpenDialog.
            this.InitParameters();

            this.LayoutManager = new DockLayoutManager();
            (this.LayoutInfo as ILayoutInfoSet).Size = DefaultSize;

            this.Resizable = true;

            IMessageComposer messages = FrameworkServices.MessageComposer;

            // The caption message code is chosen by folder mode versus file mode.
            if (this.IsFolder) {
                this.Caption = messages.GetDescriptionFromCode((long)69020);
            } else {
                this.Caption = messages.GetDescriptionFromCode((long)51750);
            }

            // Docked frames: the top and bottom bars are 30 high, and the middle frame fills
            // whatever remains.
            BRIRENEXFrame topFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Top, 30),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            this.AddControl(topFrame);
            this.HandleTopFrame(topFrame);

            BRIRENEXFrame midFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            this.AddControl(midFrame);
            this.HandleMidFrame(midFrame);

            BRIRENEXFrame bottomFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 30),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            this.AddControl(bottomFrame);
            this.HandleBottomFrame(bottomFrame);
            
        }

        private void InitParameters() {
            // An empty argument set is rejected the same way as a null one.
            if (this.CallerInfo == null || this.CallerInfo.Args == null || !this.CallerInfo.Args.Any()) {
                throw new ArgumentNullException("Expected not null args from CallerInfo");
            }

            var argIsFolder = this.CallerInfo.Args[IsFolderParam];

            bool isFolder;
            // bool.TryParse ignores case and surrounding whitespace, so "True" and " false "
            // parse. "1", "yes" and null fail and throw here.
            if (!bool.TryParse(argIsFolder, out isFolder)) {
                throw new InvalidOperationException(string.Format("Failed to parse IsFolder parameter '{0}'", argIsFolder));
            }
            this.IsFolder = isFolder;

            // The path and file name are taken as given, with no check for null or empty.
            this.InitialPath = this.CallerInfo.Args[InitialPathParam];
            this.FileName = this.CallerInfo.Args[FileNameParam];

            var argIsOpenDialog = this.CallerInfo.Args[IsOpenDialogParam];
            bool isOpenDialog;
            // Same parse rules as the IsFolder flag. A bad value stops Setup before any control is
            // built.
            if (!bool.TryParse(argIsOpenDialog, out isOpenDialog)) {
                throw new InvalidOperationException(string.Format("Failer to parse IsOpenDialog parameter '{0}'", argIsOpenDialog));
            }
            this.IsOpenDialog = isOpenDialog;

            // Filters and ParentPath are stored without checks and are only forwarded to the view
            // model on activation.
            this.Filters = this.CallerInfo.Args[FiltersParam];
            this.ParentPath = this.CallerInfo.Args[ParentPathParam];
        }

        /// <summary>
        /// Builds the navigation bar: a 25-wide back button on the left, a 280-wide search area on
        /// the right, and the path box filling the space between them.
        /// </summary>
        private void HandleTopFrame(BRIRENEXFrame top) {
            //backward
            BRIRENEXButton backwardButton = new BRIRENEXButton
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 25),
                Style = BRIRENEXButton.ButtonStyle.Default,
                Image = "left"
            };
            top.AddControl(backwardButton);
            // The second method name is the can-execute check, so the back button is enabled only
            // while CanGoBack allows it.
            this.Binder.Add(
                backwardButton,
                new CommandPropertyBindingConfig(ToMethod(o => o.GoBack()).Name,
                                                 ToMethod(o => o.CanGoBack()).Name)
                );

            //backward textbox
            BRIRENEXTextValue textBox = new BRIRENEXTextValue
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill){ Margin = new Thickness(2)}
            };
            top.AddControl(textBox);
            // Two-way binding means a typed path updates CurrentPath, and navigation in the model
            // shows up in the box.
            this.Binder.Add(
                textBox,
                new ValuePropertyBindingConfig(ToProperty(o => o.CurrentPath).Name, BindingMode.TwoWay)
                );

            //search frame
            BRIRENEXFrame searchFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Right, 280),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            top.AddControl(searchFrame);

            IMessageComposer messages = FrameworkServices.MessageComposer;
            
            //search label
            BRIRENEXLabel searchLabel = new BRIRENEXLabel {
                Caption = messages.GetDescriptionFromCode((long)10653),
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 80) { Margin = new Thickness(5) }
            };
            searchFrame.AddControl(searchLabel);

            //search textbox
            BRIRENEXTextValue searchText = new BRIRENEXTextValue
            {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill) { Margin = new Thickness(2) }
            };
            searchFrame.AddControl(searchText);
            // Two-way binding to SearchText. Any filtering happens in the view model.
            this.Binder.Add(
                searchText,
                new ValuePropertyBindingConfig(ToProperty(o => o.SearchText).Name, BindingMode.TwoWay)
                );
        }

        /// <summary>
        /// Builds the grid that fills the middle area and a 50-high strip below it. The strip holds
        /// a name row that fills it and a 25-high extension row docked at its bottom.
        /// </summary>
        private void HandleMidFrame(BRIRENEXFrame frame) {
            //grid
            BRIRENEXGrid grid = new BRIRENEXGrid("File System", false) {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill)
            };
            frame.AddControl(grid);

            // Columns are defined before the data binding is attached.
            this.HandleGridColumns(grid);
            
            // The grid has three bindings: the row data, the focused row pushed to
            // FolderFileSelected, and Navigate as its command. Navigate has no can-execute check.
            this.Binder.Add(
                grid,
                new GridDataPropertyBindingConfig(ToProperty(o => o.FileSystemData).Name, BindingMode.TwoWay)
                );

            this.Binder.Add(
                grid,
                new GridRowFocusedPropertyBindingConfig(ToProperty(o => o.FolderFileSelected).Name)
                );

            this.Binder.Add(
                grid,
                new CommandPropertyBindingConfig(ToMethod(o => o.Navigate()).Name)
                );
            
            //create filename/extension box
            BRIRENEXFrame createFilenameFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 50),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            frame.AddControl(createFilenameFrame);

            BRIRENEXFrame filenameFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            createFilenameFrame.AddControl(filenameFrame);

            IMessageComposer messages = FrameworkServices.MessageComposer;

            string labelString;

            // The label's message code is chosen by folder mode versus file mode.
            if (this.IsFolder) {
                labelString = messages.GetDescriptionFromCode((long)39463);
            } else {
                labelString = messages.GetDescriptionFromCode((long)39512);
            }

            //create filename/extension label
            BRIRENEXLabel createFilenameLabel = new BRIRENEXLabel {
                Caption = labelString,
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 80) { Margin = new Thickness(5) }
            };
            filenameFrame.AddControl(createFilenameLabel);

            //folder/filename textbox
            BRIRENEXTextValue createFilenameText = new BRIRENEXTextValue{
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill){ Margin = new Thickness(2)},
                Enabled = !this.IsOpenDialog
            };
            filenameFrame.AddControl(createFilenameText);
            this.Binder.Add(
                createFilenameText,
                new ValuePropertyBindingConfig(ToProperty(o => o.FolderFileName).Name, BindingMode.TwoWay)
                );

            BRIRENEXFrame extensionFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Bottom, 25),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            createFilenameFrame.AddControl(extensionFrame);
            
            //extension label
            BRIRENEXLabel extensionLabel = new BRIRENEXLabel {
                Caption = messages.GetDescriptionFromCode((long)26140),
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 80) { Margin = new Thickness(5) }
            };
            extensionFrame.AddControl(extensionLabel);

            //extension textbox
            BRIRENEXTextValue extensionText = new BRIRENEXTextValue {
                LayoutInfo = new DockLayoutInfo(DockStyle.Fill) { Margin = new Thickness(2) },
                Enabled = false
            };
            extensionFrame.AddControl(extensionText);
            this.Binder.Add(
                extensionText,
                new ValuePropertyBindingConfig(ToProperty(o => o.ExtensionFileName).Name, BindingMode.OneWay)
                );

        }

        /// <summary>
        /// Builds the grid columns. Folder mode gets only the image and name columns. File mode
        /// adds last edit, size and a hidden folder-flag column.
        /// </summary>
        private void HandleGridColumns(BRIRENEXGrid grid) {
            // The image column turns a cell value of "0" or "1" into one of the two named images.
            // Other values have no entry in the map.
            BaseColumn imageColumn = new BaseColumn(String.Empty, "ImageColName", BRIRENEXGrid.ColumnType.Image, false) {
                Width = 25,
                ImageList = new Dictionary<string, string>() { { "0", "folder_aperta" }, { "1", "documento" } }
            };
            grid.Columns.Add(imageColumn);

            IMessageComposer messages = FrameworkServices.MessageComposer;

            BaseColumn nameColumn = new BaseColumn(messages.GetDescriptionFromCode((long)39442), "NameColName", BRIRENEXGrid.ColumnType.Text, false) {
                Width = 350
            };
            grid.Columns.Add(nameColumn);

            // Folder mode stops here, so its grid has two columns while file mode has five.
            if (this.IsFolder) {
                return;
            }
            
            BaseColumn lastEditColumn = new BaseColumn(messages.GetDescriptionFromCode((long)59025), "LastEditColName", BRIRENEXGrid.ColumnType.Date, false) {
                Width = 150
            };
            grid.Columns.Add(lastEditColumn);

            BaseColumn sizeColumn = new BaseColumn(messages.GetDescriptionFromCode((long)22720), "SizeColName", BRIRENEXGrid.ColumnType.Text, false) {
                Width = 100
            };
            grid.Columns.Add(sizeColumn);

            //Is Folder
            BaseColumn isFolderColumn = new BaseColumn(String.Empty, "IsFolderColName", BRIRENEXGrid.ColumnType.Number, false) {
                Visible = false
            };
            // This numeric column stays hidden, so each row carries the value without showing it.
            grid.Columns.Add(isFolderColumn);

        }

        /// <summary>
        /// Puts a 200-wide button area on the right of the bottom bar. Its two 95-wide buttons take
        /// 190 of that width before margins.
        /// </summary>
        private void HandleBottomFrame(BRIRENEXFrame frame) {
            BRIRENEXFrame buttonsFrame = new BRIRENEXFrame {
                LayoutInfo = new DockLayoutInfo(DockStyle.Right, 200),
                LayoutManager = new DockLayoutManager(),
                HasBorder = false
            };
            frame.AddControl(buttonsFrame);

            IMessageComposer messages = FrameworkServices.MessageComposer;

            // The caption code depends on IsOpenDialog. In both modes the button runs Export, and
            // CanExport controls whether it is enabled.
            BRIRENEXButton exportButton = new BRIRENEXButton {
                Caption = messages.GetDescriptionFromCode(this.IsOpenDialog ? (long)7039 : (long)50262),
                LayoutInfo = new DockLayoutInfo(DockStyle.Right, 95) { Margin = new Thickness(2) }
            };
            buttonsFrame.AddControl(exportButton);
            this.Binder.Add(
                exportButton,
                new CommandPropertyBindingConfig(ToMethod(o => o.Export()).Name, ToMethod(o => o.CanExport()).Name)
                );

            BRIRENEXButton cancelButton = new BRIRENEXButton {
                Caption = messages.GetDescriptionFromCode((long)6770),
                LayoutInfo = new DockLayoutInfo(DockStyle.Left, 95) { Margin = new Thickness(2) }
            };
            buttonsFrame.AddControl(cancelButton);
            // Cancel has no can-execute method, so the binding does not tie this button's enabled
            // state to a view-model check.
            this.Binder.Add(
                cancelButton,
                new CommandPropertyBindingConfig(ToMethod(o => o.Cancel()).Name)
                );
        }

        #endregion

    }
}
