/*
 * Service entry points that get a user biz from BizFactory, run one of its two processing methods
 * on the request, and wrap the returned user id with the session's pending messages.
 */
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class UtenteService : IUtenteService, IServiceActivation
    {
        public ElaboraUtenteResult ElaboraUtente(ElaboraUtenteRequest req)
        {
            IBizFactory bizFactory = new BizFactory();
            IUtenteFWBiz utenteFWBiz = bizFactory.CreateBiz<IUtenteFWBiz>();
            int idUtente = utenteFWBiz.ElaboraUtente(req);
            var res = new ElaboraUtenteResult(idUtente);
            // Takes the messages from the session message bag after the biz call has run.
            res.MessageList = FrameworkServices.Session.MessageBag.TakeMessages();
            // Success depends only on the taken messages: any error makes it false, whatever id
            // came back.
            res.OperationSuccedeed = (res.MessageList.ContainsErrors() == false);
            return res;
        }
        /// <summary>
        /// Same flow as ElaboraUtente but calls ElaboraUtente2, so changes to the result wrapping
        /// must be made in both.
        /// </summary>
        public ElaboraUtenteResult ElaboraUtente2(ElaboraUtenteRequest req)
        {
            IBizFactory bizFactory = new BizFactory();
            IUtenteFWBiz utenteFWBiz = bizFactory.CreateBiz<IUtenteFWBiz>();
            int idUtente = utenteFWBiz.ElaboraUtente2(req);
            var res = new ElaboraUtenteResult(idUtente);
            res.MessageList = FrameworkServices.Session.MessageBag.TakeMessages();
            res.OperationSuccedeed = (res.MessageList.ContainsErrors() == false);
            return res;
        }
    }
}
