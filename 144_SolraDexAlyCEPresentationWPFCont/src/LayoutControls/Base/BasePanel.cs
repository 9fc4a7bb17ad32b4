/*
 * UserControl base for panels that exposes layout settings as dependency properties with no change
 * callbacks. Description defaults to the literal text "Description", both sizing flags and
 * IsScrollable to false, Orientation to Vertical and IsVisible to true. Nothing here reads them,
 * so each takes effect only where a template, style or derived class uses it. The properties and
 * defaults match BaseFlatPanel, which derives from ItemsControl instead.
 */
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base
{
    public class BasePanel : UserControl
    {
        public static readonly DependencyProperty DescriptionProperty = DependencyProperty.Register("Description", typeof(string), typeof(BasePanel), new PropertyMetadata("Description"));

        public string Description
        {
            get { return (string)GetValue(DescriptionProperty); }
            set { SetValue(DescriptionProperty, value); }
        }

        public static readonly DependencyProperty AllowVerticalSizingProperty = DependencyProperty.Register("AllowVerticalSizing", typeof(bool), typeof(BasePanel), new PropertyMetadata(false));

        public bool AllowVerticalSizing
        {
            get { return (bool)GetValue(AllowVerticalSizingProperty); }
            set { SetValue(AllowVerticalSizingProperty, value); }
        }

        public static readonly DependencyProperty AllowHorizontalSizingProperty = DependencyProperty.Register("AllowHorizontalSizing", typeof(bool), typeof(BasePanel), new PropertyMetadata(false));

        public bool AllowHorizontalSizing
        {
            get { return (bool)GetValue(AllowHorizontalSizingProperty); }
            set { SetValue(AllowHorizontalSizingProperty, value); }
        }

        public static readonly DependencyProperty OrientationProperty = DependencyProperty.Register("Orientation", typeof(Orientation), typeof(BasePanel), new PropertyMetadata(Orientation.Vertical));

        public Orientation Orientation
        {
            get { return (Orientation)GetValue(OrientationProperty); }
            set { SetValue(OrientationProperty, value); }
        }

        public static readonly DependencyProperty IsScrollableProperty = DependencyProperty.Register("IsScrollable", typeof(bool), typeof(BasePanel), new PropertyMetadata(false));

        public bool IsScrollable
        {
            get { return (bool)GetValue(IsScrollableProperty); }
            set { SetValue(IsScrollableProperty, value); }
        }

        /// <summary>
        /// This IsVisible is independent of Visibility: it has no callback, so setting it to false
        /// hides nothing unless something binds Visibility to it. It also hides
        /// UIElement.IsVisible, so a UIElement reference still reads the framework's value.
        /// </summary>
        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.Register("IsVisible", typeof(bool), typeof(BasePanel), new FrameworkPropertyMetadata(true));

        public bool IsVisible
        {
            get { return (bool)GetValue(IsVisibleProperty); }
            set { SetValue(IsVisibleProperty, value); }
        }
    }
}
