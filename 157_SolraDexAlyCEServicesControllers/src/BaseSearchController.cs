#region Using Directives


using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Controllers.Helpers;
using RequestContext = SolraDex.AlyCE.Services.Common.RequestContext;

#endregion

namespace SolraDex.AlyCE.Services.Controllers
{
	/// <summary>
	/// Base implementation for all `ResourceController` using an 
	/// `ISearchResourceManager` for main operations
	/// </summary>
	public abstract class BaseSearchController : V1Controller
	{
        #region [  Internal Constructors  ]

        /// <summary>
        /// Initializes a new instance of the <see cref="BaseSearchController"/> class.
        /// </summary>
        protected BaseSearchController()
            : this(false)
        {
        }

		/// <summary>
		///     Initializes a new instance of the <see cref="BaseSearchController" /> class.
		/// </summary>
		/// <param name="disableRoutingConfiguration">if set to <c>true</c> [disable routing configuration].</param>
		protected BaseSearchController(bool disableRoutingConfiguration)
			: base(disableRoutingConfiguration)
		{
		}
		#endregion

		/// <summary>
		///     Configure further the resource capabilities by passing <c>true</c> to private ConfigureXXX operation method.
		/// </summary>
		/// <see cref="IResource" />
		public sealed override RequestContext Capabilities
		{
			// Sealed so that every controller deriving from this class reports RequestContext.All.
			// No subclass can override it to advertise a narrower set of operations.
			get { return RequestContext.All; }
		}
	}
}
