/*
 * Holds a PriceIndex typed Byte, range 0 to 255, whereas the packaging per-price entity uses
 * Int16.
 */
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductPriceIndexEntity
    /// </summary>
    [XmlRoot("ProductPriceIndex")]
    public interface IProductPriceIndexEntity : IValnetiaEntity, IEntity
    {
        Byte PriceIndex { get; set; }
    }
}
