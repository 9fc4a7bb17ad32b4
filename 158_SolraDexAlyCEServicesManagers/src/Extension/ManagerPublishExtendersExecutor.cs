/*
 * Forwards the create and update hooks to every registered publish extender. Each call hands the
 * same args object and the literal name of the interface member to the inherited
 * ExecuteMemberInExecutors. Each literal must stay equal to the name of its method.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class ManagerPublishExtendersExecutor<TDTO> : ExtendersExecutorAutoExecute<IManagerPublishExtender<TDTO>>, IManagerPublishExtender<TDTO>
        where TDTO : IDTO {
        public void OnItemCreating(ManagerExtenderArgs<BaseEntity, IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemCreating");
        }
        public void OnItemCreated(ManagerExtenderArgs<BaseEntity, IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemCreated");
        }
        public void OnItemUpdating(ManagerExtenderArgs<BaseEntity, IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemUpdating");
        }
        public void OnItemUpdated(ManagerExtenderArgs<BaseEntity, IBiz> args) {
            ExecuteMemberInExecutors(args, "OnItemUpdated");
        }
    }
}
