/*
 * Declares the plugin hooks for mapping between an entity and a DTO. Each direction has a pair
 * named for before and after the mapping, and each gets both objects.
 */
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Extension;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public interface IMapperExtender<TDTO> : IDTOBaseExtender<TDTO>, IPluginExtension
        where TDTO : IDTO {
        void OnItemMappingToEntity(MapperExtenderArgs<IEntity, TDTO> args);

        void OnItemMappedToEntity(MapperExtenderArgs<IEntity, TDTO> args);

        void OnItemMappingToDTO(MapperExtenderArgs<IEntity, TDTO> args);

        void OnItemMappedToDTO(MapperExtenderArgs<IEntity, TDTO> args);
    }
}
