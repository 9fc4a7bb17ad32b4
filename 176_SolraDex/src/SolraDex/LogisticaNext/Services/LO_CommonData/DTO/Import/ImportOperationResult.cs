/*
 * Serializable outcome codes for an import operation: OK 10, Error 20.
 */
using System.Runtime.Serialization;
namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
    [DataContract(Namespace = "")]
    public enum ImportOperationResult
    {
        [EnumMember]
        OK = 10, 
        [EnumMember]
        Error = 20
    }
}
