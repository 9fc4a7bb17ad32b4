// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.CommonApplicationServices;
using Ox.Framework.Sys.AOP;
using Ox.InternalConstants.WebServices;
using Ox.Sys.OxComponentModel;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.JalsaLio.Entity.Services
{
    public interface IApplicationService
    {
    }

    /// <summary>The factory of the services, as the application sees it.</summary>
    public interface IFactoryApplicationServices : IDisposable
    {
        /// <summary>A new instance of the service of contract T.</summary>
        T NewServices<T>() where T : IApplicationService;
    }
}
