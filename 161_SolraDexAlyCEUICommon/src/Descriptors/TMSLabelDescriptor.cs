/*
 * Creates a label from its caption, colours and alignment. CreateActualControl is the hook that
 * chooses which label type gets built, so a subclass such as the title bar receives the same
 * settings.
 */
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSLabelDescriptor : ControlDescriptor
    {
        public TMSLabelDescriptor(string name) : base(name)
        {
        }

        /// <summary>
        /// Takes Caption from the property's description, so a null descriptor or null Descriptions
        /// throws NullReferenceException.
        /// </summary>
        public TMSLabelDescriptor(string name, IPropertyDescriptor descriptor) : base(name)
        {
            PropertyDescriptor = descriptor;
            Caption = descriptor.Descriptions.Description;
        }


        public string ForeColor { get; set; }
        public string BackColor { get; set; }

        public TMSLabel.LabelAlignment Alignment { get; set; }

        public override BaseControl CreateControl()
        {
            var ctrl = CreateActualControl();
            ctrl.Caption = Caption;
            ctrl.ForeColor = ForeColor;
            ctrl.BackColor = BackColor;
            ctrl.Alignment = Alignment;

            return Init(ctrl);
        }

        protected virtual TMSLabel CreateActualControl()
        {
            return new TMSLabel();
        }
    }
}
