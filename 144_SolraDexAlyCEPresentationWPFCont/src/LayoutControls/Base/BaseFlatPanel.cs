/*
 * ItemsControl base for panels that exposes layout settings as plain dependency properties.
 * Description defaults to the literal text "Description", the vertical and horizontal sizing flags
 * and IsScrollable default to false, Orientation to Vertical and IsVisible to true. No property
 * has a change callback and no code here reads them, so setting one has no effect by itself; any
 * effect comes from templates, styles or derived classes that use it. It declares the same
 * properties and defaults as BasePanel, but on ItemsControl instead of UserControl.
 */
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base
{
    public class BaseFlatPanel : ItemsControl
    {
        public static readonly DependencyProperty DescriptionProperty = DependencyProperty.Register("Description", typeof(string), typeof(BaseFlatPanel), new PropertyMetadata("Description"));

        public string Description
        {
            get { return (string)GetValue(DescriptionProperty); }
            set { SetValue(DescriptionProperty, value); }
        }

        public static readonly DependencyProperty AllowVerticalSizingProperty = DependencyProperty.Register("AllowVerticalSizing", typeof(bool), typeof(BaseFlatPanel), new PropertyMetadata(false));

        public bool AllowVerticalSizing
        {
            get { return (bool)GetValue(AllowVerticalSizingProperty); }
            set { SetValue(AllowVerticalSizingProperty, value); }
        }

        public static readonly DependencyProperty AllowHorizontalSizingProperty = DependencyProperty.Register("AllowHorizontalSizing", typeof(bool), typeof(BaseFlatPanel), new PropertyMetadata(false));

        public bool AllowHorizontalSizing
        {
            get { return (bool)GetValue(AllowHorizontalSizingProperty); }
            set { SetValue(AllowHorizontalSizingProperty, value); }
        }

        public static readonly DependencyProperty OrientationProperty = DependencyProperty.Register("Orientation", typeof(Orientation), typeof(BaseFlatPanel), new PropertyMetadata(Orientation.Vertical));

        public Orientation Orientation
        {
            get { return (Orientation)GetValue(OrientationProperty); }
            set { SetValue(OrientationProperty, value); }
        }

        public static readonly DependencyProperty IsScrollableProperty = DependencyProperty.Register("IsScrollable", typeof(bool), typeof(BaseFlatPanel), new PropertyMetadata(false));

        public bool IsScrollable
        {
            get { return (bool)GetValue(IsScrollableProperty); }
            set { SetValue(IsScrollableProperty, value); }
        }

        /// <summary>
        /// Unlike BaseControl.IsVisible this one has no callback, so it doesn't change Visibility.
        /// It also hides UIElement.IsVisible, and reading IsVisible through a UIElement reference
        /// still gives the framework's value.
        /// </summary>
        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.Register("IsVisible", typeof(bool), typeof(BaseFlatPanel), new FrameworkPropertyMetadata(true));

        public bool IsVisible
        {
            get { return (bool)GetValue(IsVisibleProperty); }
            set { SetValue(IsVisibleProperty, value); }
        }
    }
}
