using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleComputeModeEntity.
    /// This contract defines IDiscountRuleComputeModeEntity.
    /// </summary>
    public interface IDiscountRuleComputeModeEntity : IEntity
    {
        /// <summary>
        /// Gets or sets the ComputeMode of the discount.
        /// </summary>
        byte ComputeMode { get; set; }
    }
}
