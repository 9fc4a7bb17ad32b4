/*
 * A product id plus a non-nullable stock quantity, with UpdateItemStock declared as its XML root
 * name.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("UpdateItemStock")]
    public interface IUpdateItemStockEntity : IProductIdEntity
    {
        int QtyInStock { get; set; }
    }
}
