// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.CommonApplicationServices;
using Ox.Framework.Sys.AOP;
using Ox.InternalConstants.WebServices;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxComponentModel;
using Ox.Sys.OxSecurity;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.JalsaLio.Entity
{
    public interface IAccountSetting : IDisposable
    {
        int CurrencyCode { get; set; }
    }

    public interface IEntity
    {
    }

    public interface IOxFactory
    {
    }

    public interface IOxModuleInfo
    {
    }

    public interface IOxModuleInfoServices
    {
        /// <summary>The modules of the account of the identity.</summary>
        IOxAccountModules ModulesGet(IWSIdentity identity);
    }

    public interface _IOxModuleInfo
    {
    }
}
