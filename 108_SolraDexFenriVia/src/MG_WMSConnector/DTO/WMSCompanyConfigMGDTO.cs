/*
 * Describes per-company connector settings as a data contract derived from BaseDTO. It holds a
 * decimal company key, a byte value and five string settings.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_WMSConnector.DTO
{
    [DataContract(Namespace = "")]
    public class WMSCompanyConfigMGDTO : BaseDTO
    {
        /// <summary>
        /// Same decimal type as DittaCg18 in WMSStorageConfigMGDTO.
        /// </summary>
        [DataMember]
        public decimal DittaCg18 { get; set; }

        [DataMember]
        public byte FlgWmsattivo { get; set; }

        [DataMember]
        public string Tseambiente { get; set; }

        [DataMember]
        public string Waambiente { get; set; }

        [DataMember]
        public string Wabaseurl { get; set; }

        [DataMember]
        public string Wapassword { get; set; }

        [DataMember]
        public string Wautente { get; set; }
    }
}
