/*
 * An ObservableCollection whose change notifications go through two DispatchEvent objects instead
 * of the base class events. Handlers added to CollectionChanged or PropertyChanged are stored in
 * those objects, and every notification the base raises is passed to them.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using SolraDex.AlyCE.Presentation.WPF.Controls;


namespace SolraDex.AlyCE.Presentation.WPF.Controls
{
    /// <summary>limted use - 
    /// a replacement for the regualr observablecollection that monitores the changed propety on the thread on which 
    /// the collection's was instntiated
    /// note - its method are not virutual
    /// </summary>
    /// <typeparam name="Titem"></typeparam>
    public class DispatchedObservableCollection<Titem> : ObservableCollection<Titem>        
    {
        /// <summary>
        /// Holds the CollectionChanged subscribers. propertyChanged holds the PropertyChanged ones.
        /// </summary>
        private readonly DispatchEvent collectionChanged = new DispatchEvent();
        private readonly DispatchEvent propertyChanged = new DispatchEvent();

        public DispatchedObservableCollection()
            : base()
        { }
        public DispatchedObservableCollection(List<Titem> list)
            : base(list)
        { }
        

        /// <summary>
        /// Does not call the base method. Subscribers are reached only through the DispatchEvent.
        /// </summary>
        protected override void OnCollectionChanged(NotifyCollectionChangedEventArgs e)
        {
            this.collectionChanged.Fire(this, e);
        }

        protected override void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            this.propertyChanged.Fire(this, e);
        }

        public override event NotifyCollectionChangedEventHandler CollectionChanged
        {
            add { collectionChanged.Add(value); }
            remove { collectionChanged.Remove(value); }
        }

        /// <summary>
        /// Overriding the protected event also routes subscriptions made through
        /// INotifyPropertyChanged into propertyChanged.
        /// </summary>
        protected override event PropertyChangedEventHandler PropertyChanged
        {
            add { propertyChanged.Add(value); }
            remove { propertyChanged.Remove(value); }
        }

        /// <summary>
        /// Lets callers raise a change notification for any property name.
        /// </summary>
        public void OnPropertyChanged(string propertyName)
        {
            this.OnPropertyChanged(new PropertyChangedEventArgs(propertyName));
        }
    }
}
