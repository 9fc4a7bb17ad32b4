/*
 * Provides a manager that does nothing. Every IManager operation returns an empty result or a new
 * NullDTO without reading or writing any data. NullDTO is an empty DataContract type with an empty
 * namespace, used as the placeholder DTO in those results. NullManager also implements
 * IWithTransactionManagement, but only stores that interface's flag.
 */
namespace SolraDex.AlyCE.Services.Managers
{
    using System.Collections.Generic;
    using System.Runtime.Serialization;
    using global::SolraDex.AlyCE.Biz;
    using global::SolraDex.AlyCE.DomainModel;
    using global::SolraDex.AlyCE.MetaData.Descriptors;
    using global::SolraDex.AlyCE.Services.Common;
    using global::SolraDex.AlyCE.Services.Common.DTO;
    using global::SolraDex.AlyCE.Services.Common.Params;
    using global::SolraDex.AlyCE.Services.Common.Results;

    [DataContract(Namespace = "")]
    public class NullDTO : BaseDTO
    {
    }

    /// <summary>
    /// Both name properties return empty strings.
    /// </summary>
    public class NullManager : IManager, IWithTransactionManagement
    {
        public string ResourceName => string.Empty;
        public string RootEntityName => string.Empty;

        #region IManager

        /// <summary>
        /// Because this always returns false, BaseManagerTests.CreateManager never adds the COM
        /// configuration for this manager.
        /// </summary>
        public bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            return false;
        }

        public void Initialize(RequestContext context)
        {
        }

        /// <summary>
        /// Both MapDTO overloads ignore their inputs and return a new NullDTO on each call.
        /// </summary>
        public IDTO MapDTO(string body, bool asXml)
        {
            return new NullDTO();
        }

        public IDTO MapDTO(IEntity entity)
        {
            return new NullDTO();
        }

        /// <summary>
        /// The result is null whatever the arguments, so callers must handle a null entity.
        /// </summary>
        public IEntity MapEntity(IDTO dto, IEntity existingEntity)
        {
            return null;
        }

        public GetByIdResult GetById(GetByIdParams @params) =>
            new GetByIdResult(new NullDTO());

        public SearchResult Search(SearchParams @params) =>
            new SearchResult();

        public LookupResult Lookup(LookupParams @params) =>
            new LookupResult(new LookupDTO());

        #endregion

        #region IFunctionManager

        #region IValidableManager

        public ValidateResult Validate(ValidateParams @params) =>
            new ValidateResult();

        public ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params) =>
            new ValidatePropertiesResult();

        #endregion

        #region IDetailableManager

        public CreateResult Create(CreateParams @params) =>
            new CreateResult();

        public UpdateResult Update(UpdateParams @params) =>
            new UpdateResult();

        public DeleteResult Delete(DeleteParams @params) =>
            new DeleteResult();

        #endregion

        #endregion

        #region IWithTransactionManagement

        /// <summary>
        /// This is an explicitly implemented auto-property that starts as null; this class stores
        /// it but never reads it.
        /// </summary>
        bool? IWithTransactionManagement.CheckExternalTransaction { get; set; }

        #endregion
    }
}
