/*
 * Publishes metadata gathered from the registered entity managers: entity structures, application
 * events, services, and one entity's attribute structure. GetValidManagers filters the managers
 * resolved from the IoC container. Each query converts the resulting sequence to XML with a new
 * converter, inside the base class's session-wrapped Handle.
 */
namespace SolraDex.FenriVia.WFO.Handlers
{
	using System;
	using System.Collections.Generic;
	using System.Linq;

	using SolraDex.FenriVia.WFO.Common;
	using SolraDex.FenriVia.WFO.Converters;
	using SolraDex.FenriVia.WFO.Shared;
	using SolraDex.AlyCE.IoC;
	using SolraDex.AlyCE.Services;

	public class FederationHandler : BaseHandler, IFederationHandler
    {
		/// <summary>
		/// True means the company comes directly from the aziendaId parameter.
		/// </summary>
		protected override bool TakeAziendaFromParams {
			get { return true; }
		}
		
        private static QueryDescriptorToEntityWFOStructureConverter CreateConverter()
        {
			return new QueryDescriptorToEntityWFOStructureConverter();
        }

		/// <summary>
		/// Managers classified Ignore are always skipped and logged. Noentity managers are skipped
		/// by default and included only when withoutEntity is false. The iterator is lazy, so
		/// filtering happens when the caller enumerates it.
		/// </summary>
		private static IEnumerable<IManager> GetValidManagers(bool withoutEntity = true)
        {
            var coll = IoCContainer.Instance.ResolveAll<IManager>();

            foreach (var manager in coll)
            {
                if (string.Equals("Ignore", manager.Classification))
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("Manager '{0}' ignored", manager.EntityName);
                    }
                }
				else if (!withoutEntity || !string.Equals("noentity", manager.Classification))
                {
                    yield return manager;
                }
            }
        }

		public IResponse GetEntitiesStructure(IRequest request)
        {
			return this.Handle(request, () =>
			{
				var entities = GetValidManagers().Select(EntityStructure.Create);

				return new XmlResponse(((IStructureConverter)CreateConverter()).ConvertToStructureList(entities).ToStringWithDeclaration());
			});
		}

        public IResponse GetApplicationEvents(IRequest request)
        {
			return this.Handle(request, () =>
			{
				var evts = GetValidManagers().SelectMany(manager => manager.GetApplicationEvents());

				return new XmlResponse(((IStructureConverter)CreateConverter()).ConvertToApplicationEventsList(evts).ToStringWithDeclaration());
			});
        }

        public IResponse GetServices(IRequest request)
        {
			return this.Handle(request, () =>
			{
				// Passing false includes noentity managers, whose services the esegui fallback in
				// ApplicationHandler also searches.
				var services = GetValidManagers(false).SelectMany(manager => manager.GetApplicationServices());

				return new XmlResponse(((IStructureConverter)CreateConverter()).ConvertToApplicationServicesList(services).ToStringWithDeclaration());
			});
        }

        public IResponse GetAttributeStructure(IRequest request)
        {
            return this.Handle(request, () =>
            {
                // The manager is resolved using the tipoEntita parameter as its IoC name.
                var manager = IoCContainer.Instance.Resolve<IManager>(request.Params["tipoEntita"]);

                var document = manager.GetAttributeStructure(request.Params["nomeAttributo"]);

                return new XmlResponse(document.ToStringWithDeclaration());
            });
        }
	}
}
