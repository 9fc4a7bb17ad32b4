/*
 * Lets a caller run an operation while chosen warnings are bypassed. AddWarningCodes collects
 * codes from a semicolon-separated string and prefixes each one. Apply then registers every
 * pending code with the biz's notifier as a bypass code, consumes the codes, and runs the supplied
 * function. Codes must therefore be added before Apply, and they affect only the next call to
 * Apply.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Services {
    #region  ForceOperationService
    public interface IForceOperationService : IDisposable {
        bool Apply(Func<bool> func);

        void AddWarningCodes(string str);
    }
    #endregion

    #region  ForceOperationServiceBiz
    internal class ForceOperationServiceBiz : IForceOperationService {
        #region << Constructor >>
        internal ForceOperationServiceBiz(IBiz biz) {
            if (biz == null) {
                throw new ArgumentNullException("biz");
            }
            _biz = biz;
        }
        #endregion

        #region << IForceOperationService >>
        /// <summary>
        /// Both the notifier and the codes come from the biz given to the constructor.
        /// </summary>
        bool IForceOperationService.Apply(Func<bool> func) {
            var notifier = _biz.DataServiceContext.Notifier;
            var warningCodes = _warningCodes;
            var count = warningCodes.Count;
            // The count is read first, and each pass takes index 0 and removes it, so the loop
            // empties the list. Remove drops the first occurrence, which is that same entry, so
            // duplicate codes are each registered once per entry.
            for (int i = 0; i < count; i++) {
                //
                // una volta utilizzato, rimuovo il codice dalla collezione
                //  in quanto è logicamente errato che questo possa essere 
                //  valevole per una successiva chiamata allo stesso metodo
                //
                string currentCode = warningCodes[0];
                warningCodes.Remove(currentCode);

                var byCode = notifier.AddBypassCode(currentCode);
                if (Logger.IsTraceEnabled()) {
                    Logger.Trace("Apply : code='{0}' has result '{1}'",
                        currentCode, byCode);
                }
            }
            // The function runs only after every code has been registered, and its result is
            // returned unchanged.
            return func();
        }
        void IForceOperationService.AddWarningCodes(string str) {
            if (!string.IsNullOrWhiteSpace(str)) {
                // Empty entries are dropped, but entries made of spaces are kept. For example,
                // "W1;;W2" adds "AlyCE-W1" and "AlyCE-W2", while "W1; W2" adds "AlyCE- W2".
                var values = str.Split(new []{ ';' }, StringSplitOptions.RemoveEmptyEntries);
                foreach (var s in values) {
                    _warningCodes.Add(string.Concat("AlyCE-", s));
                }
            }
        }
        /// <summary>
        /// Dispose does nothing, and any codes not yet applied stay in the list.
        /// </summary>
        void IDisposable.Dispose() {
        }
        #endregion

        #region FIELDERS
        private readonly IBiz _biz;

        private readonly List<string> _warningCodes = new List<string>();
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion
    }
    #endregion
}
