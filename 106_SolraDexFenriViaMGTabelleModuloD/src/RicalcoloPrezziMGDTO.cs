/*
 * Carries a flat record of pricing-related values across a serialization boundary with
 * DataContractSerializer, and holds no logic of its own. Almost every member is a nullable
 * decimal, a nullable DateTime or a string, so each can be absent. The one exception is
 * TipoListinoElaborato, which always has a value. Anything that fills or reads these properties
 * does so directly, so there is no call order to keep.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    #region Using Directives.
    using System;
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;
    #endregion

    /// <summary>
    /// The empty Namespace puts the contract's XML elements in no namespace. Anything exchanging
    /// this type must use the same setting. Changing it would stop existing payloads from matching
    /// on deserialization.
    /// </summary>
    [DataContract(Namespace = "")]
    public class RicalcoloPrezziMGDTO : BaseDTO
    {
        /// <summary>
        /// Every DataMember here keeps the attribute's defaults. The element name is the property
        /// name, so renaming a property changes the wire format. EmitDefaultValue is true, so a
        /// null value is still written as a nil element. IsRequired is false, so a missing element
        /// leaves the property at its default, which is null here.
        /// </summary>
        [DataMember]
        public Nullable<decimal> AggiornamentoPrezzo { get; set; }
        [DataMember]
        public Nullable<decimal> ApplicazioniPersonalizzate { get; set; }
        [DataMember]
        public Nullable<decimal> AQuantita { get; set; }
        [DataMember]
        public Nullable<decimal> BVMBase { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore1 { get; set; }
        /// <summary>
        /// No member sets an Order, so DataContractSerializer writes the BaseDTO members first and
        /// then these in ordinal name order. As a worked case, BVMMoltiplicatore10 is written
        /// between BVMMoltiplicatore1 and BVMMoltiplicatore2, not after BVMMoltiplicatore9. Adding
        /// or renaming a member can shift where the others fall in that sequence.
        /// </summary>
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore10 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore2 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore3 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore4 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore5 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore6 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore7 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore8 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatore9 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMMoltiplicatoreBase { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante1 { get; set; }
        /// <summary>
        /// The BVMVariante members follow the same numbering pattern as BVMMoltiplicatore, from 1
        /// to 10, and the same ordinal ordering applies. BVMVariante10 therefore sits between
        /// BVMVariante1 and BVMVariante2 on the wire.
        /// </summary>
        [DataMember]
        public Nullable<decimal> BVMVariante10 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante2 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante3 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante4 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante5 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante6 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante7 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante8 { get; set; }
        [DataMember]
        public Nullable<decimal> BVMVariante9 { get; set; }
        /// <summary>
        /// String members such as this one are reference types, so a null string round-trips as a
        /// nil element. An empty string round-trips as an empty element, and the two stay
        /// distinguishable to the receiver.
        /// </summary>
        [DataMember]
        public string CodiceCampagna { get; set; }
        [DataMember]
        public Nullable<decimal> CostoAggiuntivo1 { get; set; }
        [DataMember]
        public Nullable<decimal> CostoAggiuntivo2 { get; set; }
        [DataMember]
        public Nullable<decimal> DaQuantita { get; set; }
        /// <summary>
        /// Each of the DateTime members is nullable, so an unset date is sent as nil rather than as
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public Nullable<DateTime> DataCreazioneListino { get; set; }
        [DataMember]
        public Nullable<DateTime> DataStampaListino { get; set; }
        [DataMember]
        public Nullable<DateTime> DataUltimoAggiornamento { get; set; }
        [DataMember]
        public Nullable<decimal> FattoreConversione { get; set; }
        [DataMember]
        public Nullable<decimal> FlagPrezzoBVM { get; set; }
        [DataMember]
        public Nullable<decimal> ImportoProvvigione { get; set; }
        [DataMember]
        public Nullable<decimal> IndicatoreCalcoloPrezzo1 { get; set; }
        [DataMember]
        public Nullable<decimal> IndicatoreCalcoloPrezzo2 { get; set; }
        [DataMember]
        public Nullable<decimal> IndicatoreCalcoloQuantita1 { get; set; }
        [DataMember]
        public Nullable<decimal> IndicatoreCalcoloQuantita2 { get; set; }
        [DataMember]
        public Nullable<decimal> IndicatoreGestionePrezzo { get; set; }
        [DataMember]
        public Nullable<decimal> ListinoVariato { get; set; }
        [DataMember]
        public Nullable<decimal> Maggiorazione1 { get; set; }
        [DataMember]
        public Nullable<decimal> Maggiorazione2 { get; set; }
        [DataMember]
        public Nullable<decimal> MaggiorazioneImporto { get; set; }
        [DataMember]
        public string Note { get; set; }
        [DataMember]
        public Nullable<decimal> NumeroListino { get; set; }
        [DataMember]
        public Nullable<decimal> NumeroListinoUtilizzato { get; set; }
        [DataMember]
        public Nullable<decimal> NumerPaginaStampaListino { get; set; }
        [DataMember]
        public Nullable<decimal> PercentualeProvvigione { get; set; }
        [DataMember]
        public Nullable<decimal> PercentualeRicaricoDelta { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoIvaCompresa { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoLordo { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoLordo2 { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoLordoCF { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoNetto { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoNetto2 { get; set; }
        [DataMember]
        public Nullable<decimal> PrezzoNettoCF { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto1 { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto2 { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto3 { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto4 { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto5 { get; set; }
        [DataMember]
        public Nullable<decimal> Sconto6 { get; set; }
        [DataMember]
        public Nullable<decimal> ScontoImporto { get; set; }
        [DataMember]
        public Nullable<decimal> Stato { get; set; }
        [DataMember]
        public string TabellaProvvigioniSconti { get; set; }
        /// <summary>
        /// This is the only non-nullable value member. It is always serialized, and a sender that
        /// never assigns it transmits 0. Likewise, a payload that omits the element leaves it at 0
        /// after deserialization, so the receiver cannot tell a missing value from a real 0.
        /// </summary>
        [DataMember]
        public decimal TipoListinoElaborato { get; set; }
        [DataMember]
        public Nullable<decimal> TipoVariazioneListino { get; set; }
        [DataMember]
        public string UMCF { get; set; }
        [DataMember]
        public Nullable<decimal> UMPers { get; set; }
        [DataMember]
        public Nullable<decimal> UnitaMisura { get; set; }
        [DataMember]
        public Nullable<decimal> ValoreLibero { get; set; }
    }
}
