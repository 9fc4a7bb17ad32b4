// Written from the callers in this part (the original file is missing): the base of the service
// classes, the application information they carry, and how a web method sends its value.
using System;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.Sys.JalsaLio
{
    /// <summary>The base of the classes that implement a service contract.</summary>
    public abstract class OxAbstractService : OxObject, IApplicationService
    {
        protected OxAbstractService()
        {
        }
    }
}

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>The application on whose behalf the services are called.</summary>
    public interface IAppInformation
    {
        string AppId { get; }
    }
}

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>Where the value of a web method is sent: in the posted form or in the query string.</summary>
    public enum ModeSendValue
    {
        Form = 0,
        Query = 1,
    }
}
