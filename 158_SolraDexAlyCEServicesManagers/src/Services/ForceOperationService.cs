/*
 * Lets an operation go ahead despite selected warnings. The caller first passes a comma-separated
 * list of allowed warning codes. Apply then marks matching treat-as-error warnings in the shared
 * message bag for bypass and runs the supplied function. The calls must come in that order: Apply
 * before AddWarningCodes throws.
 */
namespace SolraDex.AlyCE.Services.Managers.Services
{
    using System;
    using System.Linq;
    using global::SolraDex.AlyCE.Common.Messages;
    using global::SolraDex.AlyCE.Shared.Diagnostics;

    public class ForceOperationService : IForceOperationService, IDisposable
    {
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #region Constructor

        public ForceOperationService(MessageContainer messageBag)
        {
            if (messageBag == null)
                throw new ArgumentNullException("messageBag");

            _messageBag = messageBag;
        }

        #endregion

        private readonly MessageContainer _messageBag;
        private long[] _codes;

        #region IForceOperationService Members

        public void AddWarningCodes(string codes)
        {
            // Empty entries are dropped, so "101,,205" gives [101, 205]. Null or empty input gives
            // an empty array, not null, so Apply later runs but bypasses nothing. A token that is
            // not a number throws FormatException, and each call replaces the previous codes
            // rather than adding to them.
            var tokens = (codes ?? string.Empty).Split(new[] {","}, StringSplitOptions.RemoveEmptyEntries);
            _codes =
                tokens
                    .Select(s => Convert.ToInt64(s))
                    .ToArray();
        }

        public bool Apply(Func<bool> func)
        {
            if (func == null)
                throw new ArgumentNullException("func");

            if (_codes == null)
                throw new InvalidOperationException("AddWarningCodes should be called first");

            var warnings = _messageBag.TakeWarningsTreatAsErrors();
            // Only warnings flagged TreatAsError whose code is in the allowed list are passed to
            // AddWarningToByPass; any other warning is logged and skipped.
            foreach (var warning in warnings.GetWarnings())
            {
                if (!warning.TreatAsError)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("ForceOperationService => unexpected Warning '{0}': NOT 'TreatAsError'", warning);

                    continue;
                }

                var found = _codes.Contains(warning.Code);
                if (!found)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("ForceOperationService => unexpected Warning '{0}': code not found in allowed codes '{1}'", warning, string.Join(",", _codes));

                    continue;
                }

                _messageBag.AddWarningToByPass(warning);
                if (Logger.IsDebugEnabled())
                    Logger.Debug("ForceOperationService => Warning '{0}' listed 'ToByPass'", warning);
            }

            // The function runs whether or not any warning matched, and its result is returned
            // unchanged.
            return func.Invoke();
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// There is nothing to release; the method exists only to satisfy IDisposable.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion
    }
}
