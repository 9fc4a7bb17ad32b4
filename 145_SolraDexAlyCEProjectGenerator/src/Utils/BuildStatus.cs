/*
 * Immutable result of a build: the error and warning messages collected during it and whether it
 * succeeded; SolutionBuilder creates instances from its collected lists.
 */
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    public class BuildStatus
    {
        internal BuildStatus(IEnumerable<string> errors, IEnumerable<string> warnings, bool successful)
        {
            Errors = errors;
            Warnings = warnings;
            Successful = successful;
        }

        public IEnumerable<string> Errors { get; private set; }

        public IEnumerable<string> Warnings { get; private set; }

        public bool Successful { get; private set; }

        /// <summary>
        /// Shared successful result with empty error and warning sequences.
        /// </summary>
        public static BuildStatus Success = new BuildStatus(Enumerable.Empty<string>(),
                                                             Enumerable.Empty<string>(), true);
    }
}
