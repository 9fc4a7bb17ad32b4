using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using SolraDex.AlyCE.Presentation.Commands;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.Tools.Controls.View
{
    /// <summary>Base of the editor's views.</summary>
    public class BaseView : UserControl
    {
    }
}

namespace SolraDex.AlyCE.Tools.Controls
{
    /// <summary>
    /// Window that shows a dialog's view model (through the application's data templates) with OK
    /// and Cancel buttons. The buttons run the owner's commands when it gives them, else the
    /// dialog view model's own confirm and cancel; closing the window counts as Cancel.
    /// </summary>
    public class DialogView : Window
    {
        private bool _closingByOwner;

        public DialogView(object viewModel, ICommand okCommand, ICommand cancelCommand)
        {
            var selector = viewModel as SelectorEventsViewModel;
            var baseViewModel = viewModel as BaseViewModel;
            Ok = okCommand ?? (selector != null ? selector.OkCommand : null);
            Cancel = cancelCommand ?? (selector != null ? selector.CancelCommand : null);

            DataContext = viewModel;
            SizeToContent = SizeToContent.WidthAndHeight;
            WindowStartupLocation = WindowStartupLocation.CenterOwner;
            if (baseViewModel != null)
            {
                MinHeight = baseViewModel.MinHeight;
                MinWidth = baseViewModel.MinWidth;
            }

            var ok = new Button { Content = "OK", Command = Ok, IsDefault = true, Margin = new Thickness(4), MinWidth = 75 };
            var cancel = new Button { Content = "Cancel", Command = Cancel, IsCancel = true, Margin = new Thickness(4), MinWidth = 75 };
            var buttons = new StackPanel { Orientation = Orientation.Horizontal, HorizontalAlignment = HorizontalAlignment.Right };
            buttons.Children.Add(ok);
            buttons.Children.Add(cancel);
            var panel = new DockPanel();
            DockPanel.SetDock(buttons, Dock.Bottom);
            panel.Children.Add(buttons);
            var content = new ContentControl();
            content.SetBinding(ContentControl.ContentProperty, new Binding("."));
            panel.Children.Add(content);
            Content = panel;
        }

        public ICommand Ok { get; private set; }
        public ICommand Cancel { get; private set; }

        /// <summary>Closes the window because the owner dropped the dialog.</summary>
        public void CloseByOwner()
        {
            _closingByOwner = true;
            Close();
        }

        protected override void OnClosing(CancelEventArgs e)
        {
            base.OnClosing(e);
            if (!_closingByOwner && Cancel != null && Cancel.CanExecute(null))
                Cancel.Execute(null);
        }
    }
}

namespace SolraDex.AlyCE.Tools.Controls.DialogControl
{
    /// <summary>
    /// Shows the bound dialog view model in a <see cref="DialogView"/> while it is set, and closes
    /// the window when the owner sets it back to null (the editor's view models open and close
    /// their dialogs through a DialogContentViewModel property).
    /// </summary>
    public class DialogHost : FrameworkElement
    {
        public static readonly DependencyProperty DialogContentProperty =
            DependencyProperty.Register("DialogContent", typeof(object), typeof(DialogHost),
                new PropertyMetadata(null, OnDialogContentChanged));

        public static readonly DependencyProperty OkCommandProperty =
            DependencyProperty.Register("OkCommand", typeof(ICommand), typeof(DialogHost));

        public static readonly DependencyProperty CancelCommandProperty =
            DependencyProperty.Register("CancelCommand", typeof(ICommand), typeof(DialogHost));

        private DialogView _window;

        public DialogHost()
        {
            Visibility = Visibility.Collapsed;
        }

        public object DialogContent
        {
            get { return GetValue(DialogContentProperty); }
            set { SetValue(DialogContentProperty, value); }
        }

        public ICommand OkCommand
        {
            get { return (ICommand)GetValue(OkCommandProperty); }
            set { SetValue(OkCommandProperty, value); }
        }

        public ICommand CancelCommand
        {
            get { return (ICommand)GetValue(CancelCommandProperty); }
            set { SetValue(CancelCommandProperty, value); }
        }

        private static void OnDialogContentChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            var host = (DialogHost)d;
            if (host._window != null)
            {
                var old = host._window;
                host._window = null;
                old.CloseByOwner();
            }
            if (e.NewValue != null)
            {
                host._window = new DialogView(e.NewValue, host.OkCommand, host.CancelCommand);
                host._window.Owner = Window.GetWindow(host);
                host._window.Show();
            }
        }
    }
}
