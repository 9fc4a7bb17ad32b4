// Stand-in for DevExpress.Xpf.Bars (not served by any registry): the bar items that 130 and 144 name.
using System.Windows;
using System.Windows.Input;

namespace DevExpress.Xpf.Bars
{
    public abstract class BarItem : FrameworkContentElement
    {
        public object Content { get; set; }
        public ICommand Command { get; set; }
        public object CommandParameter { get; set; }
    }

    public class BarButtonItem : BarItem
    {
    }
}
