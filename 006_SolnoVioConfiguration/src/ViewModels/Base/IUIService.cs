/*
 * UI contract for messages, yes/no questions, errors, user dialogs, a flat claims view and
 * credentials. Async pairs a work delegate with a result callback and an optional error callback.
 */
using FenriVia.Configurator.Models;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace FenriVia.Configurator.ViewModels.Base
{
    public interface IUIService
    {
        void ShowInfo(string message);
        bool ShowQuestion(string message);
        void ShowError(string message);
        void ShowError(Exception ex);
        void Async(Func<object> work, Action<object> then, Action<Exception> thenOnError = null);
        AuthUserModel InputUserDialog(ObservableCollection<AuthUserModel> collection);
        void ShowFlatList(AuthUserModel selectedUser, IList<AuthClaimsEnvsModel> flatClaimsList);
        void ShowAuthCredentials();
    }
}
