// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.Network;
using Ox.Sys.OxSecurity;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.OxSecurity.OxPrincipal
{
    public interface IAuthenticationStatus : IDataResult<IWSIdentity>
    {
        AuthenticationStatusCode Status { get; }
        IWSIdentity Identity { get; }
    }

    public interface IOxIdentityChangedArgs
    {
        IWSIdentity OldIdentity { get; }
        IWSIdentity NewIdentity { get; }
    }

    public interface IOxPrincipal
    {
        bool IdentityDefined { get; }
    }

    public interface IWSIdentityApp
    {
    }

    public interface IWSIdentityCrossDomain : IWSIdentity, IWSIdentityContext, IDisposable
    {
        bool IsCrossDomain { get; }
    }
}
