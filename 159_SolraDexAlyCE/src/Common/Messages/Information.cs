/*
 * An informational message built from a code with format arguments or from a validation result;
 * its Level is always Info.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Messages
{
    [DataContract(IsReference = true)]
    public class Information : BaseMessage
    {
        public Information(Int64 code, params String[] args) : base(code, args) { }

        public Information(ValidationResult validationResult) : base(validationResult) { }

        public override MessageLevel Level
        {
            get { return MessageLevel.Info; }
        }
    }
}
