/*
 * Builds the user-claims page's tabs in code, one for each environment model. Each tab takes its
 * model as DataContext, shows the model's EnvDesc as its header, and holds a grid of claim rows
 * above two delete buttons bound to the model's commands. InitTabs replaces all tabs from a
 * sequence, while AddTab appends one. Both go through CreateTabItem, so tabs made either way look
 * and bind alike.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Threading;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Support;

namespace SolnoVio.Configuration
{
    public class UserClaimsUIService : UIService, IUserClaimsUIService
    {
        /// <summary>
        /// Page whose tabControl receives the tabs, which is why the constructor requires it.
        /// </summary>
        private readonly UserClaimsConfigurationPage _page;

        public UserClaimsUIService(UserClaimsConfigurationPage page) : base(page)
        {
            if (page == null) 
            {
                throw new ArgumentNullException("page");
            }

            _page = page;
        }

        public void InitTabs(IEnumerable<UserClaimsModelForEnv> data)
        {
            if (data == null) 
            {
                return;
            }

            // Dispatcher processing stays suspended until the using block disposes, so clearing
            // and re-adding happen as one batch. A null sequence leaves the existing tabs
            // untouched.
            using (Dispatcher.CurrentDispatcher.DisableProcessing()) 
            {
                var tabItems = _page.tabControl.Items;

                // Old tabs are dropped first, so repeated calls do not duplicate them; an empty
                // sequence leaves no tabs.
                tabItems.Clear();

                foreach (var item in data)
                {
                    var tabItem = CreateTabItem();

                    tabItem.DataContext = item;

                    tabItems.Add(tabItem);
                }
            }
        }

        public void AddTab(UserClaimsModelForEnv item)
        {
            if (item == null) 
            {
                return;
            }

            using (Dispatcher.CurrentDispatcher.DisableProcessing()) 
            {
                var tabItems = _page.tabControl.Items;

                var tabItem = CreateTabItem();

                tabItem.DataContext = item;

                tabItems.Add(tabItem);
            }
        }

        private static TabItem CreateTabItem()
        {
            var tabItem = new TabItem();

            // The header is bound rather than copied, so it resolves against the DataContext
            // assigned after creation.
            BindingOperations.SetBinding(tabItem, HeaderedContentControl.HeaderProperty, new Binding(@"EnvDesc"));
        
            tabItem.Content = CreateContent();

            return tabItem;
        }

        private static Panel CreateContent()
        {
            var dockPanel = new DockPanel();

            var buttonPanel = new StackPanel
            {
                Orientation = Orientation.Horizontal,

                Height = 30,

                Margin = new Thickness(2)
            };

            // The button row is docked to the bottom and added before the grid, so it claims its
            // strip first and the grid, as last child, fills the rest.
            DockPanel.SetDock(buttonPanel, Dock.Bottom);

            dockPanel.Children.Add(buttonPanel);

            var deleteRowButton = new Button
            {
                Width = 80,

                Content = "Elimina",
            
                Margin = new Thickness(2)
            };
        
            buttonPanel.Children.Add(deleteRowButton);

            // Commands resolve against the tab's DataContext, so each tab's buttons act on that
            // tab's own model.
            deleteRowButton.SetBinding(ButtonBase.CommandProperty, new Binding(@"DeleteRowCommand"));

            var deleteAllButton = new Button
            {
                Width = 80,

                Content = "Elimina tutto",
            
                Margin = new Thickness(2)
            };
        
            buttonPanel.Children.Add(deleteAllButton);

            deleteAllButton.SetBinding(ButtonBase.CommandProperty, new Binding(@"DeleteAllCommand"));

            var dataGrid = CreateDataGrid();

            DockPanel.SetDock(dataGrid, Dock.Top);

            dockPanel.Children.Add(dataGrid);

            return dockPanel;
        }

        private static DataGrid CreateDataGrid()
        {
            var dataGrid = new DataGrid
            {
                Margin = new Thickness(5), 

                RowHeight = 25,

                AutoGenerateColumns = false,

                CanUserAddRows = false
            };

            // With AutoGenerateColumns off, these columns are the only ones. Only Valore is
            // editable; ClaimId is hidden but still bound.
            var columns = dataGrid.Columns;

            columns.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(50),

                Header = @"Id",

                IsReadOnly = true,

                Binding = new Binding(@"Id")
            });

            columns.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(150),

                Header = @"ClaimId",

                IsReadOnly = true,

                Visibility = Visibility.Hidden,

                Binding = new Binding(@"ClaimId")
            });

            columns.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(200),

                Header = @"Descrizione",

                IsReadOnly =  true,

                Binding = new Binding(@"ClaimDescr")
            });

            columns.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(200),

                Header = @"Valore",

                Binding = new Binding(@"ClaimValue")
            });

            // Binding to "." makes the tab's model itself the row source; the selected row flows
            // back to its SelectedRow property.
            dataGrid.SetBinding(ItemsControl.ItemsSourceProperty, new Binding("."));

            dataGrid.SetBinding(Selector.SelectedItemProperty, new Binding(@"SelectedRow"));

            return dataGrid;
        }
    }
}
