/*
 * A full sales rep: code and email from the id entity, plus first name, last name and password.
 */
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface ISalesRepEntity : ISalesRepIdEntity
    {
        string FirstName { get; set; }
        string LastName { get; set; }
        string Password { get; set; }
    }
}
