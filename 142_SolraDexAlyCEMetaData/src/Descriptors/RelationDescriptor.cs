using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Reference-preserving contract; needed because entity descriptors and ChildRelations can
    /// point back to related descriptors, forming cycles.
    /// </summary>
    [DataContract(IsReference=true)]
    public class RelationDescriptor : IRelationDescriptor
    {
        /// <summary>
        /// New relations default to typed and start with an empty, non-null child list, so
        /// AddChildRelation can be called immediately.
        /// </summary>
        public RelationDescriptor()
        {
            IsTyped = true;
            ChildRelations = new RelationDescriptorCollection();
        }

        #region Constants

        /// <summary>
        /// Multiplicity codes are kept as strings; zero-or-one is the two-character "01", not
        /// "0..1".
        /// </summary>
        public const string MULTIPLICITY_MANY = "*";
        public const string MULTIPLICITY_ONE = "1";
        public const string MULTIPLICITY_ZERO_OR_ONE = "01";
        /// <summary>
        /// Shared group name for ExclusiveGroup validation of the deserialization level.
        /// </summary>
        private const string DESERIALIZATION_GROUP_NAME = "DeserializationGroup";

        #endregion

        #region Serializable Fields

        /// <summary>
        /// Descrittore dell'entita' primaria
        /// </summary>
        [DataMember]
        [Mandatory]
        public EntityDescriptor PrincipalEntityDescriptor { get; set; }

        /// <summary>
        /// Descrittore dell'entita' dipendente
        /// </summary>
        [DataMember]
        [Mandatory]
        public EntityDescriptor DependentEntityDescriptor { get; set; }

        /// <summary>
        /// Proprieta' primaria della relazione
        /// </summary>
        [DataMember]
        [Mandatory]
        public PropertyDescriptorCollection PrincipalAssociationProperties { get; set; }

        /// <summary>
        /// Proprieta' secondaria della relazione
        /// </summary>
        [DataMember]
        [Mandatory]
        public PropertyDescriptorCollection DependentAssociationProperties { get; set; }

        /// <summary>
        /// Le descrizioni.
        /// </summary>
        [DataMember]
        public IDescriptions Descriptions { get; set; }

        /// <summary>
        /// Il nome della relazione.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(100)]
        [Trim]
        public string RelationName { get; set; }

        /// <summary>
        /// Livello de deserializzazione con cui viene oderinata la relaione
        /// </summary>
        [DataMember]
        [ExclusiveGroup(DESERIALIZATION_GROUP_NAME)]
        public AvailableDeserializationLevel RelatedDLevel { get; set; }

        /// <summary>
        /// Il nome dell'exchange handler esterno alla entita'.
        /// </summary>
        [DataMember]
        public string ExternalBizHandlerName { get; set; }

        #region Multiplicity

        /// <summary>
        /// Multiplicity del principale
        /// </summary>
        [DataMember]
        [Mandatory]
        [Trim]
        public string PrincipalMultiplicity { get; set; }

        /// <summary>
        /// Multiplicity del dipendente
        /// </summary>
        [DataMember]
        [Mandatory]
        [Trim]
        public string DependentMultiplicity { get; set; }

        #endregion

        /// <summary>
        /// Indica se è tipizzata
        /// </summary>
        [DataMember]
        public bool IsTyped { get; set; }

        /// <summary>
        /// Il tipo della state machine associata alla relazione.
        /// </summary>
        [DataMember]
        [Trim]
        public string TypeName { get; set; }

        /// <summary>
        /// Indica se la relazione non va mappata con i meccanismi
        /// Insert/Update/Delete di entity framework.
        /// </summary>
        [DataMember]
        public bool ExternalNotDBMapped { get; set; }

        /// <summary>
        /// Indica se inserisce o meno la foreign key sull'entità della relazione
        /// </summary>
        [DataMember]
        public bool ExcludeForeignKeyOnEntity { get; set; }

        /// <summary>
        /// Nome proprietà di navigazione sul parent
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxTextLength(100)]
        [ValidIdentifier]
        [Trim]
        public string PrincipalNavigationPropertyName { get; set; }

        /// <summary>
        /// Nome proprietà di navigazione sul Child
        /// </summary>
        [DataMember]
        [MaxTextLength(100)]
        [ValidIdentifier]
        [Trim]
        public string DependentNavigationPropertyName { get; set; }

        /// <summary>
        /// Estensione dell'entità
        /// </summary>
        [DataMember]
        public bool IsFreeExtension { get; set; }

        /// <summary>
        /// Lettura/scrittura a livello di modello della relazione nella proprietà di navigazione
        /// sull'entità parent
        /// </summary>
        [DataMember]
        public Modifier PrincipalNavigationPropertyGetModifier { get; set; }

        /// <summary>
        /// Lettura/scrittura a livello di modello della relazione nella proprietà di navigazione
        /// sull'entità parent
        /// </summary>
        [DataMember]
        public Modifier PrincipalNavigationPropertySetModifier { get; set; }

        /// <summary>
        /// Lettura/scrittura a livello di modello della relazione nella proprietà di navigazione
        /// sull'entità Dependent
        /// </summary>
        [DataMember]
        public Modifier DependentNavigationPropertyGetModifier { get; set; }

        /// <summary>
        /// Lettura/scrittura a livello di modello della relazione nella proprietà di navigazione
        /// sull'entità Dependent
        /// </summary>
        [DataMember]
        public Modifier DependentNavigationPropertySetModifier { get; set; }

        #endregion

        #region Non-Serializable Properties

        public bool IsRelationToExtendibility
        {
            get
            {
                // A fixed list of dependent entity names marks extensibility relations; it is
                // case-sensitive and throws when DependentEntityDescriptor is null.
                return string.Equals(DependentEntityDescriptor.EntityName, "AttributiEstesiValoriCO") ||
                       string.Equals(DependentEntityDescriptor.EntityName, "StatoAttualeCO") ||
                       string.Equals(DependentEntityDescriptor.EntityName, "PubblicazioneAttualeCO");
            }
        }

        /// <summary>
        /// È la relazione da un lato pressoche chiave all'entità a cui si assocerà successivemente 
        /// con la relazione inversa
        /// </summary>
        [DataMember]
        public RelationDescriptorCollection ChildRelations { get; set; }

        #endregion

        #region Public Methods

        /// <summary>
        /// Aggiunge una relazione estesa alla lista.
        /// </summary>
        /// <param name="relation">La relazione estesa da aggiungere.</param>
        public bool AddChildRelation(RelationDescriptor relation)
        {
            if (relation == null)
                throw new ArgumentNullException("relation");

            // Duplicates are judged by principal entity, dependent entity and relation name rather
            // than by reference, so an equivalent copy is rejected and false is returned.
            if (ChildRelations.Contains(relation, new RelationDescriptorEqualityComparer())) return false;

            ChildRelations.Add(relation);

            return true;
        }

        /// <summary>
        /// Rimuove una relazione estesa dalla lista.
        /// </summary>
        /// <param name="relation">La relazione estesa da rimuovere.</param>
        public bool RemoveChildRelation(RelationDescriptor relation)
        {
            // Null is rejected up front so the comparer never receives it.
            if (relation == null)
                throw new ArgumentNullException("relation");

            // The name-based check can succeed even though Remove uses reference equality; an
            // equivalent but distinct instance then stays in the list and Remove returns false.
            if (ChildRelations.Contains(relation, new RelationDescriptorEqualityComparer()))
                return ChildRelations.Remove(relation);

            return false;
        }

        /// <summary>
        /// Descrive la proprieta'
        /// </summary>
        /// <returns>La descrizione serializzata.</returns>
        public override string ToString()
        {
            return string.Format(
                "RelationName: {0}, PrincipalNavigationPropertyName: {1}, DependentNavigationPropertyName: {2}, PrincipalMultiplicity: {3}, DependentMultiplicity: {4}",
                RelationName, PrincipalNavigationPropertyName, DependentNavigationPropertyName,
                PrincipalMultiplicity, DependentMultiplicity);
        }
        #endregion

        #region RelationDescriptorEqualityComparer

        private class RelationDescriptorEqualityComparer : IEqualityComparer<IRelationDescriptor>
        {
            public bool Equals(IRelationDescriptor x, IRelationDescriptor y)
            {
                // The comparison is ordinal and case-sensitive, and it throws if either side has a
                // null entity descriptor, entity name or relation name.
                return x.PrincipalEntityDescriptor.EntityName.Equals(
                           y.PrincipalEntityDescriptor.EntityName) &&
                       x.DependentEntityDescriptor.EntityName.Equals(
                           y.DependentEntityDescriptor.EntityName) &&
                       x.RelationName.Equals(y.RelationName);
            }

            public int GetHashCode(IRelationDescriptor obj)
            {
                // The XOR matches Equals by using the same three fields; if principal and
                // dependent names are equal they cancel out, leaving only the relation name's
                // hash.
                return
                    obj.PrincipalEntityDescriptor.EntityName.GetHashCode() ^
                    obj.DependentEntityDescriptor.EntityName.GetHashCode() ^
                    obj.RelationName.GetHashCode();
            }
        }

        #endregion

        #region IRelationDescriptor Memebrs

        bool IRelationDescriptor.AddChildRelation(IRelationDescriptor relation)
        {
            // The cast means only concrete RelationDescriptor instances can be added through the
            // interface.
            return AddChildRelation((RelationDescriptor) relation);
        }

        bool IRelationDescriptor.RemoveChildRelation(IRelationDescriptor relation)
        {
            return RemoveChildRelation((RelationDescriptor) relation);
        }

        #region Serializable Properties

        IEntityDescriptor IRelationDescriptor.PrincipalEntityDescriptor
        {
            get { return PrincipalEntityDescriptor; }
            set { PrincipalEntityDescriptor = (EntityDescriptor) value; }
        }

        IEntityDescriptor IRelationDescriptor.DependentEntityDescriptor
        {
            get { return DependentEntityDescriptor; }
            set { DependentEntityDescriptor = (EntityDescriptor) value; }
        }

        IPropertyDescriptorCollection IRelationDescriptor.PrincipalAssociationProperties
        {
            get { return PrincipalAssociationProperties; }
            set { PrincipalAssociationProperties = (PropertyDescriptorCollection) value; }
        }

        IPropertyDescriptorCollection IRelationDescriptor.DependentAssociationProperties
        {
            get { return DependentAssociationProperties; }
            set { DependentAssociationProperties = (PropertyDescriptorCollection) value; }
        }

        IDescriptions IRelationDescriptor.Descriptions
        {
            get { return Descriptions; }
            set { Descriptions = value; }
        }

        string IRelationDescriptor.RelationName
        {
            get { return RelationName; }
            set { RelationName = value; }
        }

        IAvailableDeserializationLevel IRelationDescriptor.RelatedDLevel
        {
            get { return RelatedDLevel; }
            // Only a concrete AvailableDeserializationLevel or null is accepted.
            set { RelatedDLevel = (AvailableDeserializationLevel) value; }
        }

        string IRelationDescriptor.ExternalBizHandlerName
        {
            get { return ExternalBizHandlerName; }
            set { ExternalBizHandlerName = value; }
        }

        string IRelationDescriptor.PrincipalMultiplicity
        {
            get { return PrincipalMultiplicity; }
            set { PrincipalMultiplicity = value; }
        }

        string IRelationDescriptor.DependentMultiplicity
        {
            get { return DependentMultiplicity; }
            set { DependentMultiplicity = value; }
        }

        bool IRelationDescriptor.IsTyped
        {
            get { return IsTyped; }
            set { IsTyped = value; }
        }

        bool IRelationDescriptor.ExternalNotDBMapped
        {
            get { return ExternalNotDBMapped; }
            set { ExternalNotDBMapped = value; }
        }

        string IRelationDescriptor.PrincipalNavigationPropertyName
        {
            get { return PrincipalNavigationPropertyName; }
            set { PrincipalNavigationPropertyName = value; }
        }

        string IRelationDescriptor.DependentNavigationPropertyName
        {
            get { return DependentNavigationPropertyName; }
            set { DependentNavigationPropertyName = value; }
        }

        bool IRelationDescriptor.IsFreeExtension
        {
            get { return IsFreeExtension; }
            set { IsFreeExtension = value; }
        }

        #endregion

        #region Non-Serializable Properties

        IReadOnlyCollection<IRelationDescriptor> IRelationDescriptor.ChildRelations
        {
            // The interface exposes the list as read-only, but it is the live collection, so later
            // additions show up through it.
            get { return ChildRelations; }
        }

        #endregion

        #endregion
    }
}
