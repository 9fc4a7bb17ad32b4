using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A frame that groups controls: with a border and its caption, or borderless (windowless on
    /// the client), optionally scrollable and coloured. An overlay panel opened from the frame is
    /// shown by its form, at PanelPosition from the frame (below it unless a frame says otherwise).
    /// </summary>
    public class TMSFrame : BaseContainerControl, ISupportsOverlayPanel
    {
        public TMSFrame()
            : this(true)
        {
        }

        public TMSFrame(bool hasBorder)
        {
            HasBorder = hasBorder;
        }

        public virtual bool HasBorder { get; set; }

        public bool IsScrollable { get; set; }

        public string BackColor { get; set; }

        public ICanHandleOverlayPanel Handler
        {
            get { return TryGetForm(true); }
        }

        public virtual Point PanelPosition
        {
            get { return new Point(0, LayoutInfo.Size.Height); }
        }
    }
}
