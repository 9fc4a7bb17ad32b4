/*
 * Carries two strings, a description web block and a long description web block, on
 * IValnetiaEntity, with the XmlRoot name ProductWebBlock.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductWebBlockEntity
    /// </summary>
    [XmlRoot("ProductWebBlock")]
    public interface IProductWebBlockEntity : IValnetiaEntity
    {
        string DescriptionWebBlock { get; set; }
        string LongDescriptionWebBlock { get; set; }
    }
}
