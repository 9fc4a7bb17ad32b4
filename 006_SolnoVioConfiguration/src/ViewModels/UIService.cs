/*
 * Implements the dialog and background-work services that view models call, anchored to one WPF
 * element. Every message box and dialog is owned by the window holding that element, or by the
 * application's main window when it has none. Async moves work onto a BackgroundWorker while the
 * owner window ignores input and the cursor shows a wait state. When the work finishes it restores
 * both, then passes the result to the success callback, or shows the error and calls the optional
 * error callback.
 */
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows;
using System.Windows.Input;
using WebApi.Shared;
using SolnoVio.Configuration.Models;
using SolnoVio.Configuration.Properties;
using SolnoVio.Configuration.Utilities;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration.ViewModels
{
    public class UIService : IUIService
    {
        /// <summary>
        /// The element is fixed for the instance's lifetime. It is only used to find the owning
        /// window and, after a credential change, to refresh the view.
        /// </summary>
        public UIService(UIElement uiElement)
        {
            if (uiElement == null)
            {
                throw new ArgumentNullException("uiElement");
            }

            _uiElement = uiElement;
        }
        private readonly UIElement _uiElement;

        
        #region IUIService

        public void ShowInfo(string message)
        {
            // An empty string is rejected just like null, so callers must always supply text.
            if (string.IsNullOrEmpty(message))
            {
                throw new ArgumentNullException("message");
            }

            MessageBox.Show(GetParentWindow(),
                                message,
                                "Info",
                                MessageBoxButton.OK,
                                MessageBoxImage.Information);
        }

        public bool ShowQuestion(string message)
        {
            if (string.IsNullOrEmpty(message))
            {
                throw new ArgumentNullException("message");
            }

            // Only a Yes answer returns true.
            return MessageBox.Show(GetParentWindow(),
                                message,
                                "Attenzione",
                                MessageBoxButton.YesNo,
                                MessageBoxImage.Question) == MessageBoxResult.Yes;
        }

        public void ShowError(string message)
        {
            if (string.IsNullOrEmpty(message))
            {
                throw new ArgumentNullException("message");
            }

            MessageBox.Show(GetParentWindow(),
                            message,
                            "Errore",
                            MessageBoxButton.OK,
                            MessageBoxImage.Error);
        }

        /// <summary>
        /// Shows only the exception's Message, not its inner exceptions or stack trace.
        /// </summary>
        public void ShowError(Exception ex)
        {
            if (ex == null)
            {
                throw new ArgumentNullException("ex");
            }

            ShowError(ex.Message);
        }

        public void Async(Func<object> work, Action<object> then, Action<Exception> thenOnError = null)
        {
            if (work == null)
            {
                throw new ArgumentNullException("work");
            }

            if (then == null)
            {
                throw new ArgumentNullException("then");
            }

            // The previous override cursor is saved so that it is restored rather than reset to
            // the default.
            var prev = Mouse.OverrideCursor;
            Mouse.OverrideCursor = Cursors.Wait;

            var owner = GetParentWindow();
            // Blocks clicks on the owner window while the work runs; this same captured window is
            // re-enabled on completion.
            owner.IsHitTestVisible = false;

            var worker = new BackgroundWorker();
            worker.WorkerSupportsCancellation = false;
            worker.WorkerReportsProgress = false;
            
            worker.DoWork += (o, e) =>
                {
                    // Runs on a thread-pool thread. An exception thrown by work is caught by
                    // BackgroundWorker and surfaces as e.Error instead of propagating.
                    e.Result = work();
                };
            // When RunWorkerAsync is called from the UI thread, this handler runs back on that
            // thread, so it can touch the window and the cursor.
            worker.RunWorkerCompleted += (o, e) =>
                {
                    owner.IsHitTestVisible = true;
                    Mouse.OverrideCursor = prev;

                    // On failure the error box is shown first and is modal, so thenOnError runs
                    // after the user closes it, and then is not called.
                    if (e.Error != null)
                    {
                        ShowError(e.Error);

                        if(thenOnError != null)
                        {
                            thenOnError(e.Error);
                        }

                        return;
                    }

                    then(e.Result);
                };

            worker.RunWorkerAsync();
        }

        public AuthUserModel InputUserDialog(ObservableCollection<AuthUserModel> collection)
        {
            var window = GetParentWindow();
            var dialog = new InputUserDialog(collection)
            {
                Owner = window
            };
            var result = dialog.ShowDialog();
            // A dialog closed without confirming returns null. A confirmed dialog must carry a
            // selection or this method throws.
            if (!result.HasValue || !result.Value)
            {
                return null; ;
            }
            var selectedUser = dialog.SelectedCopyUser;
            if (selectedUser == null)
            {
                throw new InvalidOperationException("Expected NOT NULL SourceCopyUser");
            }
            return selectedUser;
        }

        public void ShowFlatList(AuthUserModel selectedUser, System.Collections.Generic.IList<AuthClaimsEnvsModel> flatClaimsList)
        {
            if (selectedUser == null)
            {
                throw new ArgumentNullException("selectedUser");
            }

            if (flatClaimsList == null)
            {
                throw new ArgumentNullException("flatClaimsList");
            }

            var window = GetParentWindow();
            var dialog = new FlatListDialog(selectedUser, flatClaimsList)
            {
                Owner = window
            };
            // Modal; its result is ignored.
            dialog.ShowDialog();
        }

        public void ShowAuthCredentials()
        {
            var window = GetParentWindow();
            // The user name field starts from the stored setting. Cancelling returns before any
            // credentials are set, anything is logged or the view is refreshed.
            var dialog = new UserCredentialsDialog
            {
                UserName = Convert.ToString(Settings.Default[RestHelper.WebApiUsernameKey]),
                Owner = window
            };
            var result = dialog.ShowDialog();
            if (!result.HasValue || !result.Value)
            {
                return;
            }

            RestHelper.SetCredentials(dialog.UserName, dialog.UserPassword);

            HostLog.Info("Utente admin aggiornato!");

            // The view is refreshed only when the element implements ICanRefreshData; otherwise
            // the new credentials take effect without a refresh.
            var view = _uiElement as ICanRefreshData;
            if (view == null)
            {
                return;
            }

            view.Refresh();
        }
        #endregion  // IUIService


        #region Private
        private Window GetParentWindow()
        {
            // GetWindow returns null for an element that is not yet in a window, hence the
            // fallback to the main window.
            var window = Window.GetWindow(_uiElement);
            if (window == null)
            {
                window = Application.Current.MainWindow;
            }
            
            return window;
        }
        #endregion
    }
}
