/*
 * Gives a named collection type for ProcessDetailCHImportDTO items by closing BaseImportListDTO
 * over that item type. The constructor only forwards to the base constructor.
 */
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    [DataContract(Namespace = "")]
    public class ProcessDetailCHImportListDTO : BaseImportListDTO<ProcessDetailCHImportDTO>
    {
        public ProcessDetailCHImportListDTO() : base() { }
    }
}
