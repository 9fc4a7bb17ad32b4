/*
 * Read-only snapshot of a long operation's state, sent to clients as a data contract. Map copies
 * each field from a LongOperationInfo, renaming several of them: ElaborationType becomes JobType
 * and StarterUserName becomes Owner. Because the setters are private, Map is the way shown here to
 * fill an instance.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.LongOperationEngine;

namespace SolraDex.AlyCE.Services.Common.DTO
{
	[DataContract(Namespace = "")]
	public class JobStatusDTO : BaseDTO, IJobStatusDTO
	{
		public static JobStatusDTO Map(LongOperationInfo jobInfo)
		{
			// A null source gives a null result rather than an empty status, so callers must check
			// what they get back.
			if (jobInfo == null) return null;
			return new JobStatusDTO
			{
				Id = jobInfo.Id,
				Description = jobInfo.Description,
				JobType = jobInfo.ElaborationType,
				Owner = jobInfo.StarterUserName,
				Requested = jobInfo.RequestDateTime,
				Started = jobInfo.StartedTime,
				Ended = jobInfo.EndedTime,
				ExecutingStatus = jobInfo.ExecutingStatus,
				OperationResult = jobInfo.OperationResult
			};
		}

		[DataMember]
		public Guid Id { get; private set; }

		[DataMember]
		public string Description { get; private set; }

		[DataMember]
		public string JobType { get; private set; }

		[DataMember]
		public string Owner { get; private set; }

		[DataMember]
		public DateTime Requested { get; private set; }

		/// <summary>
		/// Started and Ended are nullable and copied as they are, unlike Requested, which always
		/// holds a value.
		/// </summary>
		[DataMember]
		public DateTime? Started { get; private set; }

		[DataMember]
		public DateTime? Ended { get; private set; }

		[DataMember]
		public ExecutingStatus ExecutingStatus { get; private set; }

		[DataMember]
		public OperationResult OperationResult { get; private set; }

        public override string ToString()
        {
            // Id and the three timestamps are left out of this text.
            return String.Format("Description: {0}, JobType: {1}, Owner: {2}, ExecutingStatus: {3}, OperationResult: {4}", Description, JobType, Owner, ExecutingStatus, OperationResult);
        }
	}
}
