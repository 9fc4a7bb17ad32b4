/*
 * Declares a mapping from ResourceMetaMapperParams to a ResourceMetaDTO.
 */
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.AlyCE.Services.Controllers.Mappers
{

    interface IResourceMetaMapper
    {
        ResourceMetaDTO Map(ResourceMetaMapperParams @params);
    }
}
