using System;
using SolraDex.AlyCE.UI.Common.EventsArgs;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// The bar between the two panes of a splitter container. Moving it or double-clicking it on
    /// the client is passed to the container (<see cref="PositionChanged"/>), which lays the panes
    /// out again.
    /// </summary>
    public class TMSSplitter : BaseControl
    {
        public TMSSplitter()
        {
            EnabledBitmap = true;
        }

        public bool EnabledBitmap { get; set; }

        public string Color { get; set; }

        public event EventHandler<PositionChangedEventArgs> PositionChanged;

        public void NotifyParentControl(PositionChangedEventArgs args)
        {
            var handler = PositionChanged;
            if (handler != null)
            {
                handler(this, args);
            }
        }

        protected override void DisposeManagedResources()
        {
            PositionChanged = null;
            base.DisposeManagedResources();
        }
    }
}
