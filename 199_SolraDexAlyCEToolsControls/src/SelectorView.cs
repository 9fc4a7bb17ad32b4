using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using SolraDex.AlyCE.Tools.Controls.View;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.Tools.Controls.SelectorView
{
    /// <summary>
    /// A column of a selector list: the bound field (empty for the item itself) and its header.
    /// </summary>
    public class GridColumnSV
    {
        public GridColumnSV(string fieldName, string header)
        {
            FieldName = fieldName;
            Header = header;
        }

        public string FieldName { get; private set; }
        public string Header { get; private set; }
    }

    /// <summary>
    /// Dialog that lists items to pick one: the loaded list, its columns and the selected item,
    /// which must be chosen before the dialog can be confirmed.
    /// </summary>
    public abstract class SelectorViewModel<TItem, TList> : SelectorEventsViewModel
        where TList : IEnumerable<TItem>
    {
        private ObservableCollection<GridColumnSV> _columns;
        private TList _loadedList;
        private TItem _selectedProperty;

        protected SelectorViewModel()
        {
        }

        protected SelectorViewModel(TList list)
        {
            _loadedList = list;
        }

        public ObservableCollection<GridColumnSV> Columns
        {
            get { return _columns; }
            set { _columns = value; OnPropertyChanged("Columns"); }
        }

        public TList LoadedList
        {
            get { return _loadedList; }
            set { _loadedList = value; OnPropertyChanged("LoadedList"); }
        }

        public TItem SelectedProperty
        {
            get { return _selectedProperty; }
            set { _selectedProperty = value; OnPropertyChanged("SelectedProperty"); }
        }

        public override bool CanConfirm()
        {
            return SelectedProperty != null;
        }
    }

    /// <summary>
    /// Shows a selector view model: a read-only grid with its columns, bound to the loaded list and
    /// the selected item; a double click on a row reports the choice.
    /// </summary>
    public class SelectorView : BaseView
    {
        private readonly DataGrid _grid;

        public SelectorView()
        {
            _grid = new DataGrid { AutoGenerateColumns = false, IsReadOnly = true, SelectionMode = DataGridSelectionMode.Single };
            _grid.SetBinding(ItemsControl.ItemsSourceProperty, new Binding("LoadedList"));
            _grid.SetBinding(System.Windows.Controls.Primitives.Selector.SelectedItemProperty, new Binding("SelectedProperty") { Mode = BindingMode.TwoWay });
            _grid.MouseDoubleClick += Grid_MouseDoubleClick;
            Content = _grid;
            DataContextChanged += (s, e) => BuildColumns();
        }

        private void BuildColumns()
        {
            _grid.Columns.Clear();
            var columns = GetColumns(DataContext);
            if (columns == null) return;
            foreach (var c in columns)
                _grid.Columns.Add(new DataGridTextColumn
                {
                    Header = c.Header,
                    Binding = new Binding(string.IsNullOrEmpty(c.FieldName) ? "." : c.FieldName)
                });
        }

        private static IEnumerable<GridColumnSV> GetColumns(object viewModel)
        {
            var prop = viewModel == null ? null : viewModel.GetType().GetProperty("Columns");
            return prop == null ? null : prop.GetValue(viewModel, null) as IEnumerable<GridColumnSV>;
        }

        private void Grid_MouseDoubleClick(object sender, MouseButtonEventArgs e)
        {
            var vm = DataContext as SelectorEventsViewModel;
            if (vm != null && _grid.SelectedItem != null) vm.SelectionDone();
        }
    }
}
