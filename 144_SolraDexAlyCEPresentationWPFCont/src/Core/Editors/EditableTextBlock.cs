using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Core.Editors
{
    /// <summary>
    /// Text that is shown as a block in view mode and can be edited in edit mode.
    /// </summary>
    public class EditableTextBlock : TextBox
    {
        public enum EditableTextBlockMode
        {
            ViewMode,
            EditMode
        }

        public static readonly DependencyProperty ModeProperty =
            DependencyProperty.Register("Mode", typeof(EditableTextBlockMode), typeof(EditableTextBlock),
                new PropertyMetadata(EditableTextBlockMode.ViewMode, OnModeChanged));

        public EditableTextBlockMode Mode
        {
            get { return (EditableTextBlockMode)GetValue(ModeProperty); }
            set { SetValue(ModeProperty, value); }
        }

        public EditableTextBlock()
        {
            IsReadOnly = true;
        }

        private static void OnModeChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((EditableTextBlock)d).IsReadOnly = (EditableTextBlockMode)e.NewValue == EditableTextBlockMode.ViewMode;
        }
    }
}
