/*
 * Runs each registered IBizValidateExtender against the same BizExtenderArgs and merges their
 * ValidationResult sequences into one list, in list order. Unlike the other executors, it calls
 * each validator directly instead of through ExecuteMemberInExecutors, so it can collect the
 * returned values.
 */
namespace SolraDex.AlyCE.Biz.Extension
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Extension;
    using SolraDex.AlyCE.Services;

    /// <summary>
    /// Classe che esegue le istanze dei Validator registerd per l'extension
    /// </summary>
    /// <typeparam name="TEntity">Entity context</typeparam>
    public class BizItemValidateExtendersExecutor<TEntity> : ExtendersExecutorBase<IBizValidateExtender<TEntity>>, IBizValidateExtender<TEntity>
        where TEntity : BaseEntity
    {
        #region Public Methods

        #region IEntityValidatorExtender<TEntity> Members

        public IEnumerable<ValidationResult> Validate(BizExtenderArgs<TEntity> validationContext)
        {
            List<IBizValidateExtender<TEntity>> validators = RegisteredExtenders;
            // This empty array is returned when there are no validators, and it stands in for any
            // validator that returns null.
            var emptyResult = new ValidationResult[] { };

            if (validators == null || validators.Count <= 0)
            {
                return emptyResult;
            }
        
            var allValidationResults = new List<ValidationResult>();
            foreach (IBizValidateExtender<TEntity> validator in validators)
            {
                try
                {
                    IEnumerable<ValidationResult> validatorResult = validator.Validate(validationContext);
                    // AddRange enumerates the returned sequence inside the try, so an exception
                    // thrown while a lazily produced sequence is being enumerated is caught here
                    // too.
                    allValidationResults.AddRange(validatorResult ?? emptyResult);
                }
                catch (Exception ex)
                {
                    // A validator that throws is logged and reported as a validation error,
                    // so the validation cannot pass.
                    allValidationResults.Add(new ValidationResult("ExtendersExecutor.Validate error"));
                    var logger = FrameworkServices.FwLogger;
                    if (logger.IsErrorEnabled())
                    {
                        logger.Error("ExtendersExecutor.Validate error", ex);
                    }
                }
            }

            // An empty list here means every validator ran and none reported a problem.
            return allValidationResults;
        }


        #endregion

        #endregion
    }
}
