/*
 * Looks up licences by numeric code through the framework manager contract. GetById parses the id
 * and then takes one of two paths. If the additional parameter info is "true", it runs full
 * validation through GetLicenseInfo, whose GetByIdLicenseResult turns the outcome into 404, 409 or
 * 200. Otherwise it only checks that the licence exists. Both paths copy the licence fields into a
 * LicenseFWDTO with the private MapDTO. Search pulls the CodLicenza item out of the search DTO and
 * calls GetById with the same additional parameters, so a search succeeds or fails exactly as a
 * read would.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using SolraDex.FenriVia.FW_TabelleModulo.Params;

namespace SolraDex.FenriVia.FW_TabelleModulo.Managers
{
    /// <summary>
    /// Read-only licence resource: only Search (the controller's route) and the GetById read it rests
    /// on are served, every other IManager operation throws NotSupportedException.
    /// </summary>
    public class LicenseFWManager : BaseManagerWithSession, IManager, IWithTransactionManagement
    {
        public string ResourceName => "License";

        public string RootEntityName => string.Empty;

        public bool? CheckExternalTransaction { get; set; }

        public bool ComSupportRequired(RequestContext context, IDictionary<string, object> @params)
        {
            return false;
        }

        public void Initialize(RequestContext context)
        {
        }

        public GetByIdResult GetById(GetByIdParams @params)
        {
            long code;
            // The id arrives as text, and anything that doesn't parse as a long is rejected with
            // BadRequestException before any licence lookup.
            if(!long.TryParse(@params.Id, out code))
                throw new BadRequestException("the license code should be a long type!");

            string info = string.Empty;
            // The comparison is ordinal against lowercase "true", so info=true selects the
            // validating path while info=True or info=1 fall through to the existence check. A
            // missing key also leaves isInfoCall false.
            bool isInfoCall = @params.AdditionalParams.TryGetValue("info", out info) && string.Equals(bool.TrueString.ToLowerInvariant(), info);

            if(isInfoCall)
            {
                return GetLicenseInfo(code);
            }
            
            // This path only checks existence and does no validation, so a licence is returned
            // with whatever IsValid flag the returned info carries.
            ILicenseInfo existingLicense = LicenseChecker.LicenseExists(code);

            if (existingLicense == null)
            {
                // An unknown code yields an empty result rather than an exception. Its status
                // comes from the base GetByIdResult, not from GetByIdLicenseResult's 404/409
                // logic.
                return new GetByIdResult();
            }

            LicenseFWDTO existingLicenseDTO = MapDTO(existingLicense);

            return new GetByIdResult(existingLicenseDTO);
        }

        private GetByIdResult GetLicenseInfo(long licenseCode)
        {
            try
            {
                // CheckLicense either returns null for an unknown code or throws
                // InvalidLicenseException, and both outcomes are handled below.
                ILicenseInfo info = LicenseChecker.CheckLicense(licenseCode);

                // An empty GetByIdLicenseResult reports NotFound, and a mapped licence whose
                // IsValid is false reports Conflict.
                if (info == null) { return new GetByIdLicenseResult(); }

                LicenseFWDTO licenseInfoDTO = MapDTO(info);

                return new GetByIdLicenseResult(licenseInfoDTO);
            }
            catch (InvalidLicenseException ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("CheckLicense/Version => license exception: {0}", ex.Message);
                    Logger.Error(ex);
                }

                // The full exception goes only to the log, while the caller receives the fixed
                // "invalid license" conflict text.
                throw new ConflictException("invalid license");
            }
        }

        private LicenseFWDTO MapDTO(ILicenseInfo info)
        {
            if (info == null) { throw new ArgumentNullException("info"); }

            // Fields are copied one by one, so a new licence field reaches responses only once it
            // is added here.
            LicenseFWDTO dto = new LicenseFWDTO()
            {
                CodLicenza = info.CodLicenza,
                DataRilascio = info.DataRilascio,
                IsValid = info.IsValid,
                KeyAttivazione = info.KeyAttivazione,
                LicenzaDemo = info.LicenzaDemo,
                NumeroPostazioni = info.NumeroPostazioni,
                NumLicenza = info.NumLicenza,                
                PartitaIvaCliente = info.PartitaIvaCliente,
                PartitaIvaRivenditore = info.PartitaIvaRivenditore,
                Quantita = info.Quantita,
            };

            return dto;
        }

        #region -- not supported features of IManager --
        public CreateResult Create(CreateParams @params)
        {
            throw new NotSupportedException();
        }

        public DeleteResult Delete(DeleteParams @params)
        {
            throw new NotSupportedException();
        }

        public IDTO MapDTO(string body, bool asXml)
        {
            throw new NotSupportedException();
        }

        public IEntity MapEntity(IDTO dto, IEntity existingEntity)
        {
            throw new NotSupportedException();
        }

        /// <summary>
        /// The licence whose code is the search's CodLicenza, read as GetById reads it (with info=true
        /// also fully validated): the one hit of the result, none for an unknown code.
        /// </summary>
        public SearchResult Search(SearchParams @params)
        {
            // Property names match case-insensitively, only the first CodLicenza item counts, and
            // Convert.ToString turns numeric or string values into text for GetById to parse.
            var code = @params.SearchDTO.Items
                .Where(i => string.Equals(i.PropertyName, "CodLicenza", StringComparison.OrdinalIgnoreCase))
                .Select(i => Convert.ToString(i.Value)).FirstOrDefault();
            // A missing CodLicenza becomes an empty id, which GetById rejects with
            // BadRequestException. A search without that filter therefore fails instead of
            // returning an empty list.
            GetByIdResult license = GetById(new GetByIdParams(code ?? string.Empty, @params.AdditionalParams));

            var found = new SearchResultDTO<LicenseFWDTO>();
            // The cast holds because both GetById paths place only a LicenseFWDTO in the result.
            if (license.DTO != null) { found.Data.Add((LicenseFWDTO)license.DTO); }
            return new SearchResult(found);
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

        public IDTO MapDTO(IEntity entity)
        {
            throw new NotSupportedException();
        }
        #endregion
    }
}
