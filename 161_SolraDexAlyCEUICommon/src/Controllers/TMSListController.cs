/*
 * Supplies the list box add part for the range-values controller: a "listbox" parented to the
 * complex, with Style 0 and the component's column count. The base class then adds defaults, items
 * and the selected index.
 */
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    public class TMSListController : BaseRangeValuesController
    {
        public TMSListController(BaseComponent component, IMessageBroker broker) : base(component, broker) 
        {
        }

        protected override VBRenderAction CreateComponentAddPart()
        {
            var addPart = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "listbox",
                Parent = Component.ComplexId.ToString()
            };
            TMSList list = (TMSList)Component;
            // Style 0 is the plain list; the checked-list subclass overwrites it with 1.
            addPart.SetAttribute("Style", 0);
            addPart.SetAttribute("Columns", list.Columns);
            return addPart;
        }
    }
}
