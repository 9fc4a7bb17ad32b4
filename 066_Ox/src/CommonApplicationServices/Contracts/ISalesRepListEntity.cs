/*
 * Sales rep list whose entries carry only code and email, not names or password.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface ISalesRepListEntity : IEntity
    {
        ISalesRepIdEntity[] SalesRepList { get; }
    }
}
