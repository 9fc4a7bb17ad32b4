/*
 * Creates a button control from its caption, its operation flag and, for styles other than Normal,
 * its image settings. The ContextMenu descriptor is only held here; CreateControl does not apply
 * it.
 */
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;
using SolraDex.AlyCE.UI.Common.Descriptors.Menu;

namespace SolraDex.AlyCE.UI.Common.Descriptors
{
    public class TMSButtonDescriptor : CommandControlDescriptor, IWithContextMenuDescriptor
    {
        public TMSContextMenuDescriptor ContextMenu { get; set; }

        public TMSButtonDescriptor(string name)
            : base(name)
        {
            // IsOperation starts true, so the button is marked as an operation unless a caller
            // sets it to false or clears it to null.
            IsOperation = true;
        }

        public TMSButton.ButtonStyle ButtonStyle { get; set; }
        public string Image { get; set; }
        public TMSButton.ButtonImageAlignment ImageAlignment { get; set; }
        public ImageDimension ImageDimension { get; set; }

        public override BaseControl CreateControl()
        {
            var ctrl = new TMSButton {Caption = this.Caption};
            if (IsOperation.HasValue)
                ctrl.IsOperation = IsOperation.Value;
            // With the Normal style, Image, ImageAlignment and ImageDimension are ignored.
            if (ButtonStyle != TMSButton.ButtonStyle.Normal)
            {
                ctrl.Style = ButtonStyle;
                ctrl.Image = Image;
                ctrl.ImageAlignment = ImageAlignment;
                ctrl.ImageDimension = ImageDimension;
            }
            return Init(ctrl);
        }
    }
}
