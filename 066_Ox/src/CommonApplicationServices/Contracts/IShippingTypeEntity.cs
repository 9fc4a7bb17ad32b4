/*
 * A shipping type: only a name on top of IValnetiaEntity.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface IShippingTypeEntity : IValnetiaEntity
    {
        string Name { get; set; } 
    }
}
