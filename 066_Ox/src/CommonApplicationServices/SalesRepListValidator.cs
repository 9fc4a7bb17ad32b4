/*
 * Validator for sales rep list entities. Its static handler list is built once and left empty, so
 * ValidateHandlers gives the base class no entity-specific checks.
 */
using Ox.Sys.JalsaLio;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    internal sealed class SalesRepListValidator : AbstractServiceValidatorBase<ISalesRepListEntity>
    {
        // static const used to avoid unnecessary  reoccurring delegate construction
        private static readonly EntityValidateHandlers<ISalesRepListEntity> handlers = init();
        private static EntityValidateHandlers<ISalesRepListEntity> init()
        {
            return new EntityValidateHandlers<ISalesRepListEntity>();
        }

        protected override EntityValidateHandlers<ISalesRepListEntity> ValidateHandlers
        {
            get
            {
                return handlers;
            }
        }
    }
}
