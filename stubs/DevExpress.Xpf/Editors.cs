// Stand-in for DevExpress.Xpf.Editors and DevExpress.Xpf.LayoutControl (not served by any registry):
// the editor and layout classes that 130 and 144 name, as plain WPF controls.
using System.Windows;
using System.Windows.Controls;

namespace DevExpress.Xpf.Editors.Settings
{
    public abstract class BaseEditSettings : FrameworkContentElement
    {
    }

    public class TextEditSettings : BaseEditSettings
    {
    }
}

namespace DevExpress.Xpf.Editors
{
    /// <summary>Base of the editors; EditCore is the element that does the editing.</summary>
    public class BaseEdit : Control
    {
        public static readonly DependencyProperty EditValueProperty =
            DependencyProperty.Register("EditValue", typeof(object), typeof(BaseEdit),
                new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault));

        public object EditValue
        {
            get { return GetValue(EditValueProperty); }
            set { SetValue(EditValueProperty, value); }
        }

        public FrameworkElement EditCore { get; set; }
    }

    public class TextEdit : BaseEdit
    {
    }

    public class ComboBoxEdit : BaseEdit
    {
    }

    public class ListBoxEdit : BaseEdit
    {
    }

    public class ProgressBarEdit : BaseEdit
    {
    }
}

namespace DevExpress.Xpf.LayoutControl
{
    public class LayoutItem : ContentControl
    {
        public object Label { get; set; }
    }

    /// <summary>A group of layout items, stacked vertically or horizontally, with an optional header.</summary>
    public class LayoutGroup : StackPanel
    {
        public object Header { get; set; }
    }
}
