// Stand-in for the message box of the extended WPF toolkit (namespace Microsoft.Windows.Controls),
// written from its caller in 147 (ConfigurationOptionsViewModel): it shows the platform's WPF
// message box with the same text, caption, buttons and image.
using System.Windows;

namespace Microsoft.Windows.Controls
{
    public static class MessageBox
    {
        public static MessageBoxResult Show(string messageText, string caption, MessageBoxButton button, MessageBoxImage icon)
        {
            return System.Windows.MessageBox.Show(messageText, caption, button, icon);
        }
    }
}
