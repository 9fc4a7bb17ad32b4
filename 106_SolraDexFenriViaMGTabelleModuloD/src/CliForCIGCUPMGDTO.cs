/*
 * Holds a flat record of key values plus one nested CliForContoCorrenteMGDTO, all serialized as
 * data members with no behavior.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System;
    using System.Runtime.Serialization;
    using SolraDex.AlyCE.Services.Common.DTO;

    [DataContract(Namespace="")]
    public class CliForCIGCUPMGDTO : BaseDTO
    {
        [DataMember]
        public System.Decimal CliforCg44 { get; set; }

        [DataMember]
        public System.Decimal DittaCg18 { get; set; }

        [DataMember]
        public System.Int32 Id { get; set; }

        [DataMember]
        public System.Int32 IdcigcupCo1h { get; set; }

        [DataMember]
        public System.Decimal? ProgREf08 { get; set; }

        /// <summary>
        /// Nullable byte: null when absent, otherwise 0 to 255.
        /// </summary>
        [DataMember]
        public System.Byte? ProgRMg35 { get; set; }

        [DataMember]
        public System.Decimal TipocfCg44 { get; set; }

        /// <summary>
        /// Serialized as a nested element. Nothing here initializes it, so it stays null unless the
        /// caller sets it.
        /// </summary>
        [DataMember]
        public CliForContoCorrenteMGDTO CliForCC { get; set; }
    }
}
