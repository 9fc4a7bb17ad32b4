/*
 * Creates a radio button control with this descriptor's Caption set and passes it to Init; no
 * group or checked state is set here.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSRadioButtonDescriptor : ControlDescriptor
    {
        public TMSRadioButtonDescriptor(string name)
            : base(name)
        {
        }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSRadioButton { Caption = this.Caption };

            return Init(ctrl);
        }
    }
}
