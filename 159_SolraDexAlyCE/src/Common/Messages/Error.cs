/*
 * Represents an error-level message, built from a code with format arguments, from a validation
 * result, or from an exception. The exception constructors fix the code to MessageCodes.Unknown,
 * keep the exception, and take its Message as the description.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Exceptions;

namespace SolraDex.AlyCE.Common.Messages
{
    [DataContract(IsReference = true)]
    public class Error : BaseMessage
    {
        private Exception _originalException;

        public Error(Int64 code, params String[] args) : base(code, args) { }
        public Error(ValidationResult validationResult) : base(validationResult) { }

        /// <summary>
        /// The description is set from the exception's text and flagged as already composed, while
        /// the code stays Unknown; a null exception throws only after the base constructor has run.
        /// </summary>
        public Error(Exception exception)
            : this((Int64) MessageCodes.Unknown)
        {
            if (exception == null) throw new ArgumentNullException("exception");

            OriginalException = exception;
            SetLocalizedDescription(exception.Message);
            AlreadyDescriptionComposed = true;
        }

        /// <summary>
        /// Chosen over the Exception overload when the argument's static type is
        /// BaseAlyCEException; it runs the same steps.
        /// </summary>
        public Error(BaseAlyCEException exception)
            : this((Int64) MessageCodes.Unknown)
        {
            if (exception == null) throw new ArgumentNullException("exception");

            OriginalException = exception;
            SetLocalizedDescription(exception.Message);
            AlreadyDescriptionComposed = true;
        }

        public Exception OriginalException
        {
            get { return _originalException; }
            private set { _originalException = value; }
        }

        public override MessageLevel Level
        {
            get { return MessageLevel.Error; }
        }
    }
}
