using System.Windows;
using System.Windows.Controls;
using AltaBex.Utilities;

namespace AltaBex
{
    /// <summary>The installer's window that asks for the credentials of a domain.</summary>
    internal class LogIn : Window
    {
        private readonly TextBox _utente = new TextBox();
        private readonly PasswordBox _password = new PasswordBox();

        private LogIn(string domain)
        {
            Title = $"Credenziali dominio {domain}";
            SizeToContent = SizeToContent.WidthAndHeight;
            ResizeMode = ResizeMode.NoResize;
            WindowStartupLocation = WindowStartupLocation.CenterScreen;
            var ok = new Button { Content = "OK", IsDefault = true, Margin = new Thickness(0, 10, 0, 0) };
            ok.Click += (s, e) => DialogResult = true;
            var panel = new StackPanel { Margin = new Thickness(10), Width = 260 };
            panel.Children.Add(new Label { Content = "Utente" });
            panel.Children.Add(_utente);
            panel.Children.Add(new Label { Content = "Password" });
            panel.Children.Add(_password);
            panel.Children.Add(ok);
            Content = panel;
        }

        /// <summary>Shows the window; what is confirmed goes into credential.</summary>
        public static void Show(string domain, ref CredentialDomain credential)
        {
            var window = new LogIn(domain);
            if (window.ShowDialog() != true) return;
            credential.Utente = window._utente.Text;
            credential.Password = window._password.Password;
        }
    }
}
