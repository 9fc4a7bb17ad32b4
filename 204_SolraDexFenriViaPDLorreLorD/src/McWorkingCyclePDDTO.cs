using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A phase of the working cycle of a production order (PLVW_CICLI_INPROD).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McWorkingCyclePDDTO : BaseDTO
    {
        [DataMember]
        public string Attrezzo { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public decimal? Cadenzalavorazione { get; set; }

        [DataMember]
        public decimal? Cadenzapreparazione { get; set; }

        [DataMember]
        public string Centro { get; set; }

        [DataMember]
        public decimal? Codfase { get; set; }

        [DataMember]
        public DateTime? DataFinelav { get; set; }

        [DataMember]
        public DateTime? DataInilav { get; set; }

        [DataMember]
        public string Descrfase { get; set; }

        [DataMember]
        public string Documento { get; set; }

        [DataMember]
        public decimal? Fase { get; set; }

        [DataMember]
        public decimal Lavorazione { get; set; }

        [DataMember]
        public string Macchina { get; set; }

        [DataMember]
        public decimal? NumPezzi { get; set; }

        [DataMember]
        public string NumReg { get; set; }

        [DataMember]
        public decimal Numdoc { get; set; }

        [DataMember]
        public decimal ProgRiga { get; set; }

        [DataMember]
        public decimal Qtafase { get; set; }

        [DataMember]
        public decimal Qtalavorata { get; set; }

        [DataMember]
        public decimal Qtascartata { get; set; }

        [DataMember]
        public string Reparto { get; set; }

        [DataMember]
        public decimal? Riferimento { get; set; }

        [DataMember]
        public string Sezdoc { get; set; }

        [DataMember]
        public decimal Sottofase { get; set; }

        [DataMember]
        public decimal Stato_fase { get; set; }

        [DataMember]
        public decimal TempoTotlavorazione { get; set; }

        [DataMember]
        public decimal TempoTotpreparazione { get; set; }

        [DataMember]
        public decimal Tempoattesa { get; set; }

        [DataMember]
        public decimal Tempocoda { get; set; }

        [DataMember]
        public decimal? Terzista { get; set; }

        [DataMember]
        public decimal? UomoLavorazione { get; set; }

        [DataMember]
        public decimal? UomoPreparazione { get; set; }

        [DataMember]
        public string Variante_attrezzo { get; set; }
    }
}
