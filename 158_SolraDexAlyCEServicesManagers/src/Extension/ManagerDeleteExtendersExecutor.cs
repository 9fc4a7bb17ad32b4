/*
 * Forwards each delete hook to all registered delete extenders through the inherited
 * ExecuteMemberInExecutors. Each string literal names the interface member being forwarded, so it
 * must match that member's name.
 */
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class ManagerDeleteExtendersExecutor<TDTO> : ExtendersExecutorAutoExecute<IManagerDeleteExtender<TDTO>>, IManagerDeleteExtender<TDTO>
        where TDTO : IDTO {
        #region  IManagerDeleteExtender<TDTO> members
        public void OnItemDeleted(DeleteExtenderArgs<DomainModel.BaseKey, Biz.IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemDeleted");
        }
        public void OnItemDeleting(DeleteExtenderArgs<DomainModel.BaseKey,Biz.IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemDeleting");
        }
        #endregion
    }
}
