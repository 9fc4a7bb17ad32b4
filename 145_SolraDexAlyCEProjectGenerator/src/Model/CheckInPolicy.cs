namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    using System;

    /// <summary>
    /// Bits 1, 2, 4 and 8 are the combinable conditions. Never is 16, a separate bit, so it can
    /// also be OR-ed with the others and has to be tested explicitly.
    /// </summary>
    [Flags]
    public enum CheckInPolicy
    {
        Never=16,
        NoProjectBuildError = 1,
        NoTestProjectBuildError = 1 << 1,
        NoUnitTestError = 1 << 2,
        Always = 1 << 3,
        // The names the tool's window uses: no condition, always, or blocked by project build
        // errors, test project build errors or failed unit tests.
        CheckInDefault = 0,
        CheckInAlways = Always,
        CheckInOnProjectError = NoProjectBuildError,
        CheckInOnUnitTestProjectError = NoTestProjectBuildError,
        CheckInOnUnitTestFailed = NoUnitTestError,
    }
}
