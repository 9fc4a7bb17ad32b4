/*
 * Holds one node record for data-contract serialization, and ProgettoPDDTO carries an array of
 * these in Nodi. Every property is a DataMember with an empty XML namespace, so all of them are
 * written, and any nullable one left unset is written as nil.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
namespace SolraDex.FenriVia.PD_TabelleModulo.DTO
{
    [DataContract(Namespace = "")]
    public class NodoPDDTO : BaseDTO
    {

        [DataMember]
        public string AlivaCg28 { get; set; }

        [DataMember]
        public string CodNodo { get; set; }

        [DataMember]
        public string CodProgPd68 { get; set; }

        /// <summary>
        /// The four cost members are nullable decimals, so an unset cost stays null rather than
        /// becoming 0.
        /// </summary>
        [DataMember]
        public decimal? Costoeffettivo { get; set; }

        [DataMember]
        public decimal? Costoordinato { get; set; }

        [DataMember]
        public decimal? Costoprevcalc { get; set; }

        [DataMember]
        public decimal? Costoprevman { get; set; }

        /// <summary>
        /// All six date members are nullable DateTime values and stay null until set.
        /// </summary>
        [DataMember]
        public DateTime? Datafineff { get; set; }

        [DataMember]
        public DateTime? Datafinpian { get; set; }

        [DataMember]
        public DateTime? Datafinprev { get; set; }

        [DataMember]
        public DateTime? Datainizeff { get; set; }

        [DataMember]
        public DateTime? Datainizpian { get; set; }

        [DataMember]
        public DateTime? Datainizprev { get; set; }

        [DataMember]
        public string Descr { get; set; }

        [DataMember]
        public string Descrestesa { get; set; }

        /// <summary>
        /// DittaCg18 is a non-nullable decimal, so a node built without setting it serializes as 0.
        /// </summary>
        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public decimal? Duratagg { get; set; }

        /// <summary>
        /// The Flg members mix byte, decimal and nullable decimal types, so a client must read each
        /// one with its own type.
        /// </summary>
        [DataMember]
        public byte FlgContribinteg { get; set; }

        [DataMember]
        public byte FlgContribprev { get; set; }

        [DataMember]
        public decimal? FlgEsclscpiede { get; set; }

        [DataMember]
        public decimal? FlgIvacomp { get; set; }

        [DataMember]
        public decimal FlgIvarid { get; set; }

        [DataMember]
        public byte FlgRitacc { get; set; }

        /// <summary>
        /// Importo cannot be null and defaults to 0, unlike Importoval and Impprevcalc.
        /// </summary>
        [DataMember]
        public decimal Importo { get; set; }

        [DataMember]
        public decimal? Importoval { get; set; }

        [DataMember]
        public decimal? Impprevcalc { get; set; }

        [DataMember]
        public decimal? Percmargine { get; set; }

        [DataMember]
        public string ValutaCg08 { get; set; }
    }
}
