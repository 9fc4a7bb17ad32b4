/*
 * Wraps a program reply for report requests, either parsed by the base class from a string or
 * copied from an existing ProgramInfoResponse.
 */
using Newtonsoft.Json;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public class BoReportInfoResponse : ProgramInfoResponse
    {
        public BoReportInfoResponse()
            : base()
        {
        }

        public BoReportInfoResponse(string response)
            : base(response)
        {
        }

        public BoReportInfoResponse(ProgramInfoResponse response)
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
        }
    }
}
