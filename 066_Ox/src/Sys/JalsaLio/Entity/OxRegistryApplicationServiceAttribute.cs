// Written from the callers in this part (the original file is missing).
using System;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>Registers the class as the implementation of an application service contract.</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class OxRegistryApplicationServiceAttribute : OxBaseAttribute
    {
        private readonly Type contract;

        public OxRegistryApplicationServiceAttribute(Type contract)
        {
            this.contract = contract;
        }

        /// <summary>The contract (an interface) the class implements.</summary>
        public Type Contract { get { return contract; } }
    }
}
