/*
 * Hosts the general configuration view, binding a GeneralConfigurationViewModel outside the
 * designer and accepting only digits as typed input.
 */
using System.ComponentModel;
using System.Text.RegularExpressions;
using System.Windows.Controls;
using System.Windows.Input;
using SolnoVio.Configuration.ViewModels;

namespace SolnoVio.Configuration
{
    public partial class GeneralConfigurationPage
    {
        public GeneralConfigurationPage()
        {
            InitializeComponent();

            if (DesignerProperties.GetIsInDesignMode(this))
            {
                return;
            }

            var vm = new GeneralConfigurationViewModel(new UIService(this));

            DataContext = vm;
        }

        private void NumberValidationTextBox(object sender, TextCompositionEventArgs e)
        {
            // Matches any non-digit, so text such as "a" or "-" is rejected while "7" passes.
            var regex = new Regex("[^0-9]+");

            e.Handled = regex.IsMatch(e.Text);
        }
    }
}
