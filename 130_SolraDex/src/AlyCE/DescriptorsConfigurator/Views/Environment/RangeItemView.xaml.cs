/*
 * Code-behind for a BaseView-derived WPF view; its constructor just calls InitializeComponent so
 * the XAML-defined content gets built.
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
    /// Interaction logic for RangeItemView.xaml
    /// </summary>
    public partial class RangeItemView : BaseView
    {
        public RangeItemView()
        {
            InitializeComponent();
        }
    }
}
