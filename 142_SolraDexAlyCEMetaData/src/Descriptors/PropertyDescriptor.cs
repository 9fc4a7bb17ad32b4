using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Reference-preserving contract; PropertyDomainInfo and PropertyDBMapDescriptor instances can
    /// be shared between descriptors and stay shared after deserialization.
    /// </summary>
    [DataContract(IsReference=true)]
    public class PropertyDescriptor : IPropertyDescriptor
    {
        #region Serializable fields
        /// <summary>
        /// Il nome della classe
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxLength(50)]
        public string EntityName { get; set; }

        /// <summary>
        /// Il nome della property.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxLength(50)]
        public string PropertyName { get; set; }

        /// <summary>
        /// Le descrizioni.
        /// </summary>
        [DataMember]
        [Mandatory]
        public IDescriptions Descriptions { get; set; }

        /// <summary>
        /// Il flag che indica se la propetry e' una chiave.
        /// </summary>
        [DataMember]
        public bool IsKey { get; set; }

        /// <summary>
        /// L'ordine di visualizzazione.
        /// </summary>
        [DataMember]
        public int Order { get; set; }

        /// <summary>
        /// Il flag che indica se la propetry e' obbligatoria.
        /// </summary>
        [DataMember]
        public bool Mandatory { get; set; }

        /// <summary>
        /// La proprieta per il mapping degli attributi di dominio.
        /// </summary>
        [DataMember]
        public PropertyDomainInfo PropertyDomainInfo { get; set; }

        /// <summary>
        /// default
        /// </summary>
        [DataMember]
        public string DefaultValue { get; set; }

        /// <summary>
        /// Modificatore di accessibilita dela proprietà get
        /// </summary>
        [DataMember]
        public Modifier GetModifier { get; set; }

        /// <summary>
        /// Modificatore di accessibilita dela proprietà set
        /// </summary>
        [DataMember]
        public Modifier SetModifier { get; set; }

        /// <summary>
        /// Indica se la proprietà e di sola lettura.
        /// </summary>
        public bool IsReadOnly
        {
            // True when the setter is anything but Public (ReadWrite).
            get { return SetModifier != Modifier.Public; }
        }

        /// <summary>
        /// Mappatura DB.
        /// </summary>
        [DataMember]
        public PropertyDBMapDescriptor PropertyDBMapDescriptor { get; set; }

        /// <summary>
        /// Indica se la proprieta' e' mappata a livello di DB.
        /// </summary>
        public bool IsDBMapped
        {
            // A null PropertyDBMapDescriptor means the property has no column; the DB-based checks
            // below return false in that case.
            get { return (PropertyDBMapDescriptor != null); }
        }

        /// <summary>
        /// Indca se il campo può essere usato in distinct
        /// </summary>
        public bool IsDistinctAllowed
        {
            get
            {
                // Unmapped properties are never treated as distinct-capable.
                if (!IsDBMapped)
                    return false;

                var dbType = PropertyDBMapDescriptor.DbTypeName;
                // The comparison is exact and case-sensitive, so "TEXT" or "ntext" count as
                // allowed.
                return dbType != "text" && dbType != "image";
            }
        } 

        /// <summary>
        /// Indica se è un campo da fare un RTrim
        /// sulla proprietà associata (di tipo stringa)
        /// </summary>
        public bool IsRTrimmed
        {
            get
            {
                // Unmapped properties are never reported as right-trimmed.
                if (!IsDBMapped)
                    return false;

                var dbType = PropertyDBMapDescriptor.DbTypeName;

                // Fixed-length char columns are padded with trailing spaces, so only these two
                // type names, exact and lowercase, mark the value for RTrim.
                return dbType == "char" || dbType == "nchar";
            }
        }

        /// <summary>
        /// Indica se la proprietà è una descrizione.
        /// </summary>
        [DataMember]
        public bool IsDescription { get; set; }

        /// <summary>
        /// Indica se la proprietà è un valore di un range di valori.
        /// </summary>
        public bool IsRangeValue
        {
            get
            {
                // Throws NullReferenceException when PropertyDomainInfo is null; an empty
                // RangeName counts the same as none.
                return !String.IsNullOrEmpty(PropertyDomainInfo.RangeName);
            }
        }

        IPropertyDomainInfo IPropertyDescriptor.PropertyDomainInfo
        {
            get { return PropertyDomainInfo; }
            // The cast accepts only the concrete PropertyDomainInfo or null.
            set { PropertyDomainInfo = (PropertyDomainInfo) value; }
        }

        IPropertyDBMapDescriptor IPropertyDescriptor.PropertyDBMapDescriptor
        {
            get { return PropertyDBMapDescriptor; }
            // The cast accepts only the concrete PropertyDBMapDescriptor or null; assigning null
            // makes IsDBMapped false.
            set { PropertyDBMapDescriptor = (PropertyDBMapDescriptor) value; }
        }

        /// <summary>
        /// Indica se la proprietà è un campo con concorrenza per la gestione di
        /// aggiornamenti e cancellazioni nei bulkmove.
        /// </summary>
        public bool IsConcurrencyValue
        {
            // Any strategy value, including the enum's default, counts as concurrency-tracked;
            // only null disables it.
            get { return ConcurencyStrategy != null; }
        }

        /// <summary>
        /// Definisce il tipo di accesso concorrente
        /// </summary>
        [DataMember]
        public OptimisticConcurrencyStrategy? ConcurencyStrategy { get; set; }

        #endregion

        #region Public Methods
        /// <summary>
        /// Descrive la proprieta'
        /// </summary>
        /// <returns>La descrizione serializzata.</returns>
        public override string ToString()
        {
            // IsRangeValue is evaluated here, so ToString throws when PropertyDomainInfo is null.
            return string.Format(
                "EntityName: {0}, PropertyName: {1}, IsKey: {2}, Order: {3}, Mandatory: {4}, IsDescription: {5}, IsDBMapped: {6}, IsRangeValue: {7}, PropertyDomainInfo: {8}, PropertyDBMapDescriptor: {9}",
                EntityName, PropertyName, IsKey, Order, Mandatory, IsDescription, IsDBMapped, IsRangeValue, PropertyDomainInfo, PropertyDBMapDescriptor);
        }
        #endregion
    }
}
