/*
 * Base class for the metadata validation attributes, plus the result type they return. A subclass
 * supplies a ValidationCode and calls BuildDescriptorValidationResult when its check fails. That
 * method passes the context's member name through the overridable ComposeMessageArguments, then
 * looks up the text for the code in the current session's message composer. The resulting
 * DescriptorValidationResult carries the code, warning flag, property name and validated type name
 * beside the message, so DescriptorError can read them without parsing text.
 */
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Common.Messages;
using System;

namespace SolraDex.AlyCE.MetaData.Validations
{
    public abstract class DescriptorValidation : ValidationAttribute
    {
        public abstract MessageCodes ValidationCode { get; }

        /// <summary>
        /// Defaults to false and is copied into every result this class builds.
        /// </summary>
        public virtual bool IsWarning { get; protected set; }

        #region constructors
        public DescriptorValidation()
            : base() { }
        public DescriptorValidation(string errorMessage)
            : base(errorMessage) { }
        public DescriptorValidation(Func<string> errorMessageAccessor)
            : base(errorMessageAccessor) { }
        #endregion

        protected DescriptorValidationResult BuildDescriptorValidationResult(ValidationContext validationContext)
        {
            // The member name becomes both the message arguments and the result's PropertyName.
            // MaxTextLength with limit 10 on Name gives arguments {"Name", "10"}.
            var messageArguments = ComposeMessageArguments(validationContext.MemberName);
            // ObjectType.Name is the short type name, with no namespace.
            return new DescriptorValidationResult(ValidationCode, IsWarning, validationContext.MemberName, validationContext.ObjectType.Name, ComposeErrorMessage(validationContext, messageArguments));
        }

        protected string ComposeErrorMessage(ValidationContext validationContext, params string[] args)
        {
            return ComposeErrorMessage(validationContext, (long)ValidationCode, args);
        }

        public static string ComposeErrorMessage(ValidationContext validationContext, long validationCode, params string[] args)
        {
            // The text comes from SessionMessageComposer.Current, so composing needs a current
            // session composer.
            return SessionMessageComposer.Current.GetDescriptionFromCode(validationCode, args);
        }

        /// <summary>
        /// By default the only message argument is the property name.
        /// </summary>
        protected virtual string[] ComposeMessageArguments(string propertyDescription)
        {
            return new string[] { propertyDescription };
        }
    }

    /// <summary>
    /// Only the five-argument constructor sets IsWarning, PropertyName and ObjectName. The other
    /// constructors leave them false and null.
    /// </summary>
    public class DescriptorValidationResult : ValidationResult
    {
        public DescriptorValidationResult(MessageCodes validationCode, string errorMessage)
            : base(errorMessage)
        {
            ValidationCode = validationCode;
        }

        public DescriptorValidationResult(MessageCodes validationCode, string errorMessage, System.Collections.Generic.IEnumerable<string> memberNames)
            : base(errorMessage, memberNames)
        {
            ValidationCode = validationCode;
        }

        protected DescriptorValidationResult(MessageCodes validationCode, ValidationResult validationResult)
            : base(validationResult)
        {
            ValidationCode = validationCode;
        }

        public DescriptorValidationResult(MessageCodes validationCode, bool isWarning, string propertyName, string objectName, string errorMessage)
            : base(errorMessage)
        {
            ValidationCode = validationCode;
            IsWarning = isWarning;
            PropertyName = propertyName;
            ObjectName = objectName;
        }

        protected DescriptorValidationResult(DescriptorValidationResult validationResult)
            : base(validationResult)
        {
        }

        /// <summary>
        /// Private setters make the code and details fixed after construction.
        /// </summary>
        public MessageCodes ValidationCode { get; private set; }

        public bool IsWarning { get; private set; }
        public string PropertyName { get; private set; }
        public string ObjectName { get; private set; }
    }
}
