using System.Collections;
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    /// <summary>
    /// Code/description lookup control; ColumnsSource gives the lookup grid's columns (see
    /// CodeDescription.LOOKUP_CONTROL_TEMPLATE).
    /// </summary>
    public class CodeDescription_old : Control
    {
        public static readonly DependencyProperty ColumnsSourceProperty =
            DependencyProperty.Register("ColumnsSource", typeof(IEnumerable), typeof(CodeDescription_old));

        public IEnumerable ColumnsSource
        {
            get { return (IEnumerable)GetValue(ColumnsSourceProperty); }
            set { SetValue(ColumnsSourceProperty, value); }
        }
    }
}
