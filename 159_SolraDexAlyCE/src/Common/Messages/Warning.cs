using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Messages
{
    /// <summary>
    /// A warning blocks an operation like an error while TreatAsError is set; MessageContainer
    /// clears the flag for warnings whose code is in its bypass list.
    /// </summary>
    [DataContract(IsReference = true)]
    public class Warning : BaseMessage
    {
        public Warning(Int64 code, params String[] args) : base(code, args)
        {
            TreatAsError = true;
        }

        public Warning(ValidationResult validationResult) : base(validationResult)
        {
            TreatAsError = true;
        }

        [DataMember]
        public bool TreatAsError { get; set; }

        public override MessageLevel Level
        {
            get { return MessageLevel.Warning; }
        }
    }
}
