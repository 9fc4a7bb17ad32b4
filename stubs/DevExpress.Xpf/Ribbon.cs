// Stand-in for DevExpress.Xpf.Ribbon and the bar manager (not served by any registry): the ribbon window,
// pages and bar items that 130's main view declares, as plain WPF elements.
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using DevExpress.Xpf.Bars;

[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/ribbon", "DevExpress.Xpf.Ribbon")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/bars", "DevExpress.Xpf.Bars")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/editors", "DevExpress.Xpf.Editors")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/grid", "DevExpress.Xpf.Grid")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/core", "DevExpress.Xpf.Core")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/layoutcontrol", "DevExpress.Xpf.LayoutControl")]

namespace DevExpress.Xpf.Bars
{
    public class BarSubItem : BarItem
    {
        public ObservableCollection<BarItem> Items { get; } = new ObservableCollection<BarItem>();
    }

    /// <summary>Holds the bar items of a window around its content.</summary>
    public class BarManager : ContentControl
    {
        public ObservableCollection<BarItem> Items { get; } = new ObservableCollection<BarItem>();
    }
}

namespace DevExpress.Xpf.Ribbon
{
    public enum RibbonQuickAccessToolbarShowMode { Default, ShowAbove, ShowBelow, Hide }

    public class DXRibbonWindow : Window
    {
    }

    public class RibbonPage : FrameworkContentElement
    {
        public object Caption { get; set; }
    }

    [ContentProperty("Pages")]
    public class RibbonPageCategoryBase : FrameworkContentElement
    {
        public ObservableCollection<RibbonPage> Pages { get; } = new ObservableCollection<RibbonPage>();
    }

    public class RibbonDefaultPageCategory : RibbonPageCategoryBase
    {
    }

    public class ApplicationMenu : FrameworkContentElement
    {
        public object BottomPane { get; set; }
    }

    public class RibbonPropertyChangedEventArgs : RoutedEventArgs
    {
        public object OldValue { get; set; }
        public object NewValue { get; set; }
    }

    public delegate void RibbonPropertyChangedEventHandler(object sender, RibbonPropertyChangedEventArgs e);

    /// <summary>The ribbon: page categories, the selected page and the application menu.</summary>
    [ContentProperty("Categories")]
    public class RibbonControl : Control
    {
        private RibbonPage _selectedPage;

        public ObservableCollection<RibbonPageCategoryBase> Categories { get; } = new ObservableCollection<RibbonPageCategoryBase>();

        public ApplicationMenu ApplicationMenu { get; set; }

        public RibbonQuickAccessToolbarShowMode ToolbarShowMode { get; set; }

        public RibbonPage SelectedPage
        {
            get { return _selectedPage; }
            set
            {
                if (ReferenceEquals(_selectedPage, value)) return;
                var args = new RibbonPropertyChangedEventArgs { OldValue = _selectedPage, NewValue = value };
                _selectedPage = value;
                SelectedPageChanged?.Invoke(this, args);
            }
        }

        public event RibbonPropertyChangedEventHandler SelectedPageChanged;
    }
}
