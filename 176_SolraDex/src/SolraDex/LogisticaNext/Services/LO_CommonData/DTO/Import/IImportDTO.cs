/*
 * Declares the import DTO contract, whose only member is its operation type, and the serializable
 * operation codes Write (10) and Delete (20).
 */
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
    public interface IImportDTO
    {
        /// <summary>
        /// Tipo dell'operazione di import
        /// </summary>
        ImportOperationType OperationType { get; }
    }

    [DataContract(Namespace = "")]
    public enum ImportOperationType
    {
        [EnumMember]
        Write = 10,
        [EnumMember]
        Delete = 20
    }
}
