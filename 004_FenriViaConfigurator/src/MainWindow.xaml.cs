/*
 * Runs the configurator's main window: it builds a fixed list of menu items, binds itself as data
 * context and shows the selected item's panel in the hosted frame. Choosing an item that needs Web
 * API authentication first requires the service to be started (or console mode to be on) and a
 * successful authentication; otherwise the previous selection is restored later on the dispatcher.
 * Ctrl+Shift+F1 toggles switchable items and the console-mode flag, and the help command writes an
 * embedded PDF to a temp file and opens it. TitleBar follows the selected item's description.
 */
namespace FenriVia.Configurator
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Diagnostics.CodeAnalysis;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.Remoting.Contexts;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Markup;
    using System.Windows.Threading;
    using FenriVia.Configurator.Controls;
    using FenriVia.Configurator.MenuItems;
    using FenriVia.Configurator.MenuItems.Base;
    using FenriVia.Configurator.Utilities;
    using FenriVia.Configurator.ViewModels.Base;
    using Microsoft.Win32;

    public partial class MainWindow : Window, INotifyPropertyChanged, IOwnerProvider
    {
        private IMenuItem _selectedMenuItem;

        public MainWindow()
        {
            InitializeComponent();
          
            // In the designer, only the XAML is loaded; menu items, commands, the title and the
            // frame hook are skipped.
            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            // Lets bindings in the window resolve MenuItems, SelectedMenuItem, TitleBar and the
            // commands on this instance.
            DataContext = this;

            // List order is menu order; items created with IsActive=false start inactive, and each
            // receives this window as its owner provider.
            IList<IMenuItem> initialItems = new List<IMenuItem>
            {
                new EnvsConfigurationMenuItem(this),
                new GeneralConfigurationMenuItem(this),
                new AdvancedConfigurationMenuItem(this){IsActive=false},
                new UsersAuthorizationMenuItem(this),
                new UsersConfigurationMenuItem(this){IsActive=false},
                new ClaimsConfigurationMenuItem(this){IsActive=false},
                new UserClaimsConfigurationMenuItem(this){IsActive=false},
                new GMEConfigurationMenuItem(this){IsActive=false}
            };

            this.MenuItems = new ObservableCollection<IMenuItem>(initialItems);

            ChangeVisibilityCommand = new DelegateCommand(ChangeVisibilityCommandExecute, ChangeVisibilityCommandCanExecute);
            HelpCommand = new DelegateCommand(HelpCommandExecute);

            CommandBinding cb = new CommandBinding(ChangeVisibilityCommand);
            this.CommandBindings.Add(cb);
            
            // Ctrl+Shift+F1 runs the visibility toggle; it has no menu entry.
            InputBinding ib = new InputBinding(ChangeVisibilityCommand, new KeyGesture(Key.F1, ModifierKeys.Control | ModifierKeys.Shift));
            this.InputBindings.Add(ib);


            // The title shows the file version of the running assembly.
            FileVersionInfo fvi = FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly().Location);
            String version = fvi.FileVersion;

            this.Title = string.Format("FenriVia Configuration Tool V{0}", version);

            // Refreshes TitleBar once the frame finishes loading a panel's content.
            MainFrame.LoadCompleted += new System.Windows.Navigation.LoadCompletedEventHandler(this.OnContentLoaded);

        }

        public ObservableCollection<IMenuItem> MenuItems
        {
            get;
            set;
        }

        public IMenuItem SelectedMenuItem
        {
            get {
                return this._selectedMenuItem;
            }

            set
            {
               // Kept so a refused selection can be put back.
               IMenuItem currVal = this._selectedMenuItem;

                if (Object.Equals(_selectedMenuItem, value))
                    return;

                // Stored before the checks, so until CancelSelection's dispatcher call runs, the
                // getter returns the refused item.
                _selectedMenuItem = value;
                if (value != null && value.WebApiAuthenticationNeeded)
                {
                    // In console mode the service-started check is skipped and only authentication
                    // is required.
                    if (!(new WebApiInstallator()).IsStarted() && !ServiceUtility.IsServiceInConsoleMode)
                    {
                        Debug.WriteLine("Service not started: selection Cancelled.");
                        MessageBox.Show("Installare e/o avviare il servizio prima di procedere alla configurazione di utenti e ambienti.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation);
                        // The revert is queued rather than done here, so a bound selector that is
                        // still pushing the new value gets the old one back afterwards.
                        CancelSelection(currVal);
                        return;
                    }


                    if (!ServiceUtility.TryAuthenticate(this))
                    {
                        Debug.WriteLine("Authentication failed: selection Cancelled.");
                        CancelSelection(currVal);
                        return;
                    }
                }

                _selectedMenuItem = value;
                this.OnPropertyChanged("SelectedMenuItem");
                // A null selection shows no panel but still raises both change notifications.
                if (_selectedMenuItem != null)
                    _selectedMenuItem.ShowPanel();

                // TitleBar is derived from SelectedMenuItem, so it is re-raised whenever the
                // selection changes.
                this.OnPropertyChanged("TitleBar");
            }
        }

        private void CancelSelection(IMenuItem origValue)
        {
            // ContextIdle runs the revert after pending input and binding work; it sets the field
            // directly, so the service and authentication checks are not repeated.
            Application.Current.Dispatcher.BeginInvoke(
                 new Action(() =>
                    {
                        Debug.WriteLine("Dispatcher BeginInvoke Setting SelectedUser.");
                        _selectedMenuItem = origValue;
                        OnPropertyChanged("SelectedMenuItem");
                    }), DispatcherPriority.ContextIdle, null);
            
        }

        public void OnContentLoaded(object sender, System.Windows.Navigation.NavigationEventArgs e)
        {
            this.OnPropertyChanged("TitleBar");
        }

        public ICommand ChangeVisibilityCommand { get; internal set; }

        public void ChangeVisibilityCommandExecute(object obj)
        {
            // Only items implementing ICanSwitchVisibility are affected; the rest keep their
            // visibility.
            var toSwitch = MenuItems.Where(x => x is ICanSwitchVisibility).Cast<ICanSwitchVisibility>();
            foreach (var m in toSwitch)
                m.SwitchVisibility();
            // Flipping this flag also changes the gate in the SelectedMenuItem setter.
            ServiceUtility.IsServiceInConsoleMode = !ServiceUtility.IsServiceInConsoleMode;
        }
   
        public bool ChangeVisibilityCommandCanExecute(object obj)
        {
            // The shortcut is always enabled.
            return true;
        }

        public string TitleBar
        {
            get
            {
                if (SelectedMenuItem==null)
                    return null;
                return SelectedMenuItem.Description;
            }
        }

        public ICommand HelpCommand { get; internal set; }

        public void HelpCommandExecute(object obj)
        {
            // The .pdf extension lets Process.Start open the file with the system's PDF handler.
            string tempFilePath = Path.ChangeExtension(Path.GetTempFileName(),".pdf");

            byte[] resource = Properties.Resources.Help;
            using (var ms = new MemoryStream(resource))
            using (var fs = new FileStream(tempFilePath, FileMode.OpenOrCreate))
            {
                ms.WriteTo(fs);
                fs.Close();
                ms.Close();
                // Started after the stream is closed, so the viewer reads a complete file.
                Process.Start(tempFilePath);
            }
        }

        public Frame ParentFrame { get { return MainFrame; } }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raises PropertyChanged for the given property.
        /// </summary>
        /// <param name="propertyName">Name of property on which this function is invoked</param>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // Copied to a local so a handler removed between the null check and the call can't
            // cause a null invocation.
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null)
            {
                var e = new PropertyChangedEventArgs(propertyName);
                handler(this, e);
            }
        }


        private void Window_Loaded(object sender, RoutedEventArgs e)
        {
            // Goes through the setter, so the same service and authentication checks apply;
            // SingleOrDefault gives null if no such item exists and throws if there are several.
            this.SelectedMenuItem = (this.MenuItems.SingleOrDefault(x => x is FenriVia.Configurator.MenuItems.EnvsConfigurationMenuItem));
        }
    }
}
