/*
 * Reports, for each imported object, its outcome and a message. It also gathers these reports in a
 * list that starts empty.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class ImportResultDTO
	{
		/// <summary>
		/// Typed as object, so the key can be any value the importer uses to identify the record.
		/// </summary>
		[DataMember]
		public object ObjectKey { get; }

		[DataMember]
		public ImportOperationResult OperationResult { get; }

		[DataMember]
		public string Message { get; }

		public ImportResultDTO(object objectKey, ImportOperationResult operationResult, string message)
		{
			this.ObjectKey = objectKey;
			this.OperationResult = operationResult;
			this.Message = message;
		}
	}

	[DataContract(Namespace = "")]
	public class ImportResultListDTO
	{
		[DataMember]
		public List<ImportResultDTO> ResultList { get; } = new List<ImportResultDTO>();
	}
}
