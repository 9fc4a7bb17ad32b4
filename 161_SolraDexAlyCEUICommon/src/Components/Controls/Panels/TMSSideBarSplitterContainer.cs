using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A side bar in the first pane of a vertical splitter: the items added to the container go
    /// into the side bar, every other control into the second pane. ActiveCurrentItem is the side
    /// bar's active item.
    /// </summary>
    public class TMSSideBarSplitterContainer : TMSSplitterContainer
    {
        public static readonly DependencyProperty ActiveCurrentSideBarItemProperty = DependencyProperty.Register(
            "ActiveCurrentSideBarItem", typeof(int), typeof(TMSSideBarSplitterContainer), new PropertyMetadata(0, OnActiveCurrentSideBarItemChanged));

        public TMSSideBarSplitterContainer(int splitterDistance)
            : base(Orientation.Vertical, splitterDistance)
        {
            SideBar = new TMSSideBarContainer { LayoutInfo = new Layouts.DockLayoutInfo(Layouts.DockStyle.Fill) };
            ContainerLeftTop.LayoutManager = new Layouts.DockLayoutManager();
        }

        public TMSSideBarContainer SideBar { get; private set; }

        public int ActiveCurrentItem
        {
            get { return (int)GetValue(ActiveCurrentSideBarItemProperty); }
            set { TrySetValue(ActiveCurrentSideBarItemProperty, value); }
        }

        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();
            ContainerLeftTop.AddControl(SideBar);
            SideBar.ActiveItem = ActiveCurrentItem;
        }

        public override void AddControl(BaseControl control)
        {
            if (SideBar.Host == null || ReferenceEquals(control, ContainerLeftTop) || ReferenceEquals(control, ContainerRightBottom) || ReferenceEquals(control, Splitter))
            {
                base.AddControl(control);
                return;
            }

            if (control is IItem)
            {
                SideBar.AddControl(control);
                return;
            }

            ContainerRightBottom.AddControl(control);
        }

        private static void OnActiveCurrentSideBarItemChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            var container = (TMSSideBarSplitterContainer)sender;
            if (container.SideBar.Host != null)
            {
                container.SideBar.ActiveItem = (int)args.NewValue;
            }
        }
    }
}
