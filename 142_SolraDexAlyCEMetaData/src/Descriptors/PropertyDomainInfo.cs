using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// Domain rules for a single property; IsAutoFill is computed from AutoFillChar and has no
    /// DataMember of its own.
    /// </summary>
    [DataContract(IsReference=true)]
    public class PropertyDomainInfo : IPropertyDomainInfo
    {
        #region Serializable Fields

        /// <summary>
        /// La lunghezzaa massima della stringa.
        /// </summary>
        [DataMember]
        public int MaxLength { get; set; }

        /// <summary>
        /// Per tipi decimal indica il numero massimo di cifre decimali.
        /// </summary>
        [DataMember]
        public int? Scale { get; set; }

        /// <summary>
        /// Indica se va fatto un controllo rispetto a 0.
        /// </summary>
        [DataMember]
        public CompareToZeroEnum? CompareToZero { get; set; }

        /// <summary>
        /// I caratteri ammessi.
        /// </summary>
        [DataMember]
        public AllowedChars? AllowedChars { get; set; }

        /// <summary>
        /// Campo obbligatorio.
        /// </summary>
        [DataMember]
        [Obsolete("Utilizzare Mandatory", false)]
        public bool AllowNull { get; set; }

        /// <summary>
        /// Tipo di "case" per stringhe.
        /// </summary>
        [DataMember]
        public StringCaseTypeEnum? StringCaseType { get; set; }

        /// <summary>
        /// Il tipo del nome del dominio.
        /// </summary>
        [DataMember]
        [Mandatory]
        [MaxLength(50)]
        public string SystemTypeName { get; set; }

        /// <summary>
        /// Tipologia di formattazione
        /// </summary>
        [DataMember]
        public FormatTypeEnum GEType { get; set; }

        /// <summary>
        /// Tipologia disponibilie.
        /// </summary>
        [DataMember]
        public CurrencyTypeEnum? CurrencyLink { get; set; }

        /// <summary>
        /// Nome del Range associato.
        /// </summary>
        [DataMember]
        public string RangeName { get; set; }

        /// <summary>
        /// Il tipo binario (Immagine o documento).
        /// </summary>
        [DataMember]
        public BinaryTypes? BinaryType { get; set; }

        /// <summary>
        /// Indica se e' previsto un carattere di autofill.
        /// </summary>
        public bool IsAutoFill
        {
            // Derived from AutoFillChar, so it survives serialization without being stored;
            // setting AutoFillChar to null turns autofill off.
            get { return AutoFillChar != null; }
        }

        /// <summary>
        /// The property holds the entity's document-archive publication; the metadata sets it.
        /// </summary>
        [DataMember]
        public bool IsPubblicazioneDMS { get; set; }

        /// <summary>
        /// Carattere autofill.
        /// </summary>
        [DataMember]
        public char? AutoFillChar { get; set; }

        /// <summary>
        /// Tipo di trimming per stringhe.
        /// </summary>
        [DataMember]
        public TrimTypes? AutoTrimMode { get; set; }

        /// <summary>
        /// Percorso della valuta nell'entita'.
        /// </summary>
        [DataMember]
        public string EntityCurrencyPath { get; set; }

        /// <summary>
        /// Valore minimo.
        /// </summary>
        [DataMember]
        public string MinValue { get; set; }

        /// <summary>
        /// Valore massimo.
        /// </summary>
        [DataMember]
        public string MaxValue { get; set; }
        #endregion

        #region Public Methods

        /// <summary>
        /// Descrive la proprieta'
        /// </summary>
        /// <returns>La descrizione serializzata.</returns>
        public override string ToString()
        {
            // Only the type name, format type and range name appear here; the numeric and string
            // limits are omitted.
            return string.Format(
                "SystemTypeName: {0}, GEType: {1}, RangeName: {2}",
                SystemTypeName, GEType, RangeName);
        }
        #endregion
    }
}
