/*
 * Declares the plugin hooks for deleting an item. Both receive the item's key and biz in a
 * cancelable args object, and are named for the moments before and after the delete.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Extension;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public interface IManagerDeleteExtender<TDTO> : IDTOBaseExtender<TDTO>, IPluginExtension
        where TDTO : IDTO {
        void OnItemDeleting(DeleteExtenderArgs<BaseKey, IBiz> args);

        void OnItemDeleted(DeleteExtenderArgs<BaseKey, IBiz> args);
    }
}
