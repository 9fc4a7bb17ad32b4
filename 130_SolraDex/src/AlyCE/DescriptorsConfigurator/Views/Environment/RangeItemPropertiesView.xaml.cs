/*
 * Code-behind for a BaseView-derived WPF view with no logic of its own; InitializeComponent loads
 * everything the XAML declares when the view is constructed.
 */
using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using SolraDex.AlyCE.Tools.Controls.View;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for RangeItemPropertiesView.xaml
    /// </summary>
    public partial class RangeItemPropertiesView : BaseView
    {
        public RangeItemPropertiesView()
        {
            InitializeComponent();
        }              
    }
}
