/*
 * Code-behind for a WPF view deriving from BaseView; the constructor only calls
 * InitializeComponent, which loads the XAML-declared layout and named elements.
 */
using System;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using SolraDex.AlyCE.Presentation.WPF.Support;
using SolraDex.AlyCE.Tools.Controls.View;
using System.Windows;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for AnagServiceView.xaml
    /// </summary>
    public partial class AnagServiceView : BaseView
    {
        public AnagServiceView()
        {
            InitializeComponent();
        }
    }
}
