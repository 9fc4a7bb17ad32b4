using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A container of items (<see cref="BaseItem"/>) of which one is shown: ActiveItem is its
    /// position among the items.
    /// </summary>
    public abstract class BaseActiveItemContainer : BaseContainerControl
    {
        public static readonly DependencyProperty ActiveItemProperty = DependencyProperty.Register(
            "ActiveItem", typeof(int), typeof(BaseActiveItemContainer), new PropertyMetadata(0, OnPropertyChanged));

        public int ActiveItem
        {
            get { return (int)GetValue(ActiveItemProperty); }
            set { TrySetValue(ActiveItemProperty, value); }
        }
    }
}
