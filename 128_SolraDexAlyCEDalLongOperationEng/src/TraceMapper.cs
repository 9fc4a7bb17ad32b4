/*
 * Copies trace rows field by field between FW_LongOperationTrace and the engine's
 * LongOperationTraceData; null in gives null out.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System.Transactions;
	using Engine = SolraDex.AlyCE.LongOperationEngine;

	internal static class TraceMapper
	{
	    internal static Engine.LongOperationTraceData EntityToDTO(FW_LongOperationTrace entity)
	    {
            if (entity == null) return null;

	        var converted = new Engine.LongOperationTraceData
	            {
	                LongOperationId = entity.LongOperationId,
	                TraceRowId = entity.TraceRowId,
	                CreationDate = entity.CreationDate,
	                TraceCode = entity.TraceCode,
	                UserDescription = entity.UserDescription,
	                IsError = entity.IsError
	            };
	        return converted;
	    }

        /// <summary>
        /// Fills the given row when one is passed, so a loaded row is updated in place; otherwise a
        /// new row is created. Both keys, LongOperationId and TraceRowId, come from the DTO, so the
        /// caller must have set them.
        /// </summary>
        internal static FW_LongOperationTrace DTOtoEntity(Engine.LongOperationTraceData operation, FW_LongOperationTrace entity)
        {
            if (operation == null) return null;

            var converted = entity ?? new FW_LongOperationTrace();

            converted.LongOperationId = operation.LongOperationId;
            converted.TraceRowId = operation.TraceRowId;
            converted.CreationDate = operation.CreationDate;
            converted.TraceCode = operation.TraceCode;
            converted.UserDescription = operation.UserDescription;
            converted.IsError = operation.IsError;

            return converted;
        }
	}
}
