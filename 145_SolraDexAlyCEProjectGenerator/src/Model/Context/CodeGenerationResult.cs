/*
 * Collects messages raised during generation and answers questions about them by filtering on the
 * message subtype. Warnings never count as errors. A ProjectCompilationError counts as an error
 * whether or not it belongs to a test project, while HasProjectBuildError and
 * HasUnitTestProjectBuildError split those by IsTestProject.
 */
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Context
{
    public class CodeGenerationResult
    {
        private readonly ICollection<CodeGenerationMessage> _messages;

        public CodeGenerationResult()
        {
            _messages = new List<CodeGenerationMessage>();
        }

        public bool HasErrors
        {
            get
            {
                // UnitTestError messages are not part of this check, so a run whose only failures
                // are unit tests reports no errors here; HasUniTestError covers them.
                return _messages.OfType<CodeGenerationError>().Any() || _messages.OfType<ProjectCompilationError>().Any();
            }
        }

        public bool HasWarnings
        {
            get
            {
                return _messages.OfType<CodeGenerationWarning>().Any();
            }
        }

        /// <summary>
        /// Messages keep insertion order and duplicates are allowed; a null message is stored as is
        /// and skipped by every OfType filter.
        /// </summary>
        public void AddMessage(CodeGenerationMessage message)
        {
            _messages.Add(message);
        }

        public IEnumerable<CodeGenerationMessage> Messages { get { return _messages; } }
        
        public bool HasGenerationError
        {
            get { return _messages.OfType<CodeGenerationError>().Any(); }
        }

        public bool HasProjectBuildError
        {
            get
            {
                return _messages.OfType<ProjectCompilationError>().Any(p => !p.IsTestProject);
            }
        }

        public bool HasUnitTestProjectBuildError
        {
            get
            {
                return _messages.OfType<ProjectCompilationError>().Any(p => p.IsTestProject);
            }
        }

        public bool HasUniTestError
        {
            get
            {
                return _messages.OfType<UnitTestError>().Any();
            }
        }
    }

    public abstract class CodeGenerationMessage
    {
        public string Message { get; set; }
    }

    public class CodeGenerationWarning : CodeGenerationMessage
    {}

    public class CodeGenerationError : CodeGenerationMessage
    {}

    public class UnitTestError : CodeGenerationMessage
    {}

    public class ProjectCompilationError : CodeGenerationMessage
    {
        public bool IsTestProject { get; set; }
    }
}
