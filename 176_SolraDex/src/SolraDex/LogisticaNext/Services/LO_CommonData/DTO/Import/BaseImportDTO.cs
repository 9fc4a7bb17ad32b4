/*
 * Supplies the shared base for every import record, which holds only the operation type. It also
 * supplies the generic batch container, whose list is exposed both typed and as a non-generic
 * IList.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	#region Base Import

	[DataContract(Namespace = "")]
	public class BaseImportDTO : IImportDTO
	{
		[DataMember]
		public ImportOperationType OperationType { get; }

		public BaseImportDTO(ImportOperationType operationType)
		{
			this.OperationType = operationType;
		}
	}

	[DataContract(Namespace = "")]
	public class BaseImportListDTO<T> : IImportListDTO<T>, IImportListDTO where T : BaseImportDTO
	{
		#region Properties

		/// <summary>
		/// Returns the same List&lt;T&gt; instance, so items added through either view appear in
		/// both.
		/// </summary>
		System.Collections.IList IImportListDTO.ImportList => this.ImportList;

		/// <summary>
		/// Starts empty and has no setter, so callers add records to this instance instead of
		/// replacing it.
		/// </summary>
		[DataMember]
		public List<T> ImportList { get; } = new List<T>();

		#endregion

		#region Constructors

		public BaseImportListDTO() { }

		#endregion
	}

	#endregion
}
