/*
 * Provides a path editor made of three child controls: a combo box of path types, a text box for
 * the path and a lookup button, all bound through a ModelBinder to a TMSEditPathViewModel that is
 * also the DataContext. Init must run first, because it creates the view model and the Binder that
 * CreateControls and Activate rely on; Activate then lets the view model initialize itself from
 * this control. The control's Value and the view model's Path are kept in step in both directions.
 * A path can also be chosen through a called program started by StartServerDialog, and its reply,
 * received in OnDataFromCalledProgramReceived, becomes the new Value.
 */
namespace SolraDex.AlyCE.UI.Components
{
    #region Using directives

    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Linq;
    using System.Linq.Expressions;
    using System.ComponentModel;
    using System.Windows.Data;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared.IO;
    using SolraDex.AlyCE.UI.Common.Binders;
    using SolraDex.AlyCE.UI.Common.Binders.Configs;
    using SolraDex.AlyCE.UI.Common.Components;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Common.Components.Validations.Attributes;
    using SolraDex.AlyCE.UI.Common.Controllers;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.Layouts;
    using SolraDex.AlyCE.UI.Common.Messages;
    using SolraDex.AlyCE.UI.Common.Models;
    using SolraDex.AlyCE.UI.Common.Programs;
    using SolraDex.AlyCE.UI.Common.Services;
    using UI = SolraDex.AlyCE.UI.Common.Helpers.UI;
    using SolraDex.AlyCE.UI.Shared;
    using PathStringLength = SolraDex.AlyCE.UI.Common.Components.Validations.Attributes.StringLengthAttribute;
    using FileTypeStringLength = SolraDex.AlyCE.UI.Common.Components.Validations.Attributes.StringLengthAttribute;
    using PathRequired = SolraDex.AlyCE.UI.Common.Components.Validations.Attributes.RequiredExpressionAttribute;

    #endregion

    #region TMSEditPath

    /// <summary>
    /// File picker.
    /// </summary>
    [Serializable]
    [ToolboxCategory(ToolboxCategoryAttribute.PlugNoBuy)]
    public sealed class TMSEditPath : BaseContainerValueControl, IEditPathProvider, IComplexControlService, IWithBinderService
    {
        /// <summary>
        /// Created on the first call to GetMessageContextService and reused on every later call, so
        /// all callers share one wrapper around this control.
        /// </summary>
        private IMessageContextService _messageContext;

        #region Constructors

        public TMSEditPath()
        {
            // Overwrite prompting is on by default unless a caller sets it to false after
            // construction.
            this.OverwritePrompt = true;
        }

        #endregion

        #region IComplexControlService

        IMessageContextService IComplexControlService.GetMessageContextService()
        {
            if (this._messageContext == null)
            {
                this._messageContext = new WrappedMessageContextService(this);
            }

            return this._messageContext;
        }

        #endregion

        #region Properties

        public PathVisibility PathVisibilityConfiguration { get; set; }

        #endregion

        #region DependencyProperty

        public static readonly DependencyProperty DialogFiltersProperty =
            DependencyProperty.Register("DialogFilters",
                                        typeof(string),
                                        typeof(TMSEditPath),
                                        new PropertyMetadata(default(string), default(PropertyChangedCallback)));

        public static readonly DependencyProperty FileProperty =
            DependencyProperty.Register("File",
                                        typeof(IFile),
                                        typeof(TMSEditPath),
                                        new PropertyMetadata(default(IFile), default(PropertyChangedCallback)));

        public static readonly DependencyProperty FolderProperty =
            DependencyProperty.Register("Folder",
                                        typeof(IFolder),
                                        typeof(TMSEditPath),
                                        new PropertyMetadata(default(IFolder), default(PropertyChangedCallback)));

        public FileType FileType { get; set; }

        public DialogType DialogType { get; set; }

        public string DialogFileName { get; set; }

        public bool OverwritePrompt { get; set; }

        public PathFormat PathFormat { get; set; }
        #endregion

        #region Override BaseComponent

        protected internal override void Init(SolraDex.AlyCE.UI.Common.Programs.IComponentHost host)
        {
            // Base initialization comes first, then the view model and Binder are built;
            // CreateControls adds its bindings to that Binder, so it depends on this having run.
            base.Init(host);
            this.InternalSetup();
        }

        #endregion

        #region Private methods
        private void InternalSetup()
        {
            TMSEditPathViewModel viewModel = new TMSEditPathViewModel(this);
            this.Binder = new ModelBinder(viewModel);
            this.DataContext = viewModel;
            // Subscribing here lets edits to the view model's Path flow back into Value; see
            // OnPathChanged.
            viewModel.PropertyChanged += this.OnPathChanged;
        }

        public override void Activate()
        {
            base.Activate();
            // Reads the view model from DataContext, so Init must already have set it.
            this.InternalInit();
        }

        public string DialogFilters
        {
            get
            {
                return (string)this.GetValue(DialogFiltersProperty);
            }
            set
            {
                this.TrySetValue(DialogFiltersProperty, value, false);
            }
        } 

        public IFile File 
        {
            get
            {
                return (IFile)this.GetValue(FileProperty);
            }
            set
            {
                this.TrySetValue(FileProperty, value);
            }
        }

        public IFolder Folder
        {
            get
            {
                return (IFolder)this.GetValue(FolderProperty);
            }
            set
            {
                this.TrySetValue(FolderProperty, value);
            }
        }

        private void InternalInit()
        {
            var dataContext = (TMSEditPathViewModel)this.DataContext;
            dataContext.Initialize(this);
        }

        #endregion

        #region IEditPathProvider

        private TMSComboBox PathType { get; set; }

        private TMSTextValue Path { get; set; }

        private TMSButton Lookup { get; set; }

        RangeValuesList IEditPathProvider.AvailablePaths
        {
            get
            {
                // Returns null until CreateControls has created the combo box.
                if (this.PathType == null) return null;
                return this.PathType.RangeValues;
            }
        }

        RangeValueItem IEditPathProvider.SelectedPath
        {
            get
            {
                if (this.PathType == null) return null;
                return this.PathType.SelectedItem;
            }
            set
            {
                this.PathType.SelectedItem = value;
            }
        }

        object IEditPathProvider.Value
        {
            get
            {
                return this.Value;
            }
        }

        bool IEditPathProvider.Enabled
        {
            get
            {
                return this.Enabled;
            }
        }

        /// <summary>
        /// Create path component.
        /// </summary>
        public override void CreateControls()
        {
            const int lookupWidth = 20;
            const int space = 5;

            ILayoutInfo layoutInfo = this.LayoutInfo;
            // The child controls are placed at absolute positions computed from this size, so a
            // missing or null-object layout cannot be used.
            if (ReferenceEquals(layoutInfo, null) || layoutInfo is NullLayoutInfo)
            {
                throw new InvalidOperationException("Expected NOT NULL LayoutInfo");
            }

            Size size = layoutInfo.Size;

            // The width left after the lookup button and the two gaps is split 40/60 between the
            // type combo and the path text, and negative results are clamped to 0; for a width of
            // 225, 225 - 20 - 10 = 195, so the combo gets 1.95 * 40 = 78 and the text gets 1.95 *
            // 60 = 117.
            int pathTypeWidth = Math.Max(0, (int)(((size.Width - lookupWidth - space * 2) / 100) * 40));
            int pathValueWidth = Math.Max(0, (int)(((size.Width - lookupWidth - space * 2) / 100) * 60));

            IContainerControl container = this;
            this.PathType = new TMSComboBox
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(0, 0), new Size(pathTypeWidth, size.Height)),
                Enabled = this.Enabled
            };
            container.AddControl(this.PathType);
            // The combo gets two bindings: its list of choices comes from the view model's
            // AvailablePaths, and its selection is bound two-way to SelectedPath so that a choice
            // made in the UI is written back.
            this.Binder.Add(
                this.PathType,
                new RangeValuesPropertyBindingConfig(ToProperty(o => o.AvailablePaths)));
            this.Binder.Add(
                this.PathType,
                new SelectedItemPropertyBindingConfig(ToProperty(o => o.SelectedPath), BindingMode.TwoWay, handleAsValueType: false));

            this.Path = new TMSTextValue
            {
                LayoutInfo = new AbsoluteLayoutInfo(new Point(pathTypeWidth + space, 0), new Size(pathValueWidth, size.Height)),
                Enabled = this.Enabled
            };
            container.AddControl(this.Path);
            this.Binder.Add(this.Path,
                new ValuePropertyBindingConfig(ToProperty(o => o.Path)));

            // The button is placed right after the text box plus one gap; with the numbers above
            // it starts at 78 + 5 + 117 + 5 = 205 and ends exactly at 225.
            this.Lookup = new TMSButton(true)
            {
                Style = TMSButton.ButtonStyle.ImageWithoutBorder,
                Image = "lookup",
                LayoutInfo = new AbsoluteLayoutInfo(new Point(pathTypeWidth + space + pathValueWidth + space, 0), new Size(lookupWidth, size.Height)),
            };
            container.AddControl(this.Lookup);
            // The command is bound by method names: ClickLookup runs on click and CanClickLookup
            // tells whether the command can run.
            this.Binder.Add(this.Lookup,
                new CommandPropertyBindingConfig(ToMethod(o=>o.ClickLookup()).Name, ToMethod(o => o.CanClickLookup()).Name));

        }

        private void OnPathChanged(object sender, PropertyChangedEventArgs e)
        {
            // Only changes to the view model's Path matter here; other property notifications are
            // ignored.
            if (e.PropertyName != ToProperty((TMSEditPathViewModel o) => o.Path)) return;
            TMSEditPathViewModel dataContext = (TMSEditPathViewModel)this.DataContext;
            // Skipping equal values ends the round trip with OnValueChanged, which writes Value
            // back into Path and so raises this handler again.
            if (Equals(base.Value, dataContext.Path)) return;
            base.Value = dataContext.Path;
        }

        protected override void OnValueChanged()
        {
            base.OnValueChanged();
            var dataContext = (TMSEditPathViewModel)this.DataContext;
            // Pushes the new Value into the view model; the cast requires Value to hold a string
            // or null.
            dataContext.Path = (string)this.Value;
        }

        #endregion

        #region Overrides of BaseComponent

        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();

            // The bindings are cleared before the null assignments below, so those assignments act
            // on this control rather than going through a binding.
            BindingOperations.ClearBinding(this, FileProperty);
            BindingOperations.ClearBinding(this, FolderProperty);
           
            if (this.Binder != null)
            {
                this.Binder.Dispose();
            }
            this.Binder = null;
            // The File and Folder objects held by the control are disposed and then dropped.
            if (this.File != null)
            {
                this.File.Dispose();
                this.File = null;
            }

            if (this.Folder != null)
            {
                this.Folder.Dispose();
                this.Folder = null;
            }
        }

        #endregion

        #region Override IWithBinderService

        public Common.Binders.IBinder Binder { get; private set; }

        #endregion

        #region Override IMessageHandlerService

        public INotifyPropertyChanged DataContext { get; private set; }


        #endregion

        private static String ToProperty(Expression<Func<TMSEditPathViewModel, Object>> expr)
        {
            // Returns the property's name, or an empty string when the expression does not resolve
            // to a property.
            System.Reflection.PropertyInfo prop = ReflectionHelper.PropertyInfo(expr);
            if (!object.ReferenceEquals(prop, null))
                return prop.Name;
            else
                return String.Empty;
        }

        private static System.Reflection.MethodInfo ToMethod(Expression<Action<TMSEditPathViewModel>> expr)
        {
            return ReflectionHelper.MethodInfo(expr);
        }

        public void StartServerDialog(bool isFolder, string currentPath, string fileName, string filters, string parentPath)
        {
            // Every setting is passed as a string parameter, and the open-or-save choice comes
            // from DialogType; CorrelationId carries this control's Id.
            StartProgramInfo dialogProgramInfo = new StartProgramInfo("5046", true);
            dialogProgramInfo.AddParam("IsFolderParam", isFolder.ToString());
            dialogProgramInfo.AddParam("InitialPathParam", currentPath);
            dialogProgramInfo.AddParam("FileNameParam", fileName);
            dialogProgramInfo.AddParam("IsOpenDialog", (this.DialogType == DialogType.Open).ToString());
            dialogProgramInfo.AddParam("FiltersParam", filters);
            dialogProgramInfo.AddParam("ParentPathParam", parentPath);
            dialogProgramInfo.CorrelationId = this.Id.ToString();
            // The host must implement IControllerFactory and the controller it creates must
            // implement ICanHandleGestioniCollegate, otherwise these casts throw
            // InvalidCastException.
            ICanHandleGestioniCollegate controller = (ICanHandleGestioniCollegate)((IControllerFactory)this.Host).CreateController(this);
            controller.StartProgram(dialogProgramInfo);
        }

        public override bool OnDataFromCalledProgramReceived(ProgramInfoResponse response)
        {
            string selezione;
            // A null response, or one with no readable selection, leaves Value unchanged; the
            // marker string CurrentPathNullValue clears Value to null, and any other selection
            // becomes the new Value. True is returned in every case.
            if (response != null && UI.TryGetDataFromResponse(this, response, out selezione))
            {
                if (string.Equals("CurrentPathNullValue", selezione))
                    this.Value = null;
                else
                    this.Value = selezione;
            }
            return true;
        }
    }
    #endregion
}
