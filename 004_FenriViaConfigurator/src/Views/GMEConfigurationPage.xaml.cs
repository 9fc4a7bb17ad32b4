namespace FenriVia.Configurator.Views
{
    using System.ComponentModel;
    using System.Windows.Controls;
    using FenriVia.Configurator.ViewModels;

    /// <summary>
    /// Page of the JalvotroMonitor events service: its installation and its settings.
    /// </summary>
    public partial class GMEConfigurationPage : Page
    {
        public GMEConfigurationPage()
        {
            InitializeComponent();
            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            DataContext = new GMEConfigurationViewModel(new UIService(this));
        }
    }
}
