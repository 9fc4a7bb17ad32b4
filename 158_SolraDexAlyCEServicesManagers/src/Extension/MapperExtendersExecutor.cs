/*
 * Forwards each of the four mapping hooks to all registered mapper extenders. Each method passes
 * the same args and its own member name to the inherited ExecuteMemberInExecutors. A hook that
 * changes args.Entity or args.DTO changes the same objects that later extenders receive.
 */
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class MapperExtendersExecutor<TDTO> : ExtendersExecutorAutoExecute<IMapperExtender<TDTO>>, IMapperExtender<TDTO>
        where TDTO : IDTO {
        #region IMapperExtender<TDTO> members
        public void OnItemMappedToDTO(MapperExtenderArgs<IEntity, TDTO> args) {
            ExecuteMemberInExecutors(args, "OnItemMappedToDTO");
        }
        public void OnItemMappedToEntity(MapperExtenderArgs<IEntity, TDTO> args) {
            ExecuteMemberInExecutors(args, "OnItemMappedToEntity");
        }
        public void OnItemMappingToDTO(MapperExtenderArgs<IEntity, TDTO> args) {
            ExecuteMemberInExecutors(args, "OnItemMappingToDTO");
        }
        public void OnItemMappingToEntity(MapperExtenderArgs<IEntity, TDTO> args) {
            ExecuteMemberInExecutors(args, "OnItemMappingToEntity");
        }
        #endregion
    }
}
