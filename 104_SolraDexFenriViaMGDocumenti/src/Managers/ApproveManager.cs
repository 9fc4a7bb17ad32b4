/*
 * Serves the Approve resource as a session-backed manager whose only working operation is the
 * license check called by ApproveController. The check asks LicenseChecker about a fixed module
 * and turns a missing license or an InvalidLicenseException into a ForbiddenException, which ends
 * the request. The other IManager members only throw NotImplementedException.
 */
namespace SolraDex.FenriVia.MG_Documenti.Managers
{
    using AlyCE.Biz;
    using AlyCE.Common.Authentication;
    using AlyCE.DomainModel;
    using AlyCE.Services.Common;
    using AlyCE.Services.Common.Exceptions;
    using AlyCE.Services.Common.Params;
    using AlyCE.Services.Common.Results;
    using AlyCE.Services.Managers;
    using Controllers;
    using System;
    using System.Collections;
    using System.Collections.Generic;

    public class ApproveManager : BaseManagerWithSession, IManager, IWithTransactionManagement
    {
        public string ResourceName
        {
            // Ties the manager to the controller through the shared Name constant, "Approve".
            get { return ApproveController.Name; }
        }

        public string RootEntityName
        {
            get { return string.Empty; }
        }

        public bool? CheckExternalTransaction { get; set; }

        public bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            // Returns false for every context and parameter set, reporting that this manager needs
            // no COM support.
            return false;
        }

        public void Initialize(RequestContext context)
        {
            var s = this.Session;
        }

        internal NotifyResult CheckLicense()
        {
            const int licenseModule = 4331;
            try
            {
                ILicenseInfo license = LicenseChecker.CheckLicense(licenseModule);
                // A null result from LicenseChecker counts as an absent license and is reported as
                // forbidden.
                if (license == null)
                {
                    throw new ForbiddenException(string.Format("not found/invalid APProvo license!"));
                }

                // An empty NotifyResult is the success case; the controller sends its Content as
                // the response.
                return new NotifyResult();
            }
            catch (InvalidLicenseException ex)
            {
                // Logging is guarded by IsErrorEnabled, so the message and the exception are
                // written only when the error level is on; the caller then gets the generic
                // "invalid license" message rather than ex.Message.
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CheckLicense/Version => license exception: {0}", new object[] { ex.Message });
                    Logger.Error(ex);
                }

                throw new ForbiddenException("invalid license");
            }
        }

        #region NotImplemented
        
        public CreateResult Create(CreateParams @params)
        {
            throw new NotImplementedException();
        }

        public DeleteResult Delete(DeleteParams @params)
        {
            throw new NotImplementedException();
        }

        public GetByIdResult GetById(GetByIdParams @params)
        {
            throw new NotImplementedException();
        }

        public IDTO MapDTO(string body, bool asXml)
        {
            throw new NotImplementedException();
        }

        public IDTO MapDTO(IEntity entity)
        {
            throw new NotImplementedException();
        }

        public IEntity MapEntity(IDTO dto, IEntity existingEntity)
        {
            throw new NotImplementedException();
        }

        public SearchResult Search(SearchParams @params)
        {
            throw new NotImplementedException();
        }

        public UpdateResult Update(UpdateParams @params)
        {
            throw new NotImplementedException();
        }

        public ValidateResult Validate(ValidateParams @params)
        {
            throw new NotImplementedException();
        }

        public ValidatePropertiesResult ValidateProperties(ValidatePropertiesParams @params)
        {
            throw new NotImplementedException();
        }
        #endregion
    }
}
