/*
 * Declares the plugin hooks for creating and updating an item. Each receives the entity and its
 * biz in a cancelable args object, in pairs named for before and after the operation.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Extension;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public interface IManagerPublishExtender<TDTO> : IDTOBaseExtender<TDTO>, IPluginExtension
        where TDTO : IDTO {
        void OnItemCreating(ManagerExtenderArgs<BaseEntity, IBiz> args);

        void OnItemCreated(ManagerExtenderArgs<BaseEntity, IBiz> args);

        void OnItemUpdating(ManagerExtenderArgs<BaseEntity, IBiz> args);

        void OnItemUpdated(ManagerExtenderArgs<BaseEntity, IBiz> args);
    }
}
