using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  /// <summary>
  /// Interface che identifica una relazione tra due entità
  /// </summary>
  public interface IRelationDescriptor {
    /// <summary>
    /// Descrittore che identifica la entità al primo capo della relazione
    /// Il lato <b>Principale</b> è dove si trova la <b>chiave</b>, ossia il
    /// campo che risulta <b>primary key</b> per la tabella di riferimento.
    /// </summary>
    IEntityDescriptor PrincipalEntityDescriptor { get; set; }

    /// <summary>
    /// Descrittore che identifica la entità al secondo capo della relazione
    /// Il lato <b>Dependent</b> è quello dove troviamo la <b>foreignKey</b>,
    /// ossia il campo non chiave che però nella tabella relativa all'altro
    /// lato della relazione è la <b>primary key</b> della stessa.
    /// </summary>
    IEntityDescriptor DependentEntityDescriptor { get; set; }

    /// <summary>
    /// Collezione di properties name che identificano le propriets legate
    /// alla entità <see cref="PrincipalEntityDescriptor"/>
    /// Se la relazione ha chiave composita, questa collezione contiene tutti i nomi delle properties di <see cref="PrincipalEntityDescriptor"/> che concorrono nella definizione della relazione tra le due entità.
    /// </summary>
    IPropertyDescriptorCollection PrincipalAssociationProperties { get; set; }

    /// <summary>
    /// analogo a <see cref="PrincipalAssociationProperties"/>
    /// </summary>
    IPropertyDescriptorCollection DependentAssociationProperties { get; set; }

    /// Descriptions associate alla relazione

    IDescriptions Descriptions { get; set; }

    /// <summary>
    /// Nome della relazione
    /// </summary>
    string RelationName { get; set; }

    IAvailableDeserializationLevel RelatedDLevel { get; set; }

    /// <summary>
    /// Nome della classe che implementa un IExternalBizHandler
    /// per la risoluzione della relazione verso un OBJ non mappato
    /// </summary>
    string ExternalBizHandlerName { get; set; }

    /// <summary>
    /// indica la molteplicità del lato Principale
    /// </summary>
    string PrincipalMultiplicity { get; set; }

    /// <summary>
    /// indica la molteplicità del lato Dependent
    /// </summary>
    string DependentMultiplicity { get; set; }

    /// <summary>
    /// se true indica la generazione delle classi generiche di tipo One/Many...
    /// </summary>
    bool IsTyped { get; set; }

    string TypeName { get; set; }

    bool ExternalNotDBMapped { get; set; }

    bool ExcludeForeignKeyOnEntity { get; set; }

    /// <summary>
    /// nome della property di navigazione di tipo IList sul lato <see cref="PrincipalEntityDescriptor"/> che punta alla entità legata 
    /// </summary>
    string PrincipalNavigationPropertyName { get; set; }

    /// <summary>
    /// nome della property di navigazione di tipo IList sul lato <see cref="DependentEntityDescriptor"/> che punta alla entità legata 
    /// </summary>
    string DependentNavigationPropertyName { get; set; }

    /// <summary>
    /// identifica se la relazione è una relazione di estendibilità <see cref="RepositoryModel.RepositoryModelExtensions.AssignExtendibilityRelations"/>
    /// </summary>
    bool IsFreeExtension { get; set; }

    /// <summary>
    /// identifica se la relazione è una relazione di estendibilità <see cref="RepositoryModel.RepositoryModelExtensions.AssignExtendibilityRelations"/>
    /// </summary>
    bool IsRelationToExtendibility { get; }

    Modifier PrincipalNavigationPropertyGetModifier { get; set; }

    Modifier PrincipalNavigationPropertySetModifier { get; set; }

    Modifier DependentNavigationPropertyGetModifier { get; set; }

    Modifier DependentNavigationPropertySetModifier { get; set; }

    /// <summary>
    /// prende la lista degli descrittori delle relazioni figlie
    /// se questa relazione è una ignora
    /// <see cref="RepositoryModel.RelationDescriptor.CustomizationLevel"/>
    /// </summary>
    IReadOnlyCollection<IRelationDescriptor> ChildRelations { get; }

    /// <summary>
    /// aggiunge la relazione passata alle relazioni figlie
    /// se la relazione è già presente nel medema descrittore ignora 
    /// </summary>
    /// <param name="relation">relazione figlia da aggiungere</param>
    /// <returns>false se la relazione è già presente le due relazioni sono considerate uguali se hanno lo stesso nome
    ///          true se la relazione é stat aggiunta alle relazioni figlie</returns>
    bool AddChildRelation(IRelationDescriptor relation);

    /// <summary>
    /// rimuove la relazione passata dalle relazioni figlie
    /// </summary>
    /// <param name="relation">relazione figlia da rimuovere</param>
    /// <returns>false se la relazione non è presente tra le relazioni figlie, le due relazioni sono uquali se hanno lo stesso NOME 
    /// true se la relazione è stat a aggiunta alle relazioni figlie</returns>
    bool RemoveChildRelation(IRelationDescriptor relation);
  }
}
