/*
 * Holds one import record made of a decimal company value, a short type code, an int code, a
 * business name and an optional active flag. The operation type goes to the base import class. The
 * other five values are set once by the constructor and have no setters.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    /// <summary>
    /// An empty Namespace keeps the serialized element names of this data contract out of any XML
    /// namespace.
    /// </summary>
    [DataContract(Namespace = "")]
    public class CustSuppCHImportDTO : BaseImportDTO
    {
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public short Cstype { get; }
        [DataMember] public int Custsupp { get; }
        [DataMember] public string Businessname { get; }
        /// <summary>
        /// This is nullable, so it stays null when flgActive is omitted, which is different from an
        /// explicit 0.
        /// </summary>
        [DataMember] public short? FlgActive { get; }

        /// <summary>
        /// operationType comes first here, but it comes last in FeatureHistoryCHImportDTO and
        /// ProcessCHImportDTO. Callers that pass arguments by position must follow each class's own
        /// order.
        /// </summary>
        public CustSuppCHImportDTO(
            ImportOperationType operationType,
            decimal companyCg18,
            Int16 cstype,
            int custsupp,
            string businessname,
            short? flgActive = null) : base(operationType)
        {
            CompanyCg18 = companyCg18;
            Cstype = cstype;
            Custsupp = custsupp;
            Businessname = businessname;
            FlgActive = flgActive;
        }
    }
}
