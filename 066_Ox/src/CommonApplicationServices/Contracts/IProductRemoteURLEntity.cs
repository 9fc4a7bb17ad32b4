/*
 * A single Url string on IValnetiaEntity, with the XmlRoot name ProductRemoteURL. It does not list
 * IEntity directly.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductRemoteURLEntity
    /// </summary>
    [XmlRoot("ProductRemoteURL")]
    public interface IProductRemoteURLEntity : IValnetiaEntity
    {
        string Url { get; set; }
    }
}
