/*
 * Code-behind for the general settings page. It attaches its view model, enables the QR code
 * controls, and filters typed text so the numeric fields accept only digits.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System.Text.RegularExpressions;
using System.Windows.Controls;
using System.Windows.Input;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for GeneralConfigurationPage.xaml
    /// </summary>
    public partial class GeneralConfigurationPage : Page
    {
        public GeneralConfigurationPage()
        {
            InitializeComponent();

            if (System.ComponentModel.DesignerProperties.GetIsInDesignMode(this))
                return;

            IUIService service = new UIService(this);
            var vm = new GeneralConfigurationViewModel(service);
            this.DataContext = vm;
            // These controls are enabled only after the view model is attached, and not at all in
            // design mode.
            STACK_QRCODE.IsEnabled = true;
            BTN_QRCODE.IsEnabled = true;
        }

        private void NumberValidationTextBox(object sender, TextCompositionEventArgs e)
        {
            // The pattern matches any non-digit character, so typing "7" is accepted while "a" or
            // "-" is rejected by setting Handled.
            Regex regex = new Regex("[^0-9]+");
            e.Handled = regex.IsMatch(e.Text);
        }
    }
}
