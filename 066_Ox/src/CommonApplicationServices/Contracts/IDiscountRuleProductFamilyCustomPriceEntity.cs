using System.Xml.Serialization;
using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleProductFamilyCustomPriceEntity.
    /// This contract defines IDiscountRuleProductFamilyCustomPriceEntity.
    /// </summary>
    [XmlRootAttribute("DiscountRuleProductFamilyCustomPrice")]
    public interface IDiscountRuleProductFamilyCustomPriceEntity : IEntity
    {
        /// <summary>
        /// Gets or sets the FamilyName.
        /// </summary>
        string FamilyName { get; set; }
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
