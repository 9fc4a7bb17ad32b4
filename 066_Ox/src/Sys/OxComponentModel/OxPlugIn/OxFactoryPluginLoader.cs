/*
 * Template for loader factories: NewPlugLoader calls the subclass's DoNewPlugLoader and rethrows
 * any failure as OxOverrideMethodAppDomainHandlerException, carrying the concrete type's full name
 * and the exception picked by OxErrorHelper.FindInnerException.
 */
using Ox.Sys.ModelException;
using System;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public abstract class OxFactoryPluginLoader : OxObject, IOxFactoryPluginLoader
    {
        protected abstract IOxLoader DoNewPlugLoader(IOxIdentityAppDomain identity, IOxPlugInLoaderSetup setup);

        #region IOxFactoryPluginLoader Membre
        public IOxLoader NewPlugLoader(IOxIdentityAppDomain identity, IOxPlugInLoaderSetup setup)
        {
            try
            {
                return DoNewPlugLoader(identity, setup);
            }
            catch (Exception e)
            {
                throw new OxOverrideMethodAppDomainHandlerException(GetType().FullName, OxErrorHelper.FindInnerException(e));
            }
        }
        #endregion
    }
}
