/*
 * Pairs a CodDepMg58 code and DittaCg18 with an int Id. The related DepositoMGDTO is a data
 * member, so it serializes nested inside this object.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_WMSConnector.DTO
{
    [DataContract(Namespace = "")]
    public class WMSStorageConfigMGDTO : BaseDTO
    {
        [DataMember]
        public string CodDepMg58 { get; set; }
        [DataMember]
        public decimal DittaCg18 { get; set; }
        [DataMember]
        public int Id { get; set; }
        [DataMember]
        public DepositoMGDTO WMSStorageConfigMG_DepositoMG { get; set; }
    }
}
