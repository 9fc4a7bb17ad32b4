/*
 * Code-behind for a BaseView-derived WPF view whose only work is calling InitializeComponent,
 * which loads the layout declared in XAML.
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
    /// Interaction logic for RangeValueView.xaml
    /// </summary>
    public partial class RangeValueView : BaseView
    {
        public RangeValueView()
        {
            InitializeComponent();
        }
    }
}
