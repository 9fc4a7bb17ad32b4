using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A material registration of a production order (PL03_REGMAT).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McRegMatPDDTO : BaseDTO
    {
        [DataMember]
        public string Articolo { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string CodLotto { get; set; }

        [DataMember]
        public string CodiceOperatore { get; set; }

        [DataMember]
        public DateTime? Data { get; set; }

        [DataMember]
        public DateTime? DataProc { get; set; }

        [DataMember]
        public DateTime? Datascadlotto { get; set; }

        [DataMember]
        public string Deposito { get; set; }

        [DataMember]
        public string Errori { get; set; }

        [DataMember]
        public decimal Id { get; set; }

        [DataMember]
        public string NumReg { get; set; }

        [DataMember]
        public decimal? NumeroFase { get; set; }

        [DataMember]
        public short? Processato { get; set; }

        [DataMember]
        public decimal ProgRiga { get; set; }

        [DataMember]
        public decimal? Quantita { get; set; }

        [DataMember]
        public string Rifext { get; set; }

        [DataMember]
        public string Sernum { get; set; }

        [DataMember]
        public string Stato { get; set; }

        [DataMember]
        public string Variante { get; set; }
    }
}
