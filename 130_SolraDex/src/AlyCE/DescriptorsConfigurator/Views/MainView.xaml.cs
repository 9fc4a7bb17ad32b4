/*
 * Code-behind for the main ribbon window. The constructor sets the string resource culture, then
 * builds and initializes a MainViewModel and makes it the DataContext. When the ribbon page
 * changes, the page name picks a section on that view model, and a refused switch restores the
 * previous page. The activation handlers keep an open DialogView on top, and on the first
 * activation with no other window open the bSelectBiz command runs once.
 */
using System;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.Helpers;
using SolraDex.AlyCE.DescriptorsConfigurator.Localizations;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.Views.Dialogs;
using SolraDex.AlyCE.MetaData.AliasedDataEntries;
using SolraDex.AlyCE.MetaData.Components;
using SolraDex.AlyCE.Tools.Controls;
using SolraDex.AlyCE.Tools.Controls.Core.Helpers;
using DevExpress.Xpf.Ribbon;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    /// <summary>
    /// Interaction logic for MainView.xaml
    /// </summary>
    public partial class MainView
    {
        /// <summary>
        /// Set once the bSelectBiz command has run, so later activations skip it.
        /// </summary>
        private bool _seenDialog = false;

        public MainView()
        {
            // Set before InitializeComponent so that localized strings looked up from here on use
            // the current culture.
            Strings.Culture = System.Globalization.CultureInfo.CurrentCulture;
            InitializeComponent();

            MainViewModel mainViewModel = new MainViewModel();
            mainViewModel.Init();
            WindowState = WindowState.Maximized;

            DataContext = mainViewModel;
        }

        public void ribbonControl_SelectedPageChanged(object sender, RibbonPropertyChangedEventArgs e)
        {
            bool validationResult = true;

            if (DataContext != null)
            {
                // A page name not listed here leaves validationResult true, so the new page stays
                // selected.
                if (ribbonControl.SelectedPage.Name == "Home")
                    validationResult = ((MainViewModel)DataContext).SelectSection(SectionEnum.Descriptors);
                else if (ribbonControl.SelectedPage.Name == "ComponentGroup")
                    validationResult = ((MainViewModel)DataContext).SelectSection(SectionEnum.Components);
                else if (ribbonControl.SelectedPage.Name == "RangeItem")
                    validationResult = ((MainViewModel)DataContext).SelectSection(SectionEnum.AliasedDataEntries);
                else if (ribbonControl.SelectedPage.Name == "DeserLevelTab")
                    validationResult = ((MainViewModel)DataContext).SelectSection(SectionEnum.DescriptorDeserialization);

                // SelectSection returning false vetoes the switch, and the page from e.OldValue is
                // selected again.
                if (!validationResult)
                    ribbonControl.SelectedPage = e.OldValue as RibbonPage;

                ribbonControl.UpdateLayout();
            }
        }

        private void Exit_Click(object sender, RoutedEventArgs e)
        {
            Close();
        }

        private void DXRibbonWindow_Activated(object sender, EventArgs e)
        {
            // A count above one means another window is open besides this one, and only the first
            // DialogView found is raised, made topmost and focused.
            if (Application.Current.Windows.Count > 1)
            {
                foreach (object w in Application.Current.Windows)
                {
                    if (w is DialogView)
                    {
                        (w as DialogView).BringIntoView();
                        (w as DialogView).Topmost = true;
                        (w as DialogView).Focus();
                        break;
                    }
                }
            }
            else
            {
                BringIntoView();
                // Runs only when no other window is open and the command is bound, and then only
                // on the first such activation.
                if (bSelectBiz.Command != null && !_seenDialog)
                {
                    bSelectBiz.Command.Execute(null);
                    _seenDialog = true;
                }
            }
        }

        protected override void OnDeactivated(EventArgs e)
        {
            // Clears Topmost on the first DialogView while this window is inactive, and
            // DXRibbonWindow_Activated sets it again on the next activation.
            if (Application.Current.Windows.Count > 1)
            {
                foreach (object w in Application.Current.Windows)
                {
                    if (w is DialogView)
                    {
                        (w as DialogView).Topmost = false;
                        break;
                    }
                }
            }

            base.OnDeactivated(e);
        }

        private void DXRibbonWindow_Loaded(object sender, RoutedEventArgs e)
        {
            ribbonControl.ToolbarShowMode = RibbonQuickAccessToolbarShowMode.ShowBelow;
        }
    }
}
