using System.Linq;
using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A container of options (<see cref="BaseSelectedItem"/>) of which one is selected:
    /// SelectedItem is its position, and the options follow it.
    /// </summary>
    public abstract class BaseSelectedItemContainer : BaseContainerControl
    {
        public static readonly DependencyProperty SelectedItemProperty = DependencyProperty.Register(
            "SelectedItem", typeof(int), typeof(BaseSelectedItemContainer), new PropertyMetadata(-1, OnPropertyChanged));

        public int SelectedItem
        {
            get { return (int)GetValue(SelectedItemProperty); }
            set { TrySetValue(SelectedItemProperty, value); }
        }

        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs args)
        {
            base.OnPropertyChanged(args);

            if (args.Property != SelectedItemProperty || Host == null)
            {
                return;
            }

            var index = 0;
            foreach (var item in GetControls().OfType<BaseSelectedItem>())
            {
                item.Selected = index++ == SelectedItem;
            }
        }
    }
}
