using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// An option of a <see cref="BaseSelectedItemContainer"/>; Selected follows the container.
    /// </summary>
    public abstract class BaseSelectedItem : BaseControl
    {
        public static readonly DependencyProperty SelectedProperty = DependencyProperty.Register(
            "Selected", typeof(bool), typeof(BaseSelectedItem), new PropertyMetadata(false, OnPropertyChanged));

        public bool Selected
        {
            get { return (bool)GetValue(SelectedProperty); }
            set { TrySetValue(SelectedProperty, value); }
        }
    }
}
