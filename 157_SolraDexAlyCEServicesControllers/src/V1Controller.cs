/*
 * Base for version-1 controllers: passes "v1" to BaseController and forwards the flag that
 * disables route configuration.
 */
using Nancy;

namespace SolraDex.AlyCE.Services.Controllers
{
    public abstract class V1Controller : BaseController
    {
        internal const string VersionValue = "v1";

        protected string ApiRoot => "/v1";

        protected V1Controller() : this(false) 
        {}

        protected V1Controller(bool disableRoutingConfiguration) : base("v1", disableRoutingConfiguration)
        {}
    }
}
