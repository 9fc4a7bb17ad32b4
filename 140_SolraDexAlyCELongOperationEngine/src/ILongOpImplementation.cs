using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.LongOperationEngine
{
    /// <summary>
    /// The implementation class of a long-operation biz, named by the biz's metadata
    /// (LongOperationBaseImpl implements it).
    /// </summary>
    public interface ILongOpImplementation
    {
        ILongOperationBiz OwnerBiz { get; set; }

        void Initialize();

        void Execute();

        void OutputIssue();

        void Clean();

        void CloseLongOperation();

        IEnumerable<ValidationResult> TryValidate();

        void ApplyInstanceDefaultsImplementation(BaseEntity entity);
    }
}
