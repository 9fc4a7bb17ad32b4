/*
 * Implements IUIService for WPF. It shows modal message boxes and dialogs owned by the window that
 * hosts the given element, and Async runs work on a BackgroundWorker while that window is blocked.
 * When the work completes, Async restores the cursor and the window's input. It then either shows
 * the error and calls the error callback, or passes the result to the success callback.
 * ShowAuthCredentials stores new web API credentials through RestHelper and asks the hosting
 * element to refresh if it implements ICanRefreshData.
 */
using System;
 using System.Collections.ObjectModel;
 using System.ComponentModel;
 using System.Windows;
 using System.Windows.Input;
 using FenriVia.Configurator.Models;
 using FenriVia.Configurator.Properties;
 using FenriVia.Configurator.Utilities;
 using FenriVia.Configurator.ViewModels.Base;
 using WebApi.Shared;

namespace FenriVia.Configurator.ViewModels
{
    public class UIService : IUIService
    {
        /// <summary>
        /// Used to find the owner window for dialogs and, in ShowAuthCredentials, as the refresh
        /// target.
        /// </summary>
        private readonly UIElement _uiElement;

        public UIService(UIElement uiElement)
        {
            if (uiElement == null)
                throw new ArgumentNullException("uiElement");
            this._uiElement = uiElement;
        }

        //*** dialogs
        #region Dialogs
        public void ShowInfo(string message)
        {
            // An empty message is rejected with ArgumentNullException rather than shown as a blank
            // box; ShowQuestion and ShowError follow the same rule.
            if (String.IsNullOrEmpty(message))
                throw new ArgumentNullException("message");

            var owner = GetParentWindow();
            MessageBox.Show(owner, message, "Info", MessageBoxButton.OK, MessageBoxImage.Information);
        }

        public bool ShowQuestion(string message)
        {
            if (String.IsNullOrEmpty(message))
                throw new ArgumentNullException("message");

            var owner = GetParentWindow();
            MessageBoxResult result = MessageBox.Show(owner, message, "Attenzione", MessageBoxButton.YesNo, MessageBoxImage.Question);
            return (result == MessageBoxResult.Yes);
        }

        public void ShowError(string message)
        {
            if (String.IsNullOrEmpty(message))
                throw new ArgumentNullException("message");

            var owner = GetParentWindow();
            MessageBox.Show(owner, message, "Errore", MessageBoxButton.OK, MessageBoxImage.Error);
        }

        public void ShowError(Exception ex)
        {
            if (ex == null)
                throw new ArgumentNullException("ex");

            // Only the exception's Message is shown, so code passed to Async controls the dialog
            // text through the message it throws.
            ShowError(ex.Message);
        }
        #endregion

        //*** BackgrounWorker
        public void Async(Func<object> work, Action<object> then, Action<Exception> thenOnError = null)
        {
            if (work == null)
                throw new ArgumentNullException("work");
            if (then == null)
                throw new ArgumentNullException("then");

            //define cursor
            Cursor prev = Mouse.OverrideCursor;
            // The previous override is kept in prev and put back on completion, so an earlier
            // override is restored rather than cleared.
            Mouse.OverrideCursor = Cursors.Wait;

            var owner = GetParentWindow();
            // Blocks mouse input to the whole owner window while the work runs; it is restored on
            // completion whether or not the work threw.
            owner.IsHitTestVisible = false;

            BackgroundWorker bw = new BackgroundWorker();
            bw.WorkerSupportsCancellation = false;
            bw.WorkerReportsProgress = false;

            // Runs on a thread-pool thread, so work must not touch UI elements; anything it throws
            // is captured by BackgroundWorker into e.Error instead of escaping.
            bw.DoWork += (o, e) => { e.Result = work(); };
            // When RunWorkerAsync is called from the UI thread, this handler runs back on that
            // thread, so it can show dialogs and reset the cursor.
            bw.RunWorkerCompleted += (o, e) =>
            {
                owner.IsHitTestVisible = true;
                Mouse.OverrideCursor = prev;

                // On failure, the error dialog is shown before thenOnError runs; then runs only on
                // success.
                if (e.Error != null)
                {
                    this.ShowError(e.Error);
                    if (thenOnError != null)
                        thenOnError(e.Error);
                }
                else
                    then(e.Result);
            };

            bw.RunWorkerAsync();
        }

        public AuthUserModel InputUserDialog(ObservableCollection<AuthUserModel> collection)
        {
            var owner = GetParentWindow();

            var dialog = new InputUserDialog(collection);
            dialog.Owner = owner;

            var res = dialog.ShowDialog();
            // Cancelling or closing the dialog returns null, while a confirmed dialog without a
            // selected user is treated as an error.
            if (!res.HasValue || !res.Value)
                return null;

            var sourceUser = dialog.SelectedCopyUser;
            if (sourceUser == null)
                throw new InvalidOperationException("Expected NOT NULL SourceCopyUser");

            return sourceUser;
        }

        public void ShowFlatList(AuthUserModel selectedUser, System.Collections.Generic.IList<AuthClaimsEnvsModel> flatClaimsList)
        {
            if (selectedUser == null)
                throw new ArgumentNullException("selectedUser");
            if (flatClaimsList == null)
                throw new ArgumentNullException("flatClaimsList");

            var owner = GetParentWindow();

            var dialog = new FlatListDialog(selectedUser, flatClaimsList);
            dialog.Owner = owner;
            dialog.ShowDialog();
        }

        public void ShowAuthCredentials()
        {
            var owner = GetParentWindow();

            var dialog = new UserCredentialsDialog();
            // Prefills the user name from the stored setting; the password is not prefilled.
            dialog.UserName = Convert.ToString(Settings.Default[RestHelper.WebApiUsernameKey]);
            dialog.Owner = owner;
            var res = dialog.ShowDialog();
            if ((!res.HasValue || !res.Value))
                return;

            RestHelper.SetCredentials(dialog.UserName, dialog.UserPassword);

            HostLog.Info("Utente admin aggiornato!");

            // Refresh runs only when the hosting element implements ICanRefreshData; otherwise the
            // new credentials are only stored.
            var refresh = _uiElement as ICanRefreshData;
            if (refresh == null)
                return;

            refresh.Refresh();
        }

        private Window GetParentWindow()
        {
            // Falls back to the application's main window when the element is not inside a window.
            var owner = Window.GetWindow(_uiElement);
            if (owner == null)
                owner = Application.Current.MainWindow;

            return owner;
        }
    } //end class
} //end namespace
