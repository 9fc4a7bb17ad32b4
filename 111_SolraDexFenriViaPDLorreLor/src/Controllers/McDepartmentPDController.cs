using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.PD_LorreLor.Controllers
{
    /// <summary>
    /// Exposes the departments of the production floor (MES view) for search; the view is read only
    /// and has no key, so the other standard routes are not offered.
    /// </summary>
    public class McDepartmentPDController : V1Controller
    {
        public override RequestContext Capabilities
        {
            get { return RequestContext.Search; }
        }

        public McDepartmentPDController()
        {
        }

        internal McDepartmentPDController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
        }
    }
}
