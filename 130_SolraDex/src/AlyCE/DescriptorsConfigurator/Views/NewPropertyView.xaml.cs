/*
 * Code-behind for the NewPropertyView XAML view; it derives from BaseView and only loads its
 * markup through InitializeComponent.
 */
using DevExpress.Xpf.Editors;
using DevExpress.XtraEditors.DXErrorProvider;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.Tools.Controls.View;
namespace SolraDex.AlyCE.DescriptorsConfigurator.Views {
    /// <summary>
    /// Logica di interazione per NewPropertyView.xaml
    /// </summary>
    public partial class NewPropertyView : BaseView {
        public NewPropertyView() {
            InitializeComponent();
        }
    }
}
