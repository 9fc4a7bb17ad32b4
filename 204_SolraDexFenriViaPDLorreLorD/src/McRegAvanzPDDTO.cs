using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A progress registration of a production order phase (PL02_REGAVANZ).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McRegAvanzPDDTO : BaseDTO
    {
        [DataMember]
        public string Attivita { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public decimal? CausaleSospensione { get; set; }

        [DataMember]
        public string CodLotto { get; set; }

        [DataMember]
        public decimal? CodiceFase { get; set; }

        [DataMember]
        public string CodiceOperatore { get; set; }

        [DataMember]
        public string CodiceOperazione { get; set; }

        [DataMember]
        public string CodiceOrdine1 { get; set; }

        [DataMember]
        public string CodiceParte { get; set; }

        [DataMember]
        public string CodiceRisorsa { get; set; }

        [DataMember]
        public string CodiceSquadra { get; set; }

        [DataMember]
        public string CodiceStampoAttrezzo { get; set; }

        [DataMember]
        public string CodiceVersione { get; set; }

        [DataMember]
        public DateTime? Data { get; set; }

        [DataMember]
        public DateTime? DataProc { get; set; }

        [DataMember]
        public DateTime? Datascadlotto { get; set; }

        [DataMember]
        public string DepositoScarico { get; set; }

        [DataMember]
        public string DescrizioneOperazione { get; set; }

        [DataMember]
        public string Errori { get; set; }

        [DataMember]
        public decimal? FlgIntest { get; set; }

        [DataMember]
        public decimal Id { get; set; }

        [DataMember]
        public string NumReg { get; set; }

        [DataMember]
        public decimal? NumeroBolla { get; set; }

        [DataMember]
        public decimal? NumeroFase { get; set; }

        [DataMember]
        public decimal? NumeroFase1 { get; set; }

        [DataMember]
        public decimal? NumeroSottofase { get; set; }

        [DataMember]
        public decimal? OreMacchina { get; set; }

        [DataMember]
        public decimal? OreUomo { get; set; }

        [DataMember]
        public decimal? PezziAttesaDef { get; set; }

        [DataMember]
        public decimal? PezziBuoni { get; set; }

        [DataMember]
        public decimal? PezziScartati { get; set; }

        [DataMember]
        public short? Processato { get; set; }

        [DataMember]
        public decimal? ProgAvanz { get; set; }

        [DataMember]
        public decimal ProgRiga { get; set; }

        [DataMember]
        public string Rifext { get; set; }

        [DataMember]
        public byte[] Rowversion { get; set; }

        [DataMember]
        public string Sernum { get; set; }

        [DataMember]
        public string Stato { get; set; }

        [DataMember]
        public string TerzistaFornitore { get; set; }

        [DataMember]
        public string TipoTempo { get; set; }

        [DataMember]
        public string VarianteStampoAttrezzo { get; set; }
    }
}
