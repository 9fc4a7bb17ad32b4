/*
 * Holds one page of portal companies: its page size and number, the total count, the count
 * actually returned, and the companies with their code, id and name.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
    /// <summary>
    /// The empty namespace leaves the serialized elements without an XML namespace.
    /// </summary>
    [DataContract(Namespace ="")]
    public class PolyedroCompanyResult
    {
        [DataMember]
        public int TotalCount { get; set; }
        [DataMember]
        public int ActualCount { get; set; }
        [DataMember]
        public IList<PolyedroCompany> Companies { get; set; }
        [DataMember]
        public int PageSize { get; set; }
        [DataMember]
        public int PageNumber { get; set; }
    }

    [DataContract(Namespace = "")]
    public class PolyedroCompany
    {
        [DataMember]
        public int CompanyCode { get; set; }
        [DataMember]
        public int CompanyId { get; set; }
        [DataMember]
        public string CompanyName { get; set; }
    }
}
