/*
 * Gives a named collection type for CustSuppCHImportDTO items by closing the generic
 * BaseImportListDTO over that item type. The parameterless constructor only forwards to the base
 * constructor.
 */
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    [DataContract(Namespace = "")]
    public class CustSuppCHImportListDTO : BaseImportListDTO<CustSuppCHImportDTO>
    {
        public CustSuppCHImportListDTO() : base() { }
    }
}
