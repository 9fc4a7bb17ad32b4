/*
 * Holds one feature history record for an import as eight values plus the operation type, which
 * goes to the base class. None of the values has a default, so every caller supplies all nine
 * arguments. The values are stored unchanged in read-only properties.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_HandlingData.DTO.DTO.Custom.Import
{
    [DataContract(Namespace = "")]
    public class FeatureHistoryCHImportDTO : BaseImportDTO
    {
        [DataMember] public decimal CompanyCg18 { get; }
        [DataMember] public string Container { get; }
        [DataMember] public string Feature { get; }
        [DataMember] public Int16 IndEntity { get; }
        [DataMember] public string Lot { get; }
        [DataMember] public string Part { get; }
        [DataMember] public string PartConfig { get; }
        [DataMember] public string ElementValue { get; }

        /// <summary>
        /// operationType is the last parameter here, unlike in the customer DTOs where it comes
        /// first. Positional callers must match this order.
        /// </summary>
        public FeatureHistoryCHImportDTO(
            decimal companyCg18,
            string container,
            string feature,
            Int16 indEntity,
            string lot,
            string part,
            string partConfig,
            string elementValue,
            ImportOperationType operationType
            ) : base(operationType)
        {
            CompanyCg18 = companyCg18;
            Container = container;
            Feature = feature;
            IndEntity = indEntity;
            Lot = lot;
            Part = part;
            PartConfig = partConfig;
            ElementValue = elementValue;
        }
    }
}
