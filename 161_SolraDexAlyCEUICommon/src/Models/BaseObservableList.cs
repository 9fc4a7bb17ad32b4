using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// Classe base per le liste osservabili.
    /// </summary>
    /// <typeparam name="T">il tipo di dato osservabile.</typeparam>
    public abstract class BaseObservableList<T> : ObservableCollection<T>, System.IDisposable
    {
        #region fields

        protected static readonly ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

        private readonly IList<NotifyCollectionChangedEventHandler> _listeners = new List<NotifyCollectionChangedEventHandler>(); 

        private bool _disposed = false;

        #endregion

        /// <summary>
        /// istanza di default.
        /// </summary>
        protected BaseObservableList() : base()
        {
        }

        /// <summary>
        /// crea la collezione da una sequenza di elementi.
        /// </summary>
        /// <param name="enumerable">sequenza degli elementi della collezione.</param>
        protected BaseObservableList(IEnumerable<T> enumerable) : base(enumerable)
        {
        }

        /// <summary>
        /// registra una callback per la gestione degli eventi di modifica della collezione.
        /// </summary>
        /// <param name="handler">il metodo di callback.</param>
        public void AddHandler(NotifyCollectionChangedEventHandler handler)
        {
            if (handler == null) 
            {
                return;
            }

            this.CollectionChanged += handler;
            _listeners.Add(handler);
        }

        /// <summary>
        /// realizza l'interfaccia <see cref="System.IDisposable"/>.
        /// </summary>
        public void Dispose()
        {
            this.Dispose(true);

            System.GC.SuppressFinalize(this);
        }

        /// <summary>
        /// rilascia i riferimenti della classe.
        /// </summary>
        /// <param name="disposing">se chiamare il rilascio delle risorse non gestite da .Net.</param>
        protected void Dispose(bool disposing)
        {
            if (_disposed) 
            {
                return;
            }

            if(disposing)
            {
                this.DisposeManagedResources();
            }
            
            this.DisposeUnmanagedResources();

            _disposed = true;
        }

        /// <summary>
        /// rilascia le risorse gestite da .NET.
        /// </summary>
        protected virtual void DisposeManagedResources()
        {
            foreach(var li in _listeners)
            {
                this.CollectionChanged -= li;
            }
            _listeners.Clear();
        }

        /// <summary>
        /// rilascia le risorse non gestite da .Net.
        /// </summary>
        protected virtual void DisposeUnmanagedResources()
        {
        }
    }
}
