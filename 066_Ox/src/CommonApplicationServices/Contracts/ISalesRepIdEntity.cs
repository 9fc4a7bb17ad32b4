/*
 * Sales rep identity made of code and email, used for list entries and for get and delete
 * requests.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    [XmlRoot("SalesRepId")]
    public interface ISalesRepIdEntity : IValnetiaEntity
    {         
        string Code { get; set; }
        string Email { get; set; }
    }
}
