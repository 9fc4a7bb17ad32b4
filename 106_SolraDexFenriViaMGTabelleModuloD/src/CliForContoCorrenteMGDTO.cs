/*
 * Carries one record as a flat DataContract with no behavior. It is also embedded as CliForCC
 * inside CliForCIGCUPMGDTO, so changing its members changes that DTO's serialized shape too.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Services.Common.DTO;

    /// <summary>
    /// The empty namespace keeps element names unqualified, matching the other DTOs here.
    /// </summary>
    [DataContract(Namespace="")]
    public class CliForContoCorrenteMGDTO : BaseDTO
    {
        [DataMember]
        public System.String Bban { get; set; }

        [DataMember]
        public System.String Bicbancaestera { get; set; }

        [DataMember]
        public System.Decimal? Ccabi { get; set; }

        [DataMember]
        public System.String Ccaddetto { get; set; }

        [DataMember]
        public System.Decimal? Cccab { get; set; }

        [DataMember]
        public System.String Ccdesagenz { get; set; }

        [DataMember]
        public System.String Ccforn { get; set; }

        [DataMember]
        public System.Decimal? Ccfornfactor { get; set; }

        /// <summary>
        /// Non-nullable decimals like this one serialize as 0 when never set, so a missing value
        /// cannot be told apart from a real zero.
        /// </summary>
        [DataMember]
        public System.Decimal Ccggval { get; set; }

        /// <summary>
        /// Shares these key fields with CliForCIGCUPMGDTO, but nothing in this code checks that the
        /// two copies match.
        /// </summary>
        [DataMember]
        public System.Decimal CliforCg44 { get; set; }

        [DataMember]
        public System.Decimal DittaCg18 { get; set; }

        [DataMember]
        public System.Decimal FlgPref { get; set; }

        /// <summary>
        /// A byte, while FlgPref above is a decimal, so the two flags are serialized as different
        /// types.
        /// </summary>
        [DataMember]
        public System.Byte FlgPrefIncassi { get; set; }

        [DataMember]
        public System.String Iban { get; set; }

        [DataMember]
        public System.Int32 Id { get; set; }

        [DataMember]
        public System.String Idbancaestera { get; set; }

        [DataMember]
        public System.Decimal IndTipoop { get; set; }

        [DataMember]
        public System.String Locbancaestera { get; set; }

        [DataMember]
        public System.String Nomebancaestera { get; set; }

        /// <summary>
        /// Non-nullable byte, while ProgRMg35 in CliForCIGCUPMGDTO is nullable. Here an unset value
        /// serializes as 0.
        /// </summary>
        [DataMember]
        public System.Byte ProgR { get; set; }

        [DataMember]
        public System.Decimal? Tipobanca { get; set; }

        [DataMember]
        public System.Decimal TipocfCg44 { get; set; }
    }
}
