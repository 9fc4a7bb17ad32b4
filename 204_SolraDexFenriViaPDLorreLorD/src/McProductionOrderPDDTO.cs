using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A production order with its item, quantities and dates (PLVW_ORDPROD).
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McProductionOrderPDDTO : BaseDTO
    {
        [DataMember]
        public string Articolo { get; set; }

        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string CodCiclo { get; set; }

        [DataMember]
        public decimal? CodCliente { get; set; }

        [DataMember]
        public DateTime? DataConsegna { get; set; }

        [DataMember]
        public DateTime? DataLancio { get; set; }

        [DataMember]
        public string DescrArticolo { get; set; }

        [DataMember]
        public string Documento { get; set; }

        [DataMember]
        public DateTime? Lastchange { get; set; }

        [DataMember]
        public string MagPref { get; set; }

        [DataMember]
        public decimal NumDoc { get; set; }

        [DataMember]
        public string NumReg { get; set; }

        [DataMember]
        public decimal PriorOrdine { get; set; }

        [DataMember]
        public decimal ProgRiga { get; set; }

        [DataMember]
        public decimal? QtaMovimentazione { get; set; }

        [DataMember]
        public decimal? QtaOrdinata { get; set; }

        [DataMember]
        public decimal QtaVersata { get; set; }

        [DataMember]
        public string RagioneSociale { get; set; }

        [DataMember]
        public string Sezionale { get; set; }

        [DataMember]
        public byte StatoAvanzamento { get; set; }

        [DataMember]
        public string UmQta { get; set; }

        [DataMember]
        public string Variante { get; set; }

        [DataMember]
        public decimal? VersCiclo { get; set; }
    }
}
