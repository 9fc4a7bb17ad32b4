// Stand-in for DevExpress.Xpf.Core, DevExpress.Utils and DevExpress.XtraGrid (not served by any registry):
// the base types and enums that 130 and 144 use. WPF does not run here; these only let the callers compile.
using System.Collections;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
}

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Value, DisplayText, Custom }
}

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { None, Default, Information, Warning, Critical, User1, User2, User3, User4, User5, User6, User7, User8, User9 }
}

namespace DevExpress.Xpf.Core
{
    public class CancelRoutedEventArgs : RoutedEventArgs
    {
        public bool Cancel { get; set; }
    }

    public delegate void CancelRoutedEventHandler(object sender, CancelRoutedEventArgs e);
}

namespace DevExpress.Xpf.Core.Native
{
    /// <summary>Walks the visual tree below a root depth-first, the root first.</summary>
    public class VisualTreeEnumerator : IEnumerator
    {
        private readonly DependencyObject _root;
        private readonly Stack<DependencyObject> _stack = new Stack<DependencyObject>();
        private DependencyObject _current;

        public VisualTreeEnumerator(DependencyObject root)
        {
            _root = root;
            Reset();
        }

        public DependencyObject Current => _current;

        object IEnumerator.Current => _current;

        public bool MoveNext()
        {
            if (_stack.Count == 0)
            {
                _current = null;
                return false;
            }
            _current = _stack.Pop();
            if (_current is Visual || _current is System.Windows.Media.Media3D.Visual3D)
            {
                int count = VisualTreeHelper.GetChildrenCount(_current);
                for (int i = count - 1; i >= 0; i--)
                    _stack.Push(VisualTreeHelper.GetChild(_current, i));
            }
            return true;
        }

        public void Reset()
        {
            _stack.Clear();
            _current = null;
            if (_root != null) _stack.Push(_root);
        }
    }
}
