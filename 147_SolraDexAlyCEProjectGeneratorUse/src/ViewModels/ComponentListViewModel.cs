/*
 * Backs a searchable pick-list dialog. The supplied names are copied into an observable collection
 * whose default collection view is filtered case-insensitively by Filter. Changing ComponentName
 * re-evaluates whether SetComponent may run. SetComponent and Close both end the dialog by raising
 * RequestClose, with true and false respectively; a window listening through
 * IRequestCloseViewModel turns that flag into its dialog result.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
    using Commands;
    using Commands.Infrastructure;
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Data;
    using System.Windows.Input;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using Infrastructure;
    using System;

    /// <summary>
    /// Component list.
    /// </summary>
    public class ComponentListViewModel : BaseViewModel, IRequestCloseViewModel
    {
        /// <summary>
        /// Component list.
        /// </summary>
        public ObservableCollection<string> Components { get; private set; }
        
        /// <summary>
        /// Component list view.
        /// </summary>
        private readonly ICollectionView _componentListView;

        /// <summary>
        /// Filter.
        /// </summary>
        private string _filter;
        
        /// <summary>
        /// Gets or sets the filter.
        /// </summary>
        public string Filter
        {
            get { return _filter; }
            set
            {
                if (_filter != value)
                {
                    _filter = value;
                    // The view re-runs the filter predicate, which reads Filter, so the new value
                    // must be stored before Refresh is called.
                    _componentListView.Refresh();
                    OnPropertyChanged("Filter");
                }
            }
        }

        /// <summary>
        /// Component name.
        /// </summary>
        private string _componentName;

        /// <summary>
        /// Gets or sets the component name.
        /// </summary>
        public string ComponentName
        {
            get { return _componentName; }
            set
            {
                if (_componentName != value)
                {
                    _componentName = value;
                    OnPropertyChanged("ComponentName");

                    // Lets bound buttons re-query CanExecuteSetComponent, which only enables
                    // setting the component once the name has a non-whitespace character.
                    this.SetComponent.RaiseCanExecuteChanged();
                }
            }
        }

        /// <summary>
        /// Setting the component
        /// </summary>
        public IDelegateCommand SetComponent { get; set; }

        /// <summary>
        /// Close
        /// </summary>
        public IDelegateCommand Close { get; set; }

        /// <summary>
        /// Move to bottom.
        /// </summary>
        public IDelegateCommand MoveToBottom { get; set; }

        /// <summary>
        /// Selected index.
        /// </summary>
        private int _selectedIndex;

        /// <summary>
        /// Gets or sets the selected index.
        /// </summary>
        public int SelectedIndex
        {
            get { return _selectedIndex; }
            set
            {
                if (_selectedIndex != value)
                {
                    _selectedIndex = value;
                    OnPropertyChanged("SelectedIndex");
                }
            }
        }

        /// <summary>
        /// Component list view model
        /// </summary>
        /// <param name="componentList">Component list.</param>
        public ComponentListViewModel(IEnumerable<string> componentList)
        {
            // The commands are created first because the ComponentName setter calls
            // SetComponent.RaiseCanExecuteChanged.
            this.SetComponent  = new DelegateCommand(ExecuteSetComponent, CanExecuteSetComponent);
            this.Close         = new DelegateCommand(ExecuteClose);
            
            this.Components = new ObservableCollection<string>(componentList);

            // The default view is shared by every binding to Components, so the filter set here
            // applies to each bound list.
            _componentListView = CollectionViewSource.GetDefaultView(Components);
            // A null or empty Filter keeps all items; otherwise both sides are upper-cased, so
            // Filter "btn" keeps "ButtonBar" because "BUTTONBAR" contains "BTN". Items are cast to
            // string.
            _componentListView.Filter = el => string.IsNullOrEmpty(this.Filter)
                                              || ((string)el).ToUpperInvariant().Contains(this.Filter.ToUpperInvariant());

            this.MoveToBottom = new DelegateCommand(ExecuteMoveToBottom, CanExecuteMoveToBottom);

            // The field starts at 0, so setting -1 raises the change and a bound selector shows no
            // selection.
            ResetSelectedIndex();
        }

        private void ResetSelectedIndex()
        {
            this.SelectedIndex = -1;
        }

        private bool CanExecuteMoveToBottom(object obj)
        {
            // Disabled when the filter hides every item.
            return !_componentListView.IsEmpty;
        }

        private void ExecuteMoveToBottom(object obj)
        {
            // Makes the first item that passes the filter current, then moves keyboard focus to
            // the next element in tab order.
            _componentListView.MoveCurrentToFirst();
            this.MoveFocus(FocusNavigationDirection.Next);
        }

        private void MoveFocus(FocusNavigationDirection direction)
        {
            // If the focused element is not a UIElement, or nothing has focus, focus does not
            // move.
            var element = Keyboard.FocusedElement as UIElement;
            if (element != null)
            {
                element.MoveFocus(new TraversalRequest(direction));
            }
        }

        private void ExecuteClose(object obj)
        {
            this.OnRequestClose(false);
        }

        private bool CanExecuteSetComponent(object obj)
        {
            return !string.IsNullOrWhiteSpace(ComponentName);
        }

        private void ExecuteSetComponent(object obj)
        {
            this.OnRequestClose(true);
        }     

        public event EventHandler<bool> RequestClose;

        private void OnRequestClose(bool dialogResult)
        {
            // Copying the delegate first means a handler removed between the null check and the
            // call cannot cause a null invocation.
            var handler = RequestClose;
            if (handler != null) handler(this, dialogResult);
        }
    }
}
