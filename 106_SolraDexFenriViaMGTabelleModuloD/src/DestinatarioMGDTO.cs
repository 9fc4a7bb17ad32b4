/*
 * Declares DestinatarioMGDTO, a serializable data contract that extends BaseDTO with flat scalar
 * members and two nested contracts from the CO_TabelleModulo DTO namespace. Only members marked
 * DataMember are serialized. Their wire names are the property names, so renaming a property
 * changes the message shape that clients see.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;



namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// Setting Namespace to the empty string means the serialized elements carry no XML namespace,
    /// so peers must send them unqualified for them to match.
    /// </summary>
    [DataContract(Namespace = "")]
    public class DestinatarioMGDTO : BaseDTO
    {

        [DataMember]
        public decimal CliforCg44 { get; set; }

        [DataMember]
        public string CodAlf { get; set; }

        [DataMember]
        public string CodDestin { get; set; }

        /// <summary>
        /// Nullable members like this one are written as nil when unset. Non-nullable decimals and
        /// bytes read back as zero when their element is missing from input.
        /// </summary>
        [DataMember]
        public DateTime? Datavaliva { get; set; }

        [DataMember]
        public decimal? Destcap { get; set; }

        [DataMember]
        public string Destcapchar { get; set; }

        [DataMember]
        public string Destcell { get; set; }

        [DataMember]
        public string Destcitta { get; set; }

        [DataMember]
        public string Destemail { get; set; }

        [DataMember]
        public string Destfax { get; set; }

        [DataMember]
        public string Destind { get; set; }

        [DataMember]
        public string Destindex { get; set; }

        [DataMember]
        public string Destnote { get; set; }

        [DataMember]
        public string Destpec { get; set; }

        [DataMember]
        public string Destprov { get; set; }

        [DataMember]
        public string Destragsoc { get; set; }

        [DataMember]
        public string Destragsocex { get; set; }

        [DataMember]
        public string Desttel { get; set; }

        [DataMember]
        public decimal DittaCg18 { get; set; }

        /// <summary>
        /// The byte type limits these values to the range 0 through 255; nothing in this class
        /// checks them further.
        /// </summary>
        [DataMember]
        public byte FlgAppiva { get; set; }

        [DataMember]
        public byte FlgApptaxdata { get; set; }

        [DataMember]
        public decimal FlgStetic { get; set; }

        [DataMember]
        public byte FlgTaxliable { get; set; }

        [DataMember]
        public decimal IndPrefstdoc { get; set; }

        [DataMember]
        public string Taxexemptionno { get; set; }

        [DataMember]
        public decimal TipocfCg44 { get; set; }

        [DataMember]
        public decimal Tipodestxdoc { get; set; }

        /// <summary>
        /// This nested contract is serialized as a child element, and null is sent as nil rather
        /// than as an empty object, so readers must check it before use.
        /// </summary>
        [DataMember]
        public AnagraficaGeneraleCODTO Anagrafica { get; set; }

        [DataMember]
        public StatoEsteroCODTO StatoEsteroCO { get; set; }


    }

}
