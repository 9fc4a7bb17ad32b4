/*
 * Per-resource manager for the service layer. It maps request bodies and domain entities to and
 * from DTOs, and runs get, search, validation, create, update and delete operations. Each
 * operation takes a Params object and returns a Result. It inherits transaction handling from
 * IWithTransactionManagement, and IResourceManagerResolver finds instances by resource name or
 * entity name.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Helpers;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.AlyCE.Services.Common
{
    public interface IManager : IWithTransactionManagement
    {
        string ResourceName { get; }

        string RootEntityName { get; }

        bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params);

        void Initialize(RequestContext context);

        IDTO MapDTO(string body, bool asXml);

        IDTO MapDTO(IEntity entity);

        IEntity MapEntity(IDTO dto, IEntity existingEntity);

        GetByIdResult GetById(GetByIdParams @params);

        SearchResult Search(SearchParams @params);

        ValidateResult Validate(ValidateParams @params);

        ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params);

        CreateResult Create(CreateParams @params);

        UpdateResult Update(UpdateParams @params);

        DeleteResult Delete(DeleteParams @params);
    }
}
