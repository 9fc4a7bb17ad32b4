using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common.Messages
{
    /// <summary>
    /// A plain message: the lowest level, never counted as an error.
    /// </summary>
    [DataContract(IsReference = true)]
    public class Message : BaseMessage
    {
        public Message(Int64 code, params String[] args) : base(code, args) { }

        public Message(ValidationResult validationResult) : base(validationResult) { }

        public override MessageLevel Level
        {
            get { return MessageLevel.Message; }
        }
    }
}
