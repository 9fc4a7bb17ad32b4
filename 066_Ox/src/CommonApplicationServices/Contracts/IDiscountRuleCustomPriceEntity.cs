using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleCustomPriceEntity.
    /// This contract defines IDiscountRuleCustomPriceEntity.
    /// </summary>
    [XmlRootAttribute("DiscountRuleCustomPrice")]
    public interface IDiscountRuleCustomPriceEntity : IValnetiaEntity
    {
        /// <summary>
        /// Gets or sets the DiscountRuleEntity.
        /// </summary>
        IDiscountRuleEntity DiscountRuleEntity { get; set; }

        /// <summary>
        /// Gets or sets the UserIdEntity.
        /// Personnalized Custom price : this property contains informations to the user.
        /// </summary>
        IUserIdEntity UserIdEntity { get; set; }
    }
}
