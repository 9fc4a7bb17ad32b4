using System;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Windows.Controls;
using FenriVia.Configurator.ViewModels.Base;

namespace FenriVia.Configurator.MenuItems.Base
{
    /// <summary>
    /// Singolo elemento menu principale
    /// </summary>
    public abstract class BaseMenuItem : IMenuItem, INotifyPropertyChanged
    {
        private readonly Uri _itemImageUri;
        
        private IOwnerProvider _provider;
        
        private bool _isActive;

        /// <summary>
        /// Both arguments are required. The image name becomes a pack URI into this assembly's
        /// Resources folder, and the item starts active.
        /// </summary>
        public BaseMenuItem(IOwnerProvider provider, string resourceImage)
        {
            if (provider == null) throw new ArgumentNullException("parentFrame");
            if(string.IsNullOrEmpty(resourceImage)) throw new ArgumentNullException("resourceImage");
            
            _provider = provider;
            _itemImageUri = new Uri(CreateResourceUri(resourceImage));
            _isActive = true;
        }

        private string CreateResourceUri(string name)
        {
            var assembly = Assembly.GetExecutingAssembly();
            return String.Format("pack://application:,,,/{0};component/Resources/{1}", assembly.GetName().Name, name);
        } 

        /// <summary>
        /// Provider interface che contiene il controllo Frame chge mostra le pagine associate ai singoli 
        /// menu di navigazione
        /// </summary>
        public IOwnerProvider Provider
        {
            get { return _provider; }
        }

        /// <summary>
        /// Nome definito nella specializzazione
        /// </summary>
        public abstract string Name { get; }

        /// <summary>
        /// Descrizione definita nella specializzazione
        /// </summary>
        public abstract string Description { get; }

        /// <summary>
        /// Pagina di dettaglio impostata con la specializzazione
        /// </summary>
        public abstract Page ContentPage { get; }

        /// <summary>
        /// Mostra il pannello di contenuto a fronte della selezione dell'item di menu principale
        /// </summary>
        public void ShowPanel()
        {
            // ContentPage is read several times below. Subclasses back it with Lazy, so every read
            // returns the same page instance.
            if (ContentPage == null) throw new ArgumentNullException("page");
            var containerFrame = Provider.ParentFrame;
            if (containerFrame == null) throw new InvalidOperationException("Expected NOT NULL parent frame");
            var currentPage = containerFrame.Content;
            // Reselecting the page already shown returns here, so Refresh runs only when switching
            // to a different page.
            if (Equals(currentPage, ContentPage)) return;
            containerFrame.Content = ContentPage;
            // The refresh runs after the page becomes the frame content. Pages without
            // ICanRefreshData are shown as they are.
            if (ContentPage as ICanRefreshData == null) return;
            ((ICanRefreshData) ContentPage).Refresh();
        }

        /// <summary>
        /// Immagine di selezione del menu principale
        /// </summary>
        public Uri ImageUri { get { return _itemImageUri; } }

        /// <summary>
        /// Solo se True la selezione dell'item è possibile
        /// </summary>
        public bool IsActive
        {
            get { return _isActive; }
            set
            {
                // PropertyChanged is raised only when the value actually changes.
                if (Equals(_isActive, value)) return;
                _isActive = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// TRUE se richiede prima autenticazione WebApi
        /// </summary>
        public abstract bool WebApiAuthenticationNeeded { get; }

        /// <summary>
        /// Proprietà di notifica cambiamenti
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            var handler = PropertyChanged;
            if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
