using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Menu
{
    /// <summary>
    /// A menu that keeps one item selected: SelectedItem is its position among the items.
    /// </summary>
    public abstract class BaseMenuWithSelectedItem : BaseMenu
    {
        public static readonly DependencyProperty SelectedItemProperty = DependencyProperty.Register(
            "SelectedItem", typeof(int), typeof(BaseMenuWithSelectedItem), new PropertyMetadata(0, OnPropertyChanged));

        public int SelectedItem
        {
            get { return (int)GetValue(SelectedItemProperty); }
            set { TrySetValue(SelectedItemProperty, value); }
        }
    }
}
