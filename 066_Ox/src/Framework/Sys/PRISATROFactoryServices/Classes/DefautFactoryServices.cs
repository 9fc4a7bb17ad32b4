/*
 * Builds IITCService instances through PRISATROBaseFactory, and its SyncService attribute names
 * SyncFactoryServices. Its one override rejects any service type that fails
 * ClassUtils.CheckInterface against the interface name "IITCService". That rejection raises
 * InvalideTypeServiceException, naming the service, its class and the interface.
 */
using System;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    [SyncService(true, typeof(SyncFactoryServices))]
    sealed internal class DefautFactoryServices : PRISATROBaseFactory<IITCInfosFactoryServices, IITCService, IITCInfosService>
                                                , IITCRefSyncFactoryServices
    {
        private const string STR_IITCService = "IITCService";
        protected override void DoCheckInterfaceTypeService(Type in_TypeService, IITCInfosService in_InfosService)
        {
            if (!ClassUtils.CheckInterface(in_TypeService, STR_IITCService, false))
                throw new InvalideTypeServiceException(STRUtils.Format("Le Service {0} du type {1} n'implémente pas l'interface {2}", in_InfosService.Name, in_InfosService.ClassFullName,STR_IITCService));
        }
    }
}
