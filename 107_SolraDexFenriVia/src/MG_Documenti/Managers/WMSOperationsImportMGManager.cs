/*
 * Runs the WMS operations import for the controller. It maps the DTO to a domain operation list
 * with the static AutoMapper mapper and passes it to a service created by a new BizFactory and
 * bound to this manager's Session. IManager is implemented only in form: the CRUD, validation and
 * mapping members throw NotSupportedException, and Initialize does nothing. Any failure is logged
 * twice, first the message and then the full exception, and is then rethrown.
 */
using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Logging;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.Alyante.MG_WMSConnector;
using SolraDex.FenriVia.MG_Documenti.DTO;

namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    public class WMSOperationsImportMGManager : BaseManagerWithSession, IManager, IWithTransactionManagement
    {
        #region Properties

        public string ResourceName=> "WMSOperationsImport";

        public string RootEntityName => null;

        public bool? CheckExternalTransaction { get; set; }

        #endregion

        #region Methods

        /// <summary>
        /// Returns the service's own bool unchanged; the controller turns false into a bad-request
        /// error. A null argument throws before any factory or service is created.
        /// </summary>
        internal bool ImportWMSOperations(WMSOperationsImportOpListDTO @params)
		{
			if (@params == null)
				throw new ArgumentNullException("parametri");

			try
			{
				IBizFactory bizFactory = new BizFactory();

				var wmsOperationsImport = bizFactory.CreateService<IWMSOperationsImportMGService>();
				// The session has to be set before ImportFromWMS is called, so that the import
				// runs within this manager's session.
				wmsOperationsImport.SetSession(Session);
                // Uses the globally configured mapper. If no map exists for this DTO and domain
                // pair, the call throws, and the catch block below logs that failure.
                var operationList = AutoMapper.Mapper.Map<WMSOperationsImportOpListDTO, WMSOperationsImportOpList>(@params);

				return wmsOperationsImport.ImportFromWMS(operationList);
			}
			catch (Exception ex)
			{
				Logger.Error("ImportWMSOperations => error thrown: '{0}'", ex.Message);
				Logger.Error(ex);
				// A bare throw keeps the original exception and stack trace, so callers see the
				// service's own error type after logging.
				throw;
			}
        }

        #endregion

        #region IManager implementation

        /// <summary>
        /// Returns false whatever the context or parameters are.
        /// </summary>
        public bool ComSupportRequired(RequestContext context, System.Collections.Generic.IDictionary<string, object> @params)
        {
            return false;
        }

        public CreateResult Create(CreateParams @params)
        {
            throw new NotSupportedException();
        }

        public DeleteResult Delete(DeleteParams @params)
        {
            throw new NotSupportedException();
        }

        public GetByIdResult GetById(GetByIdParams @params)
        {
            throw new NotSupportedException();
        }

        public void Initialize(RequestContext context)
        {
            return;
        }

        public IDTO MapDTO(string body, bool asXml)
        {
            throw new NotSupportedException();
        }

        public IDTO MapDTO(IEntity entity)
        {
            throw new NotSupportedException();
        }

        public IEntity MapEntity(IDTO dto, IEntity existingEntity)
        {
            throw new NotSupportedException();
        }

        public SearchResult Search(SearchParams @params)
        {
            throw new NotSupportedException();
        }

        public UpdateResult Update(UpdateParams @params)
        {
            throw new NotSupportedException();
        }

        public ValidateResult Validate(ValidateParams @params)
        {
            throw new NotSupportedException();
        }

        public ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params)
        {
            throw new NotSupportedException();
        }

        #endregion


    }
}
