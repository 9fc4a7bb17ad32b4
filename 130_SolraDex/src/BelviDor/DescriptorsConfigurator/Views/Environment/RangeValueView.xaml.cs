using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using SolraDex.BelviDor.Tools.Controls.View;

namespace SolraDex.BelviDor.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for RangeValueView.xaml
    /// </summary>
    public partial class RangeValueView : BaseView
    {
        public RangeValueView()
        {
            // Named XAML elements are not created before this call, so using them earlier would
            // throw.
            InitializeComponent();
        }
    }
}
