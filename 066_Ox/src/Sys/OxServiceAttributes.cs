// Written from the callers in this part (the original file is missing): the marks of the
// services that an application domain offers.
using System;

namespace Ox.Sys
{
    /// <summary>A class that implements the given service contract.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class OxServiceComponentAttribute : OxBaseAttribute
    {
        public Type TypeOfContractService { get; set; }
    }

    /// <summary>Whether the service may be used from another application domain.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = false, Inherited = false)]
    public sealed class OxAppDomainServiceAttribute : OxBaseAttribute
    {
        public bool CrossDomain { get; set; }
    }

    /// <summary>The provider releases the instance of the service itself.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class OxManageInstanceServiceAttribute : OxBaseAttribute
    {
    }

    /// <summary>A service of the system itself, not of the application.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = false, Inherited = false)]
    public sealed class OxInternalSystemServiceAttribute : OxBaseAttribute
    {
    }
}
