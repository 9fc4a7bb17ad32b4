using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.Tools.Controls.View
{
    /// <summary>Base of the editor's views.</summary>
    public class BaseView : UserControl
    {
    }
}

namespace SolraDex.AlyCE.Tools.Controls
{
    /// <summary>Window that shows a view as a modal dialog.</summary>
    public class DialogView : Window
    {
    }
}
