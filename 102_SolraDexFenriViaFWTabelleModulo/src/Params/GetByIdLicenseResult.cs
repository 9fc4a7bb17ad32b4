/*
 * A GetById result for the validating licence read, whose HTTP status comes from the licence DTO
 * it wraps.
 */
using System.Net;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;

namespace SolraDex.FenriVia.FW_TabelleModulo.Params
{
    public class GetByIdLicenseResult : GetByIdResult
    {
        public GetByIdLicenseResult()
            : base()
        {

        }

        public GetByIdLicenseResult(IDTO dto)
            :base(dto)
        {

        }

        /// <summary>
        /// The cast assumes the wrapped DTO is a LicenseFWDTO, which GetLicenseInfo always
        /// supplies.
        /// </summary>
        LicenseFWDTO License
        {
            get 
            {
                if(this.DTO == null) { return null; }

                return (LicenseFWDTO)DTO;
            }
        }

        public override System.Net.HttpStatusCode StatusCode
        {
            get 
            {
                // The checks run in order: a missing licence gives 404, then an invalid licence
                // gives 409, otherwise 200.
                if(License == null)
                {
                    return HttpStatusCode.NotFound;
                }

                if(License.IsValid == false)
                {
                    return HttpStatusCode.Conflict;
                }

                return HttpStatusCode.OK;
            }
        }
    }
}
