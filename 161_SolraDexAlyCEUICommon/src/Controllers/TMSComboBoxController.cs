/*
 * Supplies the combobox add part for the range-values controller, parented to the complex; the
 * base class fills in defaults, the item list and the selected index.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSComboBoxController : BaseRangeValuesController
    {
        public TMSComboBoxController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        protected override VBRenderAction CreateComponentAddPart()
        {
            // Unlike the list box, no Style or Columns attributes are set.
            return new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "combobox",
                Parent = Component.ComplexId.ToString()
            };
        }
    }
}
