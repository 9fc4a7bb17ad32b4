/*
 * Serves the metadata of another registered resource on a single GET route. The handler finds the
 * named resource's IManager through this class's own IResourceManagerResolver implementation,
 * which searches every IManager in the IoC container. It then checks that a descriptor exists for
 * the manager's root entity and maps the manager to a DTO with ResourceMetaMapper, passing this
 * controller and the request's XML flag. ResponseUtils serializes the DTO for the response.
 */
#region Using Directives

using System;
using System.Linq;

using Nancy;

using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Resolvers;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using SolraDex.AlyCE.Services.Controllers.Mappers;
using SolraDex.AlyCE.Shared.IoC;
using RequestContext = SolraDex.AlyCE.Services.Common.RequestContext;

#endregion

namespace SolraDex.AlyCE.Services.Controllers
{
    /// <summary>
    /// Exposes the metadata of a registered resource, resolving its `IManager`
    /// </summary>
    public class ResourceMetaController : V1Controller, IResourceManagerResolver
    {
        #region [ Variables - Constants ]

        /// <summary>
        /// The resource name is fixed, so the route segment is always Metadata and the route name
        /// is Metadata_Get.
        /// </summary>
        private const string InternalResourceName = "Metadata";

        #endregion

        #region [  Protected Properties  ]
        /// <summary>
        /// Gets the name of this controller's resource.
        /// </summary>
        public override string ResourceName
        {
            get { return InternalResourceName; }
        }


        internal string GetOp
        {
            get { return string.Format("{0}_Get", ResourceName); }
        }

        #endregion

        #region [ Public Properties ]

        /// <summary>
        /// Configure further the resource capabilities by passing `true` to private 
        /// ConfigureXXX operation method.
        /// </summary>
        /// <see cref="BaseController.ResourceName"/>
        /// <see cref="IResource"/>
        public override RequestContext Capabilities
        {
            get { return RequestContext.None; }
        }

        #endregion

        #region [  Internal Constructors  ]
        /// <summary>
        /// Initializes a new instance of the <see cref="ResourceMetaController"/> class.
        /// </summary>
        /// <param name="disableRoutingConfiguration">if set to <c>true</c> [disable routing configuration].</param>
        internal ResourceMetaController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
            // With routing disabled no GET route is registered, but the explicit resolver methods
            // below do not depend on routes and still work.
            if (disableRoutingConfiguration) return;

            ConfigureGet();

        }
        /// <summary>
        /// Initializes a new instance of the <see cref="ResourceMetaController"/> class.
        /// </summary>
        public ResourceMetaController()
            : this(false)
        {
        }
        #endregion

        #region [ Private Methods ]
        private void ConfigureGet()
        {
            // This gives {ambiente}/{verticale?}/Metadata/{resourceName?}; the name is optional in
            // the template, and an absent or empty name is answered with a bad request below.
            var get = string.Format("{{ambiente}}/{{verticale?}}/{0}/{{resourceName?}}", ResourceName);
            Get[GetOp, get] = _ => Handle(() =>
            {

                string resourceName = _.resourceName ?? string.Empty;

                if (string.IsNullOrEmpty(resourceName)) throw new BadRequestException("invalid resource name: null");

                // The resolver methods are implemented explicitly, so they can only be called
                // through the interface type.
                var resolver = (IResourceManagerResolver)this;

                var manager = resolver.TryResolveResourceManager(resourceName);

                if (manager == null)
                {
                    var msg = string.Format("Expected manager for resource '{0}' not found", resourceName);
                    throw new NotFoundException(msg);
                }
                var entityName = manager.RootEntityName;
                var descriptorProvider = FrameworkServices.DescriptorProvider;
                // The descriptor is only checked for existence here; a missing one becomes a 404
                // before any mapping.
                var descriptor = descriptorProvider.FindDescriptorsFromEntityName(entityName);
                if (descriptor == null)
                {
                    var msg = string.Format("Expected descriptor for entityName '{0}' not found", entityName);
                    throw new NotFoundException(msg);
                }

                IResourceMetaMapper mapper = new ResourceMetaMapper(this);
                var isXml = ResponseUtils.IsXmlRequest(this);
                // The XML flag is read from the request and handed to the mapper along with the
                // resolved manager.
                var mapperParams = new ResourceMetaMapperParams(manager, isXml);

                var dto = mapper.Map(mapperParams);
                
                return ResponseUtils.Serialize(this, dto);
            });
        }
        #endregion

        #region [ Explicit Interface IResourceManagerResolver Methods ]

        IManager IResourceManagerResolver.TryResolveResourceManager(string resourceName)
        {
            // An empty name is rejected with an exception; the route handler checks this first, so
            // only other callers can reach it.
            if (string.IsNullOrEmpty(resourceName)) throw new ArgumentNullException("resourceName");
            IIoCContainer iocContainer = IoCContainer.Instance;
            var allManagers = iocContainer.ResolveAll<IManager>().ToList();
            // When VerticaleName is set, the suffixed name is tried first: resourceName Orders
            // with VerticaleName Retail looks for OrdersRetail, and only on a miss for Orders.
            // Both comparisons ignore case.
            var suffixVerticale = VerticaleName;

            if (!string.IsNullOrEmpty(suffixVerticale))
            {
                var verticaleResourceName = string
                    .Format("{0}{1}", resourceName, suffixVerticale);

                if (Logger.IsTraceEnabled())
                    Logger
                        .Trace("Added VerticaleName to resourceName: '{0}'=>'{1}'"
                               , resourceName
                               , verticaleResourceName);
                // First try to find resource with verticale suffix, if not fount then try "default"
                var result = allManagers.SingleOrDefault(m => string
                                                                  .Equals(verticaleResourceName, m.ResourceName, StringComparison
                                                                              .OrdinalIgnoreCase));
                if (result != null)
                {
                    if (Logger.IsTraceEnabled())
                        Logger.Trace("Registered 'IManager' found for resourceName='{0}'", verticaleResourceName);
                    return result;
                }
                // A miss on the suffixed name is logged as an error even though the plain name may
                // still match below.
                if (Logger.IsErrorEnabled()) Logger.Error("No registered 'IManager' found for resourceName '{0}'", verticaleResourceName);
            }



            // SingleOrDefault throws if two registered managers share a name when case is ignored,
            // so a duplicate ResourceName makes this lookup fail rather than return null.
            var res = allManagers.SingleOrDefault(m => string
                                                           .Equals(resourceName, m.ResourceName, StringComparison
                                                                       .OrdinalIgnoreCase));

            if (res != null)
            {
                if (Logger.IsTraceEnabled())
                    Logger.Trace("Registered 'IManager' found for resourceName='{0}'", resourceName);
                return res;
            }
            if (Logger.IsErrorEnabled()) Logger.Error("No registered 'IManager' found for resourceName '{0}'", resourceName);

            // Returning null, not throwing, signals that no manager was found; the GET handler
            // turns this into a 404.
            return null;
        }

        IManager[] IResourceManagerResolver.GetResourceManagersForEntityName(string entityName)
        {
            // Unlike the name lookup, this one matches on RootEntityName, adds no verticale suffix
            // and returns every match, which may be an empty array.
            if (string.IsNullOrEmpty(entityName)) throw new ArgumentNullException("entityName");
            IIoCContainer iocContainer = IoCContainer.Instance;
            var allManagers = iocContainer.ResolveAll<IManager>().ToList();
            var managers =
                allManagers.Where(m => string
                                           .Equals(entityName, m.RootEntityName, StringComparison
                                                       .OrdinalIgnoreCase));
            return managers.ToArray();
        }
        #endregion


    }
}
