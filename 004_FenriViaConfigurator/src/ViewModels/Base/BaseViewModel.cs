namespace FenriVia.Configurator.ViewModels.Base
{
    using System;
    using System.ComponentModel;
    using System.Net;
    using System.Runtime.CompilerServices;
    using FenriVia.Configurator.Repositories;

    /// <summary>
    /// Base of the view models: property-change notification and the UI service that shows
    /// messages and runs the repository calls in the background.
    /// </summary>
    public abstract class BaseViewModel : INotifyPropertyChanged
    {
        protected BaseViewModel(IUIService uiService)
        {
            if (uiService == null)
                throw new ArgumentNullException("uiService");
            UIService = uiService;
        }

        protected IUIService UIService { get; private set; }

        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            var handler = PropertyChanged;
            if (handler != null)
                handler(this, new PropertyChangedEventArgs(propertyName));
        }

        /// <summary>
        /// Error handler of the repository calls: a refusal of the web API's credentials (401) asks
        /// the operator for the credentials again.
        /// </summary>
        protected void TryHandleAuthCredentials(Exception ex)
        {
            var responseException = ex as ResponseException;
            if (responseException != null && responseException.StatusCode == HttpStatusCode.Unauthorized)
                UIService.ShowAuthCredentials();
        }
    }
}
