using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;

namespace SolraDex.AlyCE.LongOperationEngine.Extension
{
    // Plug-in extenders of a long-operation biz (registered for the biz type, created by the
    // ExtensionEngine): each stage calls them before the biz, before the implementation and after it.

    public interface ILongExecuteExtender<T> : IEntityBasedExtender<T> where T : BaseEntity
    {
        void PreBizExecute(LongOperationArgs args);
        void PreImplementationExecute(LongOperationArgs args);
        void PostImplementationExecute(LongOperationArgs args);
    }

    public interface ILongOpOutputIssueExtender<T> : IEntityBasedExtender<T> where T : BaseEntity
    {
        void PreOutputIssue(LongOperationArgs args);
        void PreImplementationIssue(LongOperationArgs args);
        void PostImplementationIssue(LongOperationArgs args);
    }

    public interface ILongOpCleanExtender<T> : IEntityBasedExtender<T> where T : BaseEntity
    {
        void PreClean(LongOperationArgs args);
        void PreImplementationClean(LongOperationArgs args);
        void PostImplementationClean(LongOperationArgs args);
    }

    public interface ILongOpCloseExtender<T> : IEntityBasedExtender<T> where T : BaseEntity
    {
        void PreClose(LongOperationArgs args);
        void PreImplementationClose(LongOperationArgs args);
        void PostImplementationClose(LongOperationArgs args);
    }

    public interface ILongOpTryValidateExtender<T> : IEntityBasedExtender<T> where T : BaseEntity
    {
        IEnumerable<ValidationResult> Validate(LongOperation operation);
    }
}
