using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;


namespace SolraDex.FenriVia.FW_TabelleModulo.DTO
{
    /// <summary>
    /// Empty namespace keeps the data contract out of any XML namespace. The members are the
    /// licence data of the licence table as ILicenseInfo reports them.
    /// </summary>
    [DataContract(Namespace = "")]
    public class LicenseFWDTO : BaseDTO
    {
        [DataMember]
        public long CodLicenza { get; set; }

        [DataMember]
        public string NumLicenza { get; set; }

        [DataMember]
        public string KeyAttivazione { get; set; }

        [DataMember]
        public System.DateTime DataRilascio { get; set; }

        [DataMember]
        public string PartitaIvaCliente { get; set; }

        [DataMember]
        public string PartitaIvaRivenditore { get; set; }

        [DataMember]
        public int LicenzaDemo { get; set; }

        [DataMember]
        public int NumeroPostazioni { get; set; }

        [DataMember]
        public int Quantita { get; set; }

        [DataMember]
        public bool IsValid { get; set; }
    }
}
