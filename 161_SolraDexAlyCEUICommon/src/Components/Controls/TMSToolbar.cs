using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Descriptors;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A toolbar placed in a form by its UI description: the standard buttons of the
    /// configuration and the additional ones. Initialize binds each button to its view model
    /// command (the UI configuration does it before the toolbar joins the form); the buttons join
    /// the toolbar when the toolbar joins its host.
    /// </summary>
    public class TMSToolbar : BaseToolbar
    {
        public TMSToolbar(ToolbarConfiguration configs, IList<AdditionalButtonDescriptor> additionalButtonsDescriptors)
            : base(configs, additionalButtonsDescriptors)
        {
        }

        public override void Initialize(IBinder binder)
        {
            if (binder == null)
            {
                return;
            }

            foreach (var buttonEntry in Buttons)
            {
                var descriptor = buttonEntry.Value;
                binder.Add(buttonEntry.Key, new CommandPropertyBindingConfig(descriptor.ExecuteCommand, descriptor.CanExecuteCommand));
            }
        }

        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();

            foreach (var button in Buttons.Keys)
            {
                AddControl(button);
            }
        }
    }
}
