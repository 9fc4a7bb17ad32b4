using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// A biz that the engine runs as a long operation: set up on the operation, then called stage
    /// by stage by the engine's worker (BaseLongOperationBiz implements it).
    /// </summary>
    public interface ILongOperationBiz
    {
        IBizDescriptor BizDescription { get; set; }

        void Setup();

        void Setup(LongOperation longOperation);

        BaseEntity InternalCreateNewDTO();

        void InternalInitializeSession();

        IEnumerable<ValidationResult> InternalTryValidate();

        void InternalWorkingFolderInitialize();

        void InternalExecute();

        void InternalOutputIssue();

        void InternalClean();

        void InternalCloseLongOperation();
    }
}
