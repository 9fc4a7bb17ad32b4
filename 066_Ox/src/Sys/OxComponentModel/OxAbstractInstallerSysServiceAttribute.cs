// Written from the callers in this part (the original file is missing).
using System;

namespace Ox.Sys.OxComponentModel
{
    /// <summary>Installs a system service (of the given contract) in each application domain.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
    public abstract class OxAbstractInstallerSysServiceAttribute : OxBaseAttribute
    {
        private readonly Type typeOfContract;

        protected OxAbstractInstallerSysServiceAttribute(Type typeOfContract)
        {
            if (typeOfContract == null)
                throw new Ox.Sys.ModelException.OxArgumentNullException("typeOfContract");
            this.typeOfContract = typeOfContract;
        }

        public Type TypeOfContract
        {
            get { return typeOfContract; }
        }

        /// <summary>The service (or the proxy to it) for the domain of the context.</summary>
        internal abstract object GetService(IOxSysServiceContext context);
    }
}
