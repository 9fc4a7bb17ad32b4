using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Controllers.Panels;
using SolraDex.AlyCE.UI.Common.EventsArgs;
using SolraDex.AlyCE.UI.Common.Layouts;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// Two panes (<see cref="ContainerLeftTop"/>, <see cref="ContainerRightBottom"/>) split by a
    /// bar, side by side (Vertical) or one above the other (Horizontal); the bar starts at
    /// SplitterDistance and the user can move it.
    /// </summary>
    public class TMSSplitterContainer : BaseContainerControl
    {
        public TMSSplitterContainer(Orientation orientation, int splitterDistance)
        {
            LayoutManager = new SplitterLayoutManager();
            ContainerLeftTop = new TMSFrame(false) { LayoutInfo = new AbsoluteLayoutInfo() };
            ContainerRightBottom = new TMSFrame(false) { LayoutInfo = new AbsoluteLayoutInfo() };
            Splitter = new TMSSplitter { LayoutInfo = new SplitterLayoutInfo(orientation, splitterDistance) };
            Splitter.PositionChanged += OnSplitterPositionChanged;
        }

        public TMSFrame ContainerLeftTop { get; private set; }

        public TMSFrame ContainerRightBottom { get; private set; }

        public TMSSplitter Splitter { get; private set; }

        /// <summary>
        /// The panes and the bar join the host together with the container.
        /// </summary>
        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();
            AddControls(ContainerLeftTop, Splitter, ContainerRightBottom);
        }

        /// <summary>
        /// A moved bar shifts the split by the offset; a double click folds the first pane away,
        /// or brings it back. The panes are then laid out and sent to the client.
        /// </summary>
        private void OnSplitterPositionChanged(object sender, PositionChangedEventArgs args)
        {
            var info = (SplitterLayoutInfo)Splitter.LayoutInfo;
            if (args.DoubleClickChangePosition)
            {
                if (info.DoubleClicked)
                {
                    info.SplitterDelta = info.OldSplitterDelta;
                }
                else
                {
                    info.OldSplitterDelta = info.SplitterDelta;
                    info.SplitterDelta = -info.SplitterDistance;
                }

                info.DoubleClicked = !info.DoubleClicked;
            }
            else
            {
                info.SplitterDelta += args.Delta;
            }

            DoLayout();
            if (IsActive)
            {
                ((ICanSendComputedLayoutDataUpdates)Host.CreateController(this)).SendComputedLayoutDataUpdates();
            }
        }
    }
}
