/*
 * Holds the reply to a CHostServiceRequest: the echoed command, a result code, headers and
 * parameters, with JSON output through fastJSON. One constructor builds a blank reply; the other
 * derives the reply from a request by swapping its routing headers.
 */
using System;
using System.Collections.Generic;

namespace EsbServiceCore.Message
{
    [Serializable]
    public class CHostServiceResponse
    {
        private ECommand _command;
        private EResponse _response;
        private Dictionary<String, String> _headers;
        private Dictionary<EParameters, String> _param;

        public ECommand Command {
            get { return _command; }
            set { _command = value; }
        }
        public EResponse Response {
            get { return _response; }
            set { _response = value; }
        }
        public Dictionary<String, String> Headers {
            get { return _headers; }
            set { _headers = value; }
        }
        public Dictionary<EParameters, String> Parameters
        {
            get { return _param; }
            set { _param = value; }
        }

        /// <summary>
        /// Both enums start as UNDEF, and Parameters is pre-seeded with empty ErrorMsg and
        /// ResponseMsg entries, so readers can index those keys without a missing-key error.
        /// </summary>
        public CHostServiceResponse() {
            Command = ECommand.UNDEF;
            Response = EResponse.UNDEF;
            Headers = new Dictionary<string,string>();
            Parameters = new Dictionary<EParameters, string>() { { EParameters.ErrorMsg, "" }, { EParameters.ResponseMsg, "" } }; 
        }

        /// <summary>
        /// Swaps the routing headers: a request with source A and target B yields a reply with
        /// source B and target A. If either header is missing, the Dictionary indexer throws
        /// KeyNotFoundException, which reaches the caller.
        /// </summary>
        public CHostServiceResponse(CHostServiceRequest req) {
            Command = req.Command;
            Response = EResponse.OK;
            Headers = new Dictionary<string, string>();
            try
            {
                Headers.Add(MessageHeaders.source, req.Headers[MessageHeaders.target]);
                Headers.Add(MessageHeaders.target, req.Headers[MessageHeaders.source]);
            }
            catch (Exception)
            {
                throw;
            }
            Parameters = new Dictionary<EParameters, String>();

            // Only CUSTOM commands copy CustomCmd, and the request must then contain that key.
            // Other commands get an empty Parameters map without the ErrorMsg and ResponseMsg
            // entries.
            if ( Command == ECommand.CUSTOM )
                Parameters.Add(EParameters.CustomCmd, req.Parameters[EParameters.CustomCmd]);
        }


        public string ToJSon()
        {
            fastJSON.JSON.Parameters.ShowReadOnlyProperties = true;
            fastJSON.JSON.Parameters.UseExtensions = false;
            fastJSON.JSON.Parameters.UseValuesOfEnums = true;
            fastJSON.JSON.Parameters.NamingConvention = fastJSON.NamingConvention.LowerCaseUnderscore;

            return fastJSON.JSON.ToJSON(this);
        }
    }
}
