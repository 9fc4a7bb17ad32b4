/*
 * Runs every registered validator on one DTO and joins their results into a single list. Unlike
 * the other executors, it derives from ExtendersExecutorBase and loops over RegisteredExtenders
 * itself, so it can catch failures one extender at a time.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class ManagerValidateExtendersExecutor<TDTO> : ExtendersExecutorBase<IManagerValidateExtender<TDTO>>, IManagerValidateExtender<TDTO>
        where TDTO : IDTO {
        #region  IManagerValidateExtender<TDTO> members
        public IEnumerable<ValidationResult> Validate(ValidateExtenderArgs<TDTO> validationContext) {
            var executors = RegisteredExtenders;
            // A single empty array serves two purposes: it is returned when no extender is
            // registered, and it stands in for a null result when calling AddRange.
            var result = new ValidationResult[0] as IEnumerable<ValidationResult>;

            // When the registry is null or empty, the empty array is returned rather than a new
            // list.
            if (executors == null || executors.Count <= 0) {
                return result;
            }
            var retVal = new List<ValidationResult>();
            // An extender that throws is logged and reported as a validation error, so the
            // validation cannot pass. A null return counts as no results.
            foreach (var executor in executors) {
                try {
                    var validate = executor.Validate(validationContext);

                    retVal.AddRange(validate != null ? validate : result);
                }
                catch(Exception ex) {
                    // The added error has a generic message with no member names, and the logged
                    // exception holds the details.
                    retVal.Add(new ValidationResult("ManagerValidateExtenderExecutor.Validate error"));
                    var logger = FrameworkServices.FwLogger;
                    if(logger.IsErrorEnabled()){
                        logger.Error("ManagerValidateExtenderExecutor.Validate error", ex);
                    }
                }
            }

            // The list holds the results in extender order. For example, if one extender returns
            // two errors and the next one throws, the list has three entries.
            return retVal;

        }
        #endregion
    }
}
