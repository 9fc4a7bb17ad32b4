/*
 * Starts program "3" with the current VAT code as a parameter and returns the program's reply to a
 * callback as a UoCodIvaInfoResponse, which takes the VAT code from the first element of a JSON
 * string array. Errors are reported through LastError: a failed start produces an empty response
 * with the error, and a reply that fails to parse keeps the base result with the error set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    [DataContract]
    public class UoCodIvaInfo
    {
        public string CodIva;

        public UoCodIvaInfo()
        {
            // Starts as an empty string, so the CodiceIva parameter is never null unless a caller
            // sets it.
            CodIva = string.Empty;
        }

        public void StartProgram(IStartProgramService view, Action<UoCodIvaInfoResponse> callback)
        {
            try
            {
                // The three-argument constructor leaves IsServiceRequest false and sets IsVoceTs
                // to true; the command is modal.
                var action = new StartProgramInfo("3", true, true);
                action.AddParam("CodiceIva", CodIva);
                view.StartProgram(action, new ExternalCallerInfoResponse(data =>
                                                                              {
                                                                                  // Created before parsing so the callback still
                                                                                  // receives a response carrying the error if the
                                                                                  // parsing constructor throws.
                                                                                  var ret = new UoCodIvaInfoResponse();
                                                                                  try
                                                                                  {
                                                                                      ret = new UoCodIvaInfoResponse(data);
                                                                                  }
                                                                                  catch (Exception ex)
                                                                                  {
                                                                                      ret.LastError.Number = ex.HResult;
                                                                                      ret.LastError.Description = ex.Message;
                                                                                  }
                                                                                  callback(ret);
                                                                              }
                                                  ));
            }
            catch (Exception ex)
            {
                // Covers exceptions raised while building the request or calling StartProgram; the
                // callback runs on the calling thread.
                var ret = new UoCodIvaInfoResponse();
                ret.LastError.Number = ex.HResult;
                ret.LastError.Description = ex.Message;
                callback(ret);
            }
        }
    }

    public class UoCodIvaInfoResponse : ProgramInfoResponse
    {
        public string CodIva;

        public UoCodIvaInfoResponse()
        {
            // Null here, unlike the empty string in UoCodIvaInfo, so a response that was never
            // parsed can be told apart from an empty code.
            CodIva = null;
        }

        public UoCodIvaInfoResponse(string response)
            : base(response)
        {
            // The reply is parsed only when the base constructor reported no error.
            if (LastError.Number == 0)
            {
                FromJson(RetVal);
            }
        }

        public UoCodIvaInfoResponse(ProgramInfoResponse response)
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
            if (LastError.Number == 0)
            {
                FromJson(RetVal);
            }
        }

        private void FromJson(string retval)
        {
            try
            {
                // The reply must be a JSON array of strings. An empty array makes obj[0] throw,
                // and a JSON null makes obj null; both exceptions are caught below and leave
                // CodIva null.
                List<string> obj = JsonConvert.DeserializeObject<List<string>>(retval);
                CodIva = obj[0];
            }
            catch (Exception ex)
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }
        }
    }
}
