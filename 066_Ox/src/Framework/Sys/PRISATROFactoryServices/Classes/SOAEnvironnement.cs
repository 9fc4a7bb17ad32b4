/*
 * Holds the service factories and turns a service name into a new service object. DoInit registers
 * one factory per entry of InfosFactories. Its checks reject factory types that do not implement
 * IITCFactoryServices, and persistent factories that have no synchronised type. NewSOAService
 * first finds the service infos by key, then the factory named in those infos, then asks that
 * factory for the instance. If either lookup fails, it throws its own not-found exception.
 */
using System;
using Ox.Framework.Sys.PRISATROCollection.PRISATRODictionary;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Utils;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.PRISATROFactoryServices.Classes
{
    [SyncService(true, typeof(SyncSOAEnvironement))]
    [SOACompilation(true)]
    internal sealed class SOAEnvironnement : PRISATROBaseFactory<IITCInfosSOAEnvironnement, IITCFactoryServices, IITCInfosFactoryServices>, IITCRefSyncSOAEnvironnement
	{
		/// <summary>
		/// The arguments 5 and 0.5f go to the base factory unchanged; their meaning belongs to
		/// PRISATROBaseFactory.
		/// </summary>
		public SOAEnvironnement()
			: base(5, 0.5f)
		{
		}

        protected override void DoCheckCoherenceSyncService(IITCArgsWrapperService<IITCFactoryServices> in_ArgsWrapperService, IITCInfosFactoryServices in_InfosService, bool in_IsSOACompilation)
        {
            base.DoCheckCoherenceSyncService(in_ArgsWrapperService, in_InfosService, in_IsSOACompilation);

            // After the base checks, a factory flagged IsPersistant must come with a synchronised
            // service type; a non-persistent one may have none.
            if (in_InfosService.IsPersistant && (null == in_ArgsWrapperService.TypeSyncService))            
                throw new SOAEnvirronementException(STRUtils.Format("La fabrique de service {0}-->{1} doit etre synchronisée si celui-ci est persistant", in_InfosService.Name, in_InfosService.ClassFullName));    
        }


        protected override void DoInit(object context, IITCInfosElement infosElement)
        {
            base.DoInit(context, infosElement);

            // With no infos element, nothing is registered. The loop then reads the InfosElement
            // property rather than the parameter, after the base call above.
            if (null != infosElement)
            {
                 foreach (IITCInfosFactoryServices infosService  in this.InfosElement.InfosFactories)
                    this.Add(infosService);
            }
        }

        protected override void DoCheckInterfaceTypeService(Type in_TypeService, IITCInfosFactoryServices in_InfosService)
        {
            if (!ClassUtils.CheckInterface(in_TypeService, "IITCFactoryServices", false))
                throw new FactoryServicesException(STRUtils.Format("Le FactoryServices {0} du type {1} n'implémente pas l'interface IITCFactoryServices", in_InfosService.Name, in_InfosService.ClassFullName));
        }

        #region IITCSOAEnvironnement Members
        private IITCInfosService FindInfosService(string in_NameService)
        {
            // The name goes through FactoryServicesUtils.GetKey before the lookup, so stored keys
            // and requested names must map through the same function. An unknown name gives null,
            // which is turned into ServiceNoFoundException.
            IITCInfosService l_InfosService = this.InfosElement.InfosServices.GetElementByKey(FactoryServicesUtils.GetKey(in_NameService));

            if (null == l_InfosService)
                throw new ServiceNoFoundException("Service non trouvé : " + in_NameService);

            return l_InfosService;
        }

        private IITCFactoryServices FindFactoryServices(IITCInfosService in_InfosService)
        {
            // The indexer is queried with the factory name stored on the service infos, not with
            // the service name.
            IITCFactoryServices l_FactoryServices = this[in_InfosService.NameFactoryServices];

            if (null == l_FactoryServices)
                throw new FactoryServicesNoFoundException(STRUtils.Format("FactoryServices {0} non trouvé pour le service {1}", in_InfosService.NameFactoryServices, in_InfosService.Name));

            return l_FactoryServices;
        }


        /// <summary>
        /// Example: if a name's infos give NameFactoryServices "F", the factory registered as "F"
        /// creates the object. An unknown name fails before any factory is consulted.
        /// </summary>
        public object NewSOAService(string in_NameService)
        {
            IITCInfosService l_InfosService = this.FindInfosService(in_NameService);

            return this.FindFactoryServices(l_InfosService).NewService(l_InfosService); 
        }

        #endregion
    }
}
