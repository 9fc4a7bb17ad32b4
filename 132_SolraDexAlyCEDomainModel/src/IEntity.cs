namespace SolraDex.AlyCE.DomainModel
{
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.ComponentModel.DataAnnotations;
    using SolraDex.AlyCE.MetaData;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared;

    /// <summary>
    /// Interfaccia di base per le entities del dominio di AlyCE.
    /// </summary>
    public interface IEntity : IEntityWithKey, IEntityWithMappingCapabilities, IGetSetDescrPropertyValue
    {
        /// <summary>
        /// Indica lo stato corrente dell'entità.
        /// </summary>
        State State { get; set; }

        /// <summary>
        /// Indica se la sincronizzazione dell'indirizzario esterno è abilitata globalmente.
        /// </summary>
        bool IsExternalSyncEnabled { get; set; }

        /// <summary>
        /// Indica la collezione contenitore della entity in questione.
        /// </summary>
        IEntityCollection ParentCollection { get; set; }

        /// <summary>
        /// Indica l'entity contenitore della entity in questione.
        /// </summary>
        IEntity ParentEntity { get; set; }

        /// <summary>
        /// Indica il livello di deserializzazione corrente.
        /// </summary>
        string CurrentDeserializationLevel { get; set; }

        /// <summary>
        /// Valida l'istanza dell'entity in questione.
        /// </summary>
        /// <returns>True se l'entity in questione è valida, False altrimenti.</returns>
        bool Validate();

        /// <summary>
        /// Valida la proprietà indicata dell'entity in questione.
        /// </summary>
        /// <param name="propertyName">Il nome univoco della proprietà.</param>
        /// <returns>True se la proprietà in questione è valida, False altrimenti.</returns>
        bool ValidateProperty(string propertyName);

        /// <summary>
        /// Restituisce una chiave univoca dell'entita' in corso di trattazione.
        /// </summary>
        /// <returns>La IEntityKey dell'entity corrente.</returns>
        IEntityKey CreateKey();

        /// <summary>
        /// Crea la chiave univoca dell'entita' fornita come argomento.
        /// </summary>
        /// <param name="entity">L'entita' sulla quale voglio ricevere la chiave.</param>
        /// <returns>La IEntityKey dell'entity richiesta.</returns>
        IEntityKey CreateKey(IEntity entity);
            
        /// <summary>
        /// Restituisce le entità marcate per la rimozione dalla in corso.
        /// </summary>
        /// <returns>La lista delle entità da rimuovere.</returns>
        IEnumerable<IEntity> GetRemovableEntities();

        /// <summary>
        /// Restituisce la root entity.
        /// </summary>
        /// <returns>La root entity.</returns>
        IEntity GetRootEntity();

        /// <summary>
        /// Inizializza l'entity corrente con il contenuto definito negli attributi di tipo <see cref="DefaultValueAttribute"/>.
        /// </summary>
        void InitializeWithDefaults();
        
        /// <summary>
        /// Inizializza le relazioni interne dell'entity corrente.
        /// </summary>
        void InitializeRequiredInternalRelations();
    }
}
