/*
 * Decides whether generated sources may be checked in by testing the configured CheckInPolicy
 * flags against a CodeGenerationResult. Each refusal is reported through the output manager at
 * Info level.
 */
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;

namespace SolraDex.AlyCE.ProjectGenerator.Utils
{
    /// <summary>
    /// Class to evaluate if source should be checkin, with respect to checkin policy and generation result.
    /// </summary>
    public class CheckinPolicyEvaluator
    {
        private readonly CodeGenerationResult _generationResult;
        private readonly CheckInPolicy _currentPolicy;
        private readonly IOutputManager _outputManager;

        public CheckinPolicyEvaluator(CodeGenerationResult generationResult, CheckInPolicy currentPolicy, IOutputManager outputManager)
        {
            _generationResult = generationResult;
            _currentPolicy = currentPolicy;
            _outputManager = outputManager;
        }

        /// <summary>
        /// Method that evaluate definition set for checkin and compare it to actual generation result.
        /// </summary>
        /// <returns></returns>
        public bool EvaluateCheckinCondition()
        {
            // Always is tested first, so it wins even when Never or other flags are also set, and
            // it skips every result check.
            if (_currentPolicy.HasFlag(CheckInPolicy.Always))
                return true;

            if (_currentPolicy.HasFlag(CheckInPolicy.Never))
            {
                _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files", _currentPolicy), PriorityLevel.Info);
                return false;
            }

            // A generation error refuses check-in under any policy that lacks Always, whatever
            // other flags are set.
            if (_generationResult.HasGenerationError)
            {
                _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files because some unexpected errors occurred", _currentPolicy), PriorityLevel.Info);
                return false;
            }

            // Each build check runs only when its flag is set and returns at once on refusal, so
            // at most one message is written.
            if (_currentPolicy.HasFlag(CheckInPolicy.NoProjectBuildError))
            {
                if (_generationResult.HasProjectBuildError)
                {
                    _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files because some projects does not build correctly", _currentPolicy), PriorityLevel.Info);
                    return false;
                }
            }

            if (_currentPolicy.HasFlag(CheckInPolicy.NoTestProjectBuildError))
            {
                if (_generationResult.HasUnitTestProjectBuildError)
                {
                    _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files because some unit test projects does not build correctly", _currentPolicy), PriorityLevel.Info);
                    return false;
                }
            }

            if (_currentPolicy.HasFlag(CheckInPolicy.NoUnitTestError))
            {
                // Test options are read from the shared GenerationContext.Current, not from the
                // result. This flag also requires that unit tests ran: with no test options or
                // ExecuteUnitTests false, check-in is refused even though no test failed.
                if (GenerationContext.Current.Options.TestOptions != null && GenerationContext.Current.Options.TestOptions.ExecuteUnitTests)
                {
                    if (_generationResult.HasUniTestError)
                    {
                        _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files because failed unit test were found", _currentPolicy), PriorityLevel.Info);
                        return false;
                    }
                }
                else
                {
                    _outputManager.Inform(string.Format("Check-in policy {0} prevent generator to check-in files because no unit test were executed", _currentPolicy), PriorityLevel.Info);
                    return false;
                }
            }

            // Reached when no set flag found a problem, for example a policy with only
            // NoProjectBuildError and a result with no generation or project build errors.
            return true;
        }
    }
}
