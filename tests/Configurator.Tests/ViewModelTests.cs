using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using Xunit;

namespace Configurator.Tests
{
    /// <summary>The users page's commands, run as the page runs them, against the web API.</summary>
    [Collection("SolnoVio")]
    public class ViewModelTests
    {
        /// <summary>Runs the background work at once and keeps what the page would show.</summary>
        private sealed class RecordingUIService : IUIService
        {
            public readonly List<string> Errors = new List<string>();
            public int CredentialRequests;

            public void ShowInfo(string message) { }
            public bool ShowQuestion(string message) { return true; }
            public void ShowError(string message) { Errors.Add(message); }
            public void ShowError(Exception ex) { Errors.Add(ex.Message); }

            public void Async(Func<object> work, Action<object> then, Action<Exception> thenOnError = null)
            {
                object result;
                try
                {
                    result = work();
                }
                catch (Exception ex)
                {
                    ShowError(ex);
                    if (thenOnError != null) thenOnError(ex);
                    return;
                }
                then(result);
            }

            public AuthUserModel InputUserDialog(ObservableCollection<AuthUserModel> collection) { return null; }
            public void ShowFlatList(AuthUserModel selectedUser, IList<AuthClaimsEnvsModel> flatClaimsList) { }
            public void ShowAuthCredentials() { CredentialRequests++; }
        }

        [Fact]
        public void A_user_added_and_saved_on_the_page_is_created_in_the_service()
        {
            var ui = new RecordingUIService();
            var viewModel = new UsersConfigurationViewModel(ui);
            viewModel.Refresh(true);
            Assert.Contains(viewModel.ItemsData, u => u.Name == "webapiadmin");

            viewModel.AddItemCommand.Execute(null);
            var name = "page" + Guid.NewGuid().ToString("n").Substring(0, 8);
            viewModel.SelectedItem.Name = name;
            viewModel.SelectedItem.Password = "pw";
            Assert.True(viewModel.SaveItemCommand.CanExecute(null));
            viewModel.SaveItemCommand.Execute(null);

            Assert.Empty(ui.Errors);
            var saved = Assert.Single(viewModel.ItemsData, u => u.Name == name);
            Assert.True(saved.Id > 1);
            Assert.Equal(name, new UsersRepository().Get(saved.Id).name);

            viewModel.SelectedItem = saved;
            viewModel.RemoveItemCommand.Execute(null);
            Assert.DoesNotContain(viewModel.ItemsData, u => u.Name == name);
            Assert.DoesNotContain(new UsersRepository().List(), u => u.name == name);
        }

        [Fact]
        public void A_refused_login_asks_for_the_credentials_again()
        {
            ConfiguratorFixture.LogIn("wrong");
            try
            {
                var ui = new RecordingUIService();
                new UsersConfigurationViewModel(ui).Refresh(true);
                Assert.Equal(1, ui.CredentialRequests);
            }
            finally
            {
                ConfiguratorFixture.LogIn("webapiadmin");
            }
        }
    }
}
