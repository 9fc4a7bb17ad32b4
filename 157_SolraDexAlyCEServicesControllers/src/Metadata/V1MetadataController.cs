/*
 * Abstract layer between BaseMetadataController and the resource metadata controllers; it only
 * forwards its four constructor arguments and adds no behavior.
 */
using Nancy.Swagger;
using Nancy.Swagger.Services;

using WebApi.Shared;

namespace SolraDex.AlyCE.Services.Controllers.Metadata
{
    public abstract class V1MetadataController<TDTO> : BaseMetadataController<TDTO> where TDTO : class, Common.IDTO, new()
    {

        protected V1MetadataController(BaseController controller, ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog, IConnectionStringSearcher searcher)
            : base(controller, modelCatalog, tagCatalog, searcher) { }
    }
}
