using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    /// <summary>
    /// Synchronized wrapper for a service factory. All behaviour comes from PRISATROBaseSyncFactory.
    /// </summary>
    internal sealed class SyncFactoryServices : PRISATROBaseSyncFactory<IITCFactoryServices, IITCInfosFactoryServices, IITCService, IITCInfosService>
                                              , IITCSyncFactoryServices 
    {
      
        public SyncFactoryServices(IITCFactoryServices in_FactoryServices):base(in_FactoryServices)
        {

        }
    }
}
