/*
 * Carries a team code and description for import, with no company number, plus the batch list
 * type.
 */
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class TeamCOImportDTO : BaseImportDTO
	{
		#region Properties
		[DataMember]
		public string Team { get; }

		[DataMember]
		public string Description { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// The operation type is the last argument here, unlike records that take it first, so
		/// positional calls must not follow the base-first pattern.
		/// </summary>
		public TeamCOImportDTO(string team, string description, ImportOperationType operationType) : base(operationType)
		{
			this.Team = team;
			this.Description = description;
		}
		#endregion
	}

	[DataContract(Namespace = "")]
	public class TeamCOImportListDTO : BaseImportListDTO<TeamCOImportDTO>
	{
		#region Constructors

		public TeamCOImportListDTO() { }

		#endregion
	}
}
