/*
 * A data-contract error message that can be built from a descriptor validation result, a plain
 * ValidationResult, a code with format arguments, or an exception. PropertyName and ObjectName are
 * serialized with it.
 */
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Runtime.Serialization;

using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Messages
{
    [DataContract]
    public class DescriptorError : Error
    {
        [DataMember]
        public string PropertyName { get; set; }
        [DataMember]
        public string ObjectName { get; set; }

        public DescriptorError(DescriptorValidationResult validationResult) : base(validationResult)
        {
            // Only the first member name is kept. When the result names no members, PropertyName
            // is null.
            PropertyName = validationResult.MemberNames.FirstOrDefault ();
            ObjectName = validationResult.ObjectName;
        }

        /// <summary>
        /// Plain DataAnnotations results have no message code, so they map to Unknown and keep
        /// their own text.
        /// </summary>
        public DescriptorError(ValidationResult validationResult)
            : base((long)MessageCodes.Unknown, validationResult.ErrorMessage)
        {
        }

        protected DescriptorError(long code, string description)
            : base(code, description)
        { }
        public DescriptorError(long code, params string[] args)
            : base(code, args)
        { }

        /// <summary>
        /// Chains to the params constructor with no arguments, giving an Unknown-coded error.
        /// </summary>
        public DescriptorError(System.Exception exception)
            : this((long)MessageCodes.Unknown)
        { }
    }
}
