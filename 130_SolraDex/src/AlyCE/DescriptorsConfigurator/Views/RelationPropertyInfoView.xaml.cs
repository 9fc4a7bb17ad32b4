/*
 * Code-behind for a BaseView-derived WPF view that adds one keyboard handler, letting the user
 * clear a DevExpress lookup editor's selection from the keyboard.
 */
using Microsoft.Win32;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using DevExpress.Mvvm.UI;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using DevExpress.Xpf.Editors;
using SolraDex.AlyCE.Tools.Controls.View;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    /// <summary>
    /// Interaction logic for RelationPropertyInfoView.xaml
    /// </summary>
    public partial class RelationPropertyInfoView : BaseView
    {
        public RelationPropertyInfoView()
        {
            InitializeComponent();
        }

        private void avalaibleDlevelsLookup_KeyUp(object sender, KeyEventArgs e)
        {
            // With no auto-search text typed, releasing Delete or Backspace sets SelectedItem to
            // null; sender must be a LookUpEdit, since the cast otherwise yields null.
            if ((sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit).AutoSearchText == string.Empty)
            {
                if (e.Key == Key.Delete || e.Key == Key.Back)
                {
                    (sender as DevExpress.Xpf.Grid.LookUp.LookUpEdit).SelectedItem = null;
                }
            }

        }
    }
}
