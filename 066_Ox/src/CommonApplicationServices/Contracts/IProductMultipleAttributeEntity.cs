/*
 * Named group of IAttribute values with a DisplayType. Values enter through Add, while Attributes
 * and Count are read-only. MaxIsReached returns a Boolean whose limit is left to implementations.
 */
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// Entity IProductMultipleAttributeEntity
    /// </summary>
    [XmlRoot("ProductMultipleAttribute")]
    public interface IProductMultipleAttributeEntity : IEntity
    {
        Int32 Count { get; }
        String Name { get; set; }
        DisplayType Type { get; set; }
        IAttribute[] Attributes { get; }

        void Add(IAttribute value);
        Boolean MaxIsReached();

    }
}
