using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.PD_LorreLor.DTO
{
    /// <summary>
    /// A component of the bill of materials of a production order, as the MES view PLVW_DISBA_INPROD
    /// gives it.
    /// The properties carry the entity's names, which the module's profile maps both ways.
    /// </summary>
    [DataContract(Namespace = "")]
    public class McBillMaterialPDDTO : BaseDTO
    {
        [DataMember]
        public decimal Azienda { get; set; }

        [DataMember]
        public string Codcomponente { get; set; }

        [DataMember]
        public decimal? Codfase { get; set; }

        [DataMember]
        public string Codvariante { get; set; }

        [DataMember]
        public string Depimpegno { get; set; }

        [DataMember]
        public string Deplegame { get; set; }

        [DataMember]
        public string Documento { get; set; }

        [DataMember]
        public Guid Identlegame { get; set; }

        [DataMember]
        public string NumReg { get; set; }

        [DataMember]
        public decimal Numdoc { get; set; }

        [DataMember]
        public decimal ProgRiga { get; set; }

        [DataMember]
        public decimal? Qtaesplosa { get; set; }

        [DataMember]
        public decimal Seqcomponente { get; set; }

        [DataMember]
        public string Sezdoc { get; set; }

        [DataMember]
        public decimal? Struttura { get; set; }
    }
}
