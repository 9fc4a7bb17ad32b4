using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IDiscountRuleIdEntity.
    /// This contract defines IDiscountRuleIdEntity.
    /// </summary>
    [XmlRootAttribute("DiscountRuleID")]
    public interface IDiscountRuleIdEntity : IValnetiaEntity
    {
        /// <summary>
        /// Gets or sets the Discount rule name.
        /// </summary>
        string Name { get; set; }
    }
}
