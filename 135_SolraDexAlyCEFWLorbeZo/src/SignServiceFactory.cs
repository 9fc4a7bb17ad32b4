/*
 * Returns a new SignService on each call, so every service returned keeps its own REST client and
 * login token.
 */
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public class SignServiceFactory : ISignServiceFactory
    {
        public ISignService CreateSignService(AlbenixServiceConf conf)
        {
            return new SignService(conf);
        }

        public ISignService CreateSignService(ISession session)
        {
            return new SignService(session);
        }
    }
}
