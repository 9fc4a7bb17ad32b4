/*
 * Smallest product identity: a single ItemSKU string on top of IValnetiaEntity, with the XmlRoot
 * name ProductIdentif.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductIdentifEntity
    /// </summary>
    [XmlRoot("ProductIdentif")]
    public interface IProductIdentifEntity : IValnetiaEntity, IEntity
    {
        string ItemSKU { get; set; }
    }
}
