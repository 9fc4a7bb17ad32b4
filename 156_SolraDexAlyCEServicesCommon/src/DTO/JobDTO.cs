/*
 * Data contract that names a job and its job type, serialized with an empty XML namespace.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
	[DataContract(Namespace = "")]
	public class JobDTO : BaseDTO, IJobDTO
	{
		[DataMember]
		public string JobName { get; set; }

		[DataMember]
		public string JobType { get; set; }
	}
}
