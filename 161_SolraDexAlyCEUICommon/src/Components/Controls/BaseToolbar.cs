/*
 * A frame of command buttons built from a ToolbarConfiguration flag set plus optional extra button
 * descriptors. The constructor creates one TMSButton for each selected flag and each extra
 * descriptor and pairs it in Buttons with a CommandDescriptor holding an execute and a can-execute
 * command name. At this point the buttons are not yet children of the frame. A subclass's
 * Initialize turns them into child controls and binds them through an IBinder; TMSToolbarForm does
 * this with CommandPropertyBindingConfig. Only visible buttons are stacked by the layout, and
 * form-scoped shortcuts of the child controls are exposed as external shortcuts of the toolbar.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using Binders;
    using Binders.Configs;
    using Descriptors;
    using Helpers;
    using Layouts;
    using Panels;
    using Shortcuts;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.UI.Common.Messages;

    /// <summary>
    /// Base toolbar holding the standard operating buttons.
    /// </summary>
    public abstract class BaseToolbar : TMSFrame, ICanInitializeShortcuts
    {
        /// <summary>
        /// The additional buttons descriptors.
        /// </summary>
        internal readonly IList<AdditionalButtonDescriptor> AdditionalButtonsDescriptors;

        /// <summary>
        /// The buttons with their command descriptors.
        /// </summary>
        internal readonly IDictionary<TMSButton, CommandDescriptor> Buttons;

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseToolbar" /> class.
        /// </summary>
        /// <param name="configs">The toolbar configuration.</param>
        public BaseToolbar(ToolbarConfiguration configs)
            : this(configs, null, Orientation.Horizontal, false)
        {
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseToolbar" /> class.
        /// </summary>
        /// <param name="configs">The toolbar configuration.</param>
        /// <param name="additionalButtonsDescriptors">The additional buttons descriptors.</param>
        /// <param name="orientation">The orientation.</param>
        /// <param name="invert">if set to <c>true</c> the order of the buttons is inverted.</param>
        public BaseToolbar(ToolbarConfiguration configs, IList<AdditionalButtonDescriptor> additionalButtonsDescriptors, Orientation orientation = Orientation.Horizontal, bool invert = false)
        {
            // No border; buttons are stacked by ToolbarStackLayoutManager in the given
            // orientation, with invert passed through to the stack layout.
            this.HasBorder = false;
            this.LayoutManager = new ToolbarStackLayoutManager(orientation, invert);
            // Configuration must be assigned before CreateButtons runs, because CreateButtons
            // reads it.
            this.Configuration = configs;
            // A null descriptor list becomes an empty one, so CreateAdditionalsButtons never
            // iterates null.
            this.AdditionalButtonsDescriptors = additionalButtonsDescriptors ?? new List<AdditionalButtonDescriptor>();
            this.Buttons = new Dictionary<TMSButton, CommandDescriptor>();
            // CreateButtons reads the virtual ButtonStyle and Thickness, so overrides run before
            // any derived constructor body and must not depend on fields that body sets.
            this.CreateButtons();
        }

        /// <summary>
        /// Gets the toolbar configuration.
        /// </summary>
        public ToolbarConfiguration Configuration { get; private set; }

        /// <summary>
        /// Initializes the toolbar.
        /// </summary>
        /// <param name="binder">The binder.</param>
        public abstract void Initialize(IBinder binder);

        /// <summary>
        /// Gets the button style.
        /// </summary>
        protected virtual TMSButton.ButtonStyle ButtonStyle
        {
            // Text buttons are laid out 65 wide; a subclass returning Image shrinks them to 25 and
            // gives each standard button its caption as a tooltip.
            get { return TMSButton.ButtonStyle.Text; }
        }

        /// <summary>
        /// Gets the thickness.
        /// </summary>
        protected virtual Thickness Thickness
        {
            // Thickness takes left, top, right and bottom, so this gives 5 above and 5 below each
            // button and nothing at the sides.
            get { return new Thickness(0, 5, 0, 5); }
        }

        /// <summary>
        /// Initializes the shortcuts.
        /// </summary>
        public virtual void InitializeShortcuts()
        {
        }

        /// <summary>
        /// Adds a button to the list of buttons.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <param name="captionId">The caption message code.</param>
        /// <param name="image">The image.</param>
        /// <param name="execute">The execute command name.</param>
        /// <param name="canExecute">The can execute command name.</param>
        protected void AddButtonToList(string name, long captionId, string image, string execute, string canExecute)
        {
            var button = new TMSButton();
            // The width follows ButtonStyle: 25 for Image and 65 otherwise, so a Text toolbar
            // gives every button a width of 65.
            button.LayoutInfo = new StackLayoutInfo(this.ButtonStyle == TMSButton.ButtonStyle.Image ? 25 : 65) { Margin = this.Thickness };
            IMessageComposer composer = FrameworkServices.MessageComposer;
            // The caption is looked up by message code with no format arguments.
            button.Caption = composer.GetDescriptionFromCode(captionId, new string[0]);
            button.Image = image;
            button.Style = this.ButtonStyle;

            var descriptor = new CommandDescriptor(execute, canExecute);
            // Unlike CreateButton, no Tag and no tooltip are set; the button only joins Buttons
            // and waits for Initialize to be added and bound.
            this.Buttons.Add(button, descriptor);
        }

        /// <summary>
        /// Creates the external shortcuts.
        /// </summary>
        /// <returns>The shortcuts.</returns>
        protected override IEnumerable<BaseShortcut> CreateExternalShortcuts()
        {
            // Starts from the frame's own external shortcuts and adds, for each child control,
            // only the shortcuts whose Visibility is Form.
            var shortcuts = new List<BaseShortcut>(base.CreateExternalShortcuts());

            foreach (BaseControl control in this.GetControls())
            {
                shortcuts.AddRange(control.Shortcuts.Where(s => s.Visibility == BaseShortcut.Scope.Form));
            }

            return shortcuts;
        }

        /// <summary>
        /// Creates the buttons required by the configuration.
        /// </summary>
        private void CreateButtons()
        {
            // Each flag needs a full mask match, so it yields a button only when all of its bits
            // are set in Configuration; for Nuovo | Registra this creates the Nuovo button, then
            // the Registra one. The checks always run in this fixed sequence.
            if ((this.Configuration & ToolbarConfiguration.Nuovo) == ToolbarConfiguration.Nuovo)
            {
                this.CreateButton(ToolbarConfiguration.Nuovo);
            }

            if ((this.Configuration & ToolbarConfiguration.Elimina) == ToolbarConfiguration.Elimina)
            {
                this.CreateButton(ToolbarConfiguration.Elimina);
            }

            if ((this.Configuration & ToolbarConfiguration.Annulla) == ToolbarConfiguration.Annulla)
            {
                this.CreateButton(ToolbarConfiguration.Annulla);
            }

            if ((this.Configuration & ToolbarConfiguration.Registra) == ToolbarConfiguration.Registra)
            {
                this.CreateButton(ToolbarConfiguration.Registra);
            }

            if ((this.Configuration & ToolbarConfiguration.Esporta) == ToolbarConfiguration.Esporta)
            {
                this.CreateButton(ToolbarConfiguration.Esporta);
            }

            if ((this.Configuration & ToolbarConfiguration.Stampa) == ToolbarConfiguration.Stampa)
            {
                this.CreateButton(ToolbarConfiguration.Stampa);
            }

            if ((this.Configuration & ToolbarConfiguration.Hypermedia) == ToolbarConfiguration.Hypermedia)
            {
                this.CreateButton(ToolbarConfiguration.Hypermedia);
            }

            if ((this.Configuration & ToolbarConfiguration.Office) == ToolbarConfiguration.Office)
            {
                this.CreateButton(ToolbarConfiguration.Office);
            }

            // Extra descriptors come last, after all standard buttons.
            this.CreateAdditionalsButtons();
        }

        /// <summary>
        /// Creates the button for a single configuration flag.
        /// </summary>
        /// <param name="toolbarConfiguration">The toolbar configuration flag.</param>
        private void CreateButton(ToolbarConfiguration toolbarConfiguration)
        {
            // Any configuration whose integer value exceeds 128 is rejected. A value that passes
            // this guard but matches no case still yields a button, with caption code 0, no image,
            // no tag and empty command names.
            if ((int)toolbarConfiguration > 128)
            {
                throw new ArgumentException("ToolbarConfiguration: only one flag allowed in this method!");
            }

            long captionId = 0;
            string image = null;
            string execute = string.Empty;
            string canExecute = string.Empty;
            object tag = null;

            // Each case sets the image name, the caption code and both command names, and stores
            // the flag itself as the tag.
            switch (toolbarConfiguration)
            {
                case ToolbarConfiguration.Stampa:
                    tag = ToolbarConfiguration.Stampa;
                    image = "stampa";
                    captionId = (long)MessageCodesUI.Stampa;
                    execute = BindingCommandNames.PrintMethodName;
                    canExecute = BindingCommandNames.CanPrintMethodName;
                    break;
                case ToolbarConfiguration.Esporta:
                    tag = ToolbarConfiguration.Esporta;
                    image = "esporta";
                    captionId = (long)MessageCodesUI.Esporta;
                    execute = BindingCommandNames.ExportMethodName;
                    canExecute = BindingCommandNames.CanExportMethodName;
                    break;
                case ToolbarConfiguration.Registra:
                    tag = ToolbarConfiguration.Registra;
                    image = "salva";
                    captionId = (long)MessageCodesUI.Registra;
                    execute = BindingCommandNames.UpdateEntityMethodName;
                    canExecute = BindingCommandNames.CanUpdateEntityMethodName;
                    break;
                case ToolbarConfiguration.Annulla:
                    tag = ToolbarConfiguration.Annulla;
                    image = "undo";
                    captionId = (long)MessageCodesUI.Annulla;
                    execute = BindingCommandNames.RestoreEntityMethodName;
                    canExecute = BindingCommandNames.CanRestoreEntityMethodName;
                    break;
                case ToolbarConfiguration.Elimina:
                    tag = ToolbarConfiguration.Elimina;
                    image = "elimina";
                    captionId = (long)MessageCodesUI.Elimina;
                    execute = BindingCommandNames.DeleteEntityMethodName;
                    canExecute = BindingCommandNames.CanDeleteEntityMethodName;
                    break;
                case ToolbarConfiguration.Nuovo:
                    tag = ToolbarConfiguration.Nuovo;
                    image = "aggiungi";
                    captionId = (long)MessageCodesUI.Nuovo;
                    execute = BindingCommandNames.CreateEntityMethodName;
                    canExecute = BindingCommandNames.CanCreateEntityMethodName;
                    break;
                case ToolbarConfiguration.Hypermedia:
                    tag = ToolbarConfiguration.Hypermedia;
                    image = "personalizzazione2";
                    captionId = (long)MessageCodesUI.Hypermedia;
                    execute = BindingCommandNames.HypermediaMethodName;
                    canExecute = BindingCommandNames.CanHypermediaMethodName;
                    break;
                case ToolbarConfiguration.Office:
                    tag = ToolbarConfiguration.Office;
                    image = "file_exe";
                    captionId = (long)MessageCodesUI.Office;
                    execute = BindingCommandNames.OfficeMethodName;
                    canExecute = BindingCommandNames.CanOfficeMethodName;
                    break;
            }

            var button = new TMSButton();
            button.LayoutInfo = new StackLayoutInfo(this.ButtonStyle == TMSButton.ButtonStyle.Image ? 25 : 65) { Margin = this.Thickness };
            IMessageComposer composer = FrameworkServices.MessageComposer;
            string caption = composer.GetDescriptionFromCode(captionId, new string[0]);
            button.Caption = caption;
            button.Style = this.ButtonStyle;
            button.Image = image;
            // Tag carries the configuration flag of the button, or null when no case matched.
            button.Tag = tag;

            // Only image buttons with a non-empty caption get a tooltip, and ampersands are
            // stripped from it, so "&Print" becomes "Print".
            if (this.ButtonStyle == TMSButton.ButtonStyle.Image && !string.IsNullOrEmpty(caption))
            {
                button.Tooltip = caption.Replace("&", string.Empty);
            }

            var descriptor = new CommandDescriptor(execute, canExecute);
            this.Buttons.Add(button, descriptor);
        }

        /// <summary>
        /// Creates the additional buttons.
        /// </summary>
        private void CreateAdditionalsButtons()
        {
            foreach (AdditionalButtonDescriptor descriptor in this.AdditionalButtonsDescriptors)
            {
                // Extra buttons go through AddButtonToList, so they get neither Tag nor tooltip.
                this.AddButtonToList(descriptor.Name, descriptor.CaptionId, descriptor.Image, descriptor.ExecuteMethodName, descriptor.CanExecuteMethodName);
            }
        }

        /// <summary>
        /// Names of the bound commands.
        /// </summary>
        private static class BindingCommandNames
        {
            /// <summary>
            /// Each standard flag maps to an execute name and a matching Can- name; CreateButton
            /// stores the pair in a CommandDescriptor, and TMSToolbarForm passes it to the binder
            /// in a CommandPropertyBindingConfig.
            /// </summary>
            public static string CreateEntityMethodName = "CreateEntity";
            public static string CanCreateEntityMethodName = "CanCreateEntity";
            public static string UpdateEntityMethodName = "UpdateEntity";
            public static string CanUpdateEntityMethodName = "CanUpdateEntity";
            public static string DeleteEntityMethodName = "DeleteEntity";
            public static string CanDeleteEntityMethodName = "CanDeleteEntity";
            public static string CanRestoreEntityMethodName = "CanRestoreEntity";
            public static string RestoreEntityMethodName = "RestoreEntity";
            public static string CanPrintMethodName = "CanPrint";
            public static string PrintMethodName = "Print";
            public static string CanExportMethodName = "CanExport";
            public static string ExportMethodName = "Export";
            public static string HypermediaMethodName = "Hypermedia";
            public static string CanHypermediaMethodName = "CanHypermedia";
            public static string OfficeMethodName = "Office";
            public static string CanOfficeMethodName = "CanOffice";
        }

        /// <summary>
        /// Stack layout manager that lays out only the visible buttons.
        /// </summary>
        internal class ToolbarStackLayoutManager : StackLayoutManager
        {
            public ToolbarStackLayoutManager(Orientation orientation, bool invert)
                : base(orientation, invert)
            {
            }

            public override IEnumerable<BaseControl> TakeControls<TLayoutInfo>(IContainerControl container)
            {
                // Hidden buttons are filtered out before the controls reach the base stack layout,
                // so the stack is computed from visible buttons only.
                return base.TakeControls<TLayoutInfo>(container).Where(c => c.Visible);
            }
        }

        /// <summary>
        /// Execute and can execute command names of a button.
        /// </summary>
        internal class CommandDescriptor
        {
            internal CommandDescriptor(string executeCommand, string canExecuteCommand)
            {
                // Both names are set once here, and the private setters keep them fixed
                // afterwards.
                this.ExecuteCommand = executeCommand;
                this.CanExecuteCommand = canExecuteCommand;
            }

            internal string ExecuteCommand { get; private set; }

            internal string CanExecuteCommand { get; private set; }
        }
    }

    /// <summary>
    /// Barra dei bottoni operativi
    /// </summary>
    internal class TMSToolbarForm : BaseToolbar
    {
        /// <summary>
        /// The default height.
        /// </summary>
        public const int DefaultHeight = 25;

        /// <summary>
        /// Initializes a new instance of the <see cref="TMSToolbarForm" /> class.
        /// </summary>
        /// <param name="configs">The toolbar configuration.</param>
        public TMSToolbarForm(ToolbarConfiguration configs)
            : base(configs)
        {
            // Background colour as a hex string.
            this.BackColor = "#cccccc";
        }

        /// <summary>
        /// Gets the button style.
        /// </summary>
        protected override TMSButton.ButtonStyle ButtonStyle
        {
            // Image style makes every button 25 wide and gives each standard button a tooltip from
            // its caption.
            get { return TMSButton.ButtonStyle.Image; }
        }

        /// <summary>
        /// Gets the thickness.
        /// </summary>
        protected override Thickness Thickness
        {
            // No margin around any button.
            get { return new Thickness(0, 0, 0, 0); }
        }

        /// <summary>
        /// Inizializza la barra e crea i bottoni operativi
        /// in funzione della maschera.
        /// </summary>
        public override void Initialize(IBinder binder)
        {
            // With a null binder the method returns at once: the buttons are neither added as
            // children nor bound.
            if (binder == null)
            {
                return;
            }

            // First pass: every button in Buttons becomes a child control of the toolbar; buttons
            // added to the list after Initialize are left out.
            foreach (var control in Buttons.Keys)
            {
                AddControl(control);
            }

            // Second pass: each button is bound to its execute and can-execute command names
            // through a CommandPropertyBindingConfig.
            foreach (var buttonEntry in Buttons)
            {
                CommandDescriptor descriptor = buttonEntry.Value;

                var commandConfig = new CommandPropertyBindingConfig(descriptor.ExecuteCommand, descriptor.CanExecuteCommand);
                binder.Add(buttonEntry.Key, commandConfig);
            }
        }

        public void AddButton(string image, string execute, string canExecute)
        {
            // An empty image name is rejected in the same way as a null one.
            if (string.IsNullOrEmpty(image))
            {
                throw new ArgumentNullException("image");
            }

            if (string.IsNullOrEmpty("execute"))
            {
                throw new ArgumentNullException("execute");
            }

            // The button only joins Buttons, so AddButton must be called before Initialize for it
            // to be added and bound; it gets no name and the fixed caption code 3.
            AddButtonToList(null, 3L, image, execute, canExecute);
        }
    }
}
