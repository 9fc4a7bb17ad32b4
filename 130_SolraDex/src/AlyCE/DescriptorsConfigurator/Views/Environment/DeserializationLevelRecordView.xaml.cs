/*
 * Code-behind for a view built on a plain UserControl, unlike the other views here that derive
 * from BaseView; construction only runs InitializeComponent to build the XAML-defined content.
 */
using Microsoft.Win32;
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using DevExpress.Mvvm.UI;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views.Environment
{
    /// <summary>
    /// Interaction logic for DeserializationLevelRecordView.xaml
    /// </summary>
    public partial class DeserializationLevelRecordView : UserControl
    {
        public DeserializationLevelRecordView()
        {
            InitializeComponent();
        }
    }
}
