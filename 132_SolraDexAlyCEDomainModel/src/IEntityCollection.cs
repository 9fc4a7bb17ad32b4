namespace SolraDex.AlyCE.DomainModel
{
    using System;
    using System.Collections;
    using System.Collections.Specialized;

    /// <summary>
    /// Describe l'interfaccia attesa di una collection di tipo Alyce con il funzionamento
    /// in bind con la UI che specifica le proprietà su quali entity si opera.
    /// </summary>
    public interface IEntityCollection : IAttachAwareCollection, IList, INotifyCollectionChanged
    {
        /// <summary>
        /// Ottiene il tipo delle entità contenute.
        /// </summary>
        Type EntityType { get; }

        /// <summary>
        /// Ottiene o imposta l'entità contenitore della collezione.
        /// </summary>
        IEntity ParentEntity { get; set; }

        /// <summary>
        /// Ottiene la lista delle entità rimosse dalla collezione.
        /// </summary>
        IList RemovedItems { get; }

        /// <summary>
        /// Indica la capacità di creazione di una nuova entità da parte della collezione.
        /// </summary>
        bool CanCreateNewEntity { get; }

        /// <summary>
        /// Crea una nuova entità del tipo contenuto dalla collezione.
        /// </summary>
        IEntity CreateNewEntity(); 
    }
}
