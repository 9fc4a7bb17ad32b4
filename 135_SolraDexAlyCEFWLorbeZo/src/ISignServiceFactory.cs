/*
 * Creates an ISignService from either an explicit configuration or a session.
 */
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public interface ISignServiceFactory
    {
        ISignService CreateSignService(AlbenixServiceConf conf);
        ISignService CreateSignService(ISession session);
    }
}
