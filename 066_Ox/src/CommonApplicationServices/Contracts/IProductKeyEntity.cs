using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductKeyEntity
    /// Clef produit et langue
    /// </summary>
    [XmlRoot("ProductKey")]
    public interface IProductKeyEntity : IValnetiaEntity, IEntity
    {
        /// <summary>
        /// Key is the SKU together with the language, with no option values.
        /// </summary>
        string ItemSKU { get; set; }
        string ProductLanguage { get; set; }
    }
}
