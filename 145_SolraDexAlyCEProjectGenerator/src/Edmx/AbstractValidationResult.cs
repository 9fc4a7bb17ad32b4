/*
 * Wraps a sequence of Entity Framework schema errors so callers can test for failure and print
 * them. EdmxValidationResult carries model-validation errors and ViewGenerationResult carries
 * view-generation errors, and both format exactly as the base class does, one error per line.
 */
using System.Collections.Generic;
using System.Data.Entity.Core.Metadata.Edm;
using System.Linq;
using System.Text;

namespace SolraDex.AlyCE.ProjectGenerator.Edmx
{
    public abstract class AbstractValidationResult
    {
        protected AbstractValidationResult(IEnumerable<EdmSchemaError> mappingErros)
        {
            // The sequence is kept as passed, so a lazy query is re-run by each HasError or
            // ToString call, and a null sequence makes both throw.
            ValidationErrors = mappingErros;
        }

        public IEnumerable<EdmSchemaError> ValidationErrors{ get; private set;}

        public virtual bool HasError{get{return ValidationErrors.Any();}}

        /// <summary>
        /// Each error's own ToString goes on its own line, and no errors yields an empty string.
        /// </summary>
        public override string ToString()
        {
            var message = new StringBuilder();

            foreach (var e in ValidationErrors)
                message.AppendLine(e.ToString());

            return message.ToString();
        }
    }

    public class EdmxValidationResult : AbstractValidationResult
    {
        public EdmxValidationResult(IEnumerable<EdmSchemaError> validationErrors)
            : base(validationErrors)
        {
        }

        public override string ToString()
        {
            var message = new StringBuilder();

            message.Append(base.ToString());

            return message.ToString();
        }
    }

    public class ViewGenerationResult : AbstractValidationResult
    {
        public ViewGenerationResult(IEnumerable<EdmSchemaError> viewGenerationErrors)
            : base(viewGenerationErrors)
        {
        }

        public override string ToString()
        {
            var message = new StringBuilder();
            message.Append(base.ToString());
            return message.ToString();
        }
    }
}
