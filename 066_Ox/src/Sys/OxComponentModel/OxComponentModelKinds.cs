// Written from the callers in this part (the original file is missing): the kinds, states,
// delegates and small bases of the application-domain framework.
using System;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity.OxPrincipal;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>The steps of a loader.</summary>
    public enum OxLoaderStep
    {
        Initialization = 0,
        Run = 1,
        Stop = 2,
        Finalization = 3,
    }

    /// <summary>The state of the context of an application domain.</summary>
    public enum OxStateContextAppDomain
    {
        Initialized = 0,
        Finalized = 1,
    }

    /// <summary>Where a service is looked for.</summary>
    public enum OxFindService
    {
        Current = 0,
        Owner = 1,
        Root = 2,
        Host = 3,
        FromEntry = 4,
        ThrowExcep = 5,
    }

    /// <summary>How the dependent assemblies are checked.</summary>
    public enum AssemblyDependentCheckMode
    {
        CheckIfExist = 0,
        AlwaysCheck = 1,
    }

    public delegate void OxIdentityChangedHandler(object sender, IOxIdentityChangedArgs args);

    public delegate void OxAppDomainErrorHandler(object sender, IOxAppDomainErrorArgs args);

    public delegate void DispatchMessageHandler(object sender, IResult result);

    /// <summary>A message that gives its own type id.</summary>
    public interface _GetIdMessage
    {
        string Id { get; }
    }

    /// <summary>Event arguments that carry a result (errors of the domain).</summary>
    [Serializable]
    public abstract class OxAgregatResult : OxObject
    {
        private readonly IResult result;

        protected OxAgregatResult(IResult result)
        {
            this.result = result ?? new ResultService();
        }

        public IResult Result
        {
            get { return result; }
        }

        public bool IsError
        {
            get { return result.IsError; }
        }
    }
}
