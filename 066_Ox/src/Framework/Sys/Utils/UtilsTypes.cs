// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Sys;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Framework.Sys.Utils
{
    public interface IOxControlerAddServices : IDisposable
    {
        object[] GetServices(IOxIdentityAppDomain identityAppDomain);
        IOxProxyServiceType[] GetSysServices(IOxIdentityAppDomain identityAppDomain);
    }
}
