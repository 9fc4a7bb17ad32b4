using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;

namespace SolraDex.AlyCE.LongOperationEngine.Extension
{
    // The executors run every registered extender of their stage, in registration order.

    public class LongOpExecuteExtensionExecutor<T> : ExtendersExecutorAutoExecute<ILongExecuteExtender<T>>, ILongExecuteExtender<T>
        where T : BaseEntity
    {
        public void PreBizExecute(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreBizExecute"); }
        public void PreImplementationExecute(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreImplementationExecute"); }
        public void PostImplementationExecute(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PostImplementationExecute"); }
    }

    public class LongOpOutputIssueExtensionExecutor<T> : ExtendersExecutorAutoExecute<ILongOpOutputIssueExtender<T>>, ILongOpOutputIssueExtender<T>
        where T : BaseEntity
    {
        public void PreOutputIssue(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreOutputIssue"); }
        public void PreImplementationIssue(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreImplementationIssue"); }
        public void PostImplementationIssue(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PostImplementationIssue"); }
    }

    public class LongOpCleanExtensionExecutor<T> : ExtendersExecutorAutoExecute<ILongOpCleanExtender<T>>, ILongOpCleanExtender<T>
        where T : BaseEntity
    {
        public void PreClean(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreClean"); }
        public void PreImplementationClean(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreImplementationClean"); }
        public void PostImplementationClean(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PostImplementationClean"); }
    }

    public class LongOpCloseExtensionExecutor<T> : ExtendersExecutorAutoExecute<ILongOpCloseExtender<T>>, ILongOpCloseExtender<T>
        where T : BaseEntity
    {
        public void PreClose(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreClose"); }
        public void PreImplementationClose(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PreImplementationClose"); }
        public void PostImplementationClose(LongOperationArgs args) { ExecuteMemberInExecutors(args, "PostImplementationClose"); }
    }

    public class LongOpTryValidateExtensionExecutor<T> : ExtendersExecutorBase<ILongOpTryValidateExtender<T>>, ILongOpTryValidateExtender<T>
        where T : BaseEntity
    {
        /// <summary>
        /// The results of all the validators together.
        /// </summary>
        public IEnumerable<ValidationResult> Validate(LongOperation operation)
        {
            var results = new List<ValidationResult>();
            foreach (var validator in RegisteredExtenders)
            {
                results.AddRange(validator.Validate(operation) ?? new ValidationResult[0]);
            }
            return results;
        }
    }
}
