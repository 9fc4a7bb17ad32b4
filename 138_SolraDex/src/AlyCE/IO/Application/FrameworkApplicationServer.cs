/*
 * Wraps a CLSFW_SERVERAPPLICATION and inherits all forwarding and disposal from
 * FrameworkApplication.
 */
namespace SolraDex.AlyCE.IO.Application
{
    using FWBO_RESOURCE;

    internal class FrameworkApplicationServer : FrameworkApplication, Application.IFrameworkApplicationServer
    {
        public FrameworkApplicationServer() :
            base(new CLSFW_SERVERAPPLICATION())
        {

        }
    }
}
