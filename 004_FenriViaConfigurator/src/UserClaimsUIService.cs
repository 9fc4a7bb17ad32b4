/*
 * Builds the claims page's tab control in code, one tab per environment model. InitTabs replaces
 * every tab, while AddTab appends one. Both create tabs through CreateTabItem, which calls
 * CreateContent, which calls CreateDataGrid. All bindings in that chain are relative, so the
 * header, both delete buttons, the grid rows and the grid selection resolve against the
 * UserClaimsModelForEnv set as the tab's DataContext.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Support;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Data;
using System.Windows.Threading;

namespace FenriVia.Configurator
{
    public class UserClaimsUIService : UIService, IUserClaimsUIService
    {
        /// <summary>
        /// Source of the tabControl that both tab methods fill.
        /// </summary>
        private readonly UserClaimsConfigurationPage _page;

        public UserClaimsUIService(UserClaimsConfigurationPage page)
            : base(page)
        {
            if (page == null)
                throw new ArgumentNullException(nameof(page));

            _page = page;
        }

        /// <summary>
        /// A null argument leaves the current tabs untouched; an empty sequence clears them all.
        /// </summary>
        public void InitTabs(IEnumerable<UserClaimsModelForEnv> data)
        {
            if (data == null)
                return;

            var dispatcher = Dispatcher.CurrentDispatcher;
            // Dispatcher processing stays suspended while tabs are cleared and added, so queued
            // work does not run between the individual changes.
            using (dispatcher.DisableProcessing())
            {
                var tabControl = _page.tabControl;
                var items = tabControl.Items;
                items.Clear();
                foreach (var row in data)
                {
                    var tab = CreateTabItem();
                    // Setting the row as DataContext is what makes every relative binding inside
                    // the tab resolve against that environment.
                    tab.DataContext = row;
                    items.Add(tab);
                }
            }
        }

        /// <summary>
        /// Unlike InitTabs, this appends without clearing, and a null item adds nothing.
        /// </summary>
        public void AddTab(UserClaimsModelForEnv item)
        {
            if (item == null)
                return;

            var dispatcher = Dispatcher.CurrentDispatcher;
            using (dispatcher.DisableProcessing())
            {
                var tabControl = _page.tabControl;
                var items = tabControl.Items;
                var tab = CreateTabItem();
                tab.DataContext = item;
                items.Add(tab);
            }
        }

        private static TabItem CreateTabItem()
        {
            var template = new TabItem();
            // The tab header shows the environment description of the tab's DataContext.
            template.SetBinding(TabItem.HeaderProperty, new Binding
                {
                    Path = new PropertyPath(nameof(UserClaimsModelForEnv.EnvDesc))
                });

            template.Content = CreateContent();
            return template;
        }



        /// <summary>
        /// A DockPanel with a bottom strip holding the Elimina and Elimina tutto buttons, and the
        /// data grid added last so it takes the remaining space.
        /// </summary>
        private static Panel CreateContent()
        {
            var dockPanel = new DockPanel();
            var stackPanel = new StackPanel
            {
                Orientation = Orientation.Horizontal,
                Height = 30,
                Margin = new System.Windows.Thickness(2)
            };
            DockPanel.SetDock(stackPanel, Dock.Bottom);
            dockPanel.Children.Add(stackPanel);
            var deleteButton = new Button
            {
                Width = 80,
                Content = "Elimina",
                Margin = new System.Windows.Thickness(2)
            };
            stackPanel.Children.Add(deleteButton);
            // The command comes from the tab's model, so each tab deletes only within its own
            // environment.
            deleteButton.SetBinding(Button.CommandProperty, new Binding
            {
                Path = new PropertyPath(nameof(UserClaimsModelForEnv.DeleteRowCommand))
            });
            var deleteAllButton = new Button
            {
                Width = 80,
                Content = "Elimina tutto",
                Margin = new System.Windows.Thickness(2)

            };
            stackPanel.Children.Add(deleteAllButton);
            deleteAllButton.SetBinding(Button.CommandProperty, new Binding
            {
                Path = new PropertyPath(nameof(UserClaimsModelForEnv.DeleteAllCommand))
            });
            var dg = CreateDataGrid();
            DockPanel.SetDock(dg, Dock.Top);
            dockPanel.Children.Add(dg);
            return dockPanel;
        }

        private static DataGrid CreateDataGrid()
        {
            // Columns are defined by hand and users cannot add rows, so new claims only come from
            // the model.
            var dg = new DataGrid
            {
                Margin = new System.Windows.Thickness(5),
                RowHeight = 25,
                AutoGenerateColumns = false,
                CanUserAddRows = false
            };

            var cols = dg.Columns;
            cols.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(50),
                Header = "Id",
                IsReadOnly = true,
                Binding = new Binding("Id")
            });
            // ClaimId is bound but hidden; only Id, description and the editable value are shown.
            cols.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(150),
                Header = "ClaimId",
                IsReadOnly = true,
                Binding = new Binding("ClaimId"),
                Visibility = System.Windows.Visibility.Hidden
            });
            cols.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(200),
                Header = "Descrizione",
                IsReadOnly = true,
                Binding = new Binding("ClaimDescr")
            });
            // Valore is the only column without IsReadOnly, so it is the only value users can
            // edit.
            cols.Add(new DataGridTextColumn
            {
                Width = new DataGridLength(200),
                Header = "Valore",
                Binding = new Binding("ClaimValue")
            });
            // The path "." binds the grid to the DataContext itself, so the tab's model is used
            // directly as the row collection.
            dg.SetBinding(ItemsControl.ItemsSourceProperty, new Binding("."));
            // Binding the selection to SelectedRow lets the model see which row the user picked.
            dg.SetBinding(Selector.SelectedItemProperty, new Binding(nameof(UserClaimsModelForEnv.SelectedRow)));
            return dg;
        }
    }
}
