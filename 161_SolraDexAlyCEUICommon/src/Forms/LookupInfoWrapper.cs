/*
 * Sends a lookup filter to a separately started program and turns the program's reply back into a
 * typed filter for the caller. StartAction serializes FilterInfo to XML and starts the program
 * named by the filter's IdVoceTS, passing the XML as the "xml" parameter. It decodes the return
 * value inside the completion lambda. Results and failures reach the caller as Response objects.
 * The exception is a reported program error, which is shown in a message box instead.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Attributes;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    public class LookupInfoWrapper<TDTO>
        where TDTO : BaseLookupDTO, new()
    {
        [DataMember]
        public TDTO FilterInfo { get; set; }

        public LookupInfoWrapper(TDTO filterInfo)
        {
            if (filterInfo == null)
            {
                throw new ArgumentNullException("filterInfo");
            }

            FilterInfo = filterInfo;
        }

        public void StartAction([NotNull]BaseViewModel caller, Action<Response> callback)
        {
            if (caller == null)
            {
                throw new ArgumentNullException("caller");
            }
            // A null callback is replaced by a no-op, so the code below can call it
            // unconditionally.
            if (callback == null)
            {
                callback = _ => { };
            }

            string filterId = FilterInfo.IdVoceTS;
            try
            {
                string xml = Utils.ToXML(FilterInfo);

                var startInfo = new StartProgramInfo(filterId, true);
                startInfo.AddParam("xml", xml);

                caller.StartProgram(startInfo, (data) =>
                {
                    CLastError lastError = data.LastError;
                    // A nonzero error number is logged and shown to the user. The callback is not
                    // invoked, so the caller receives no Response in this case.
                    if (lastError.Number != 0)
                    {
                        var ex = lastError.Description;

                        if (Logger.IsWarnEnabled())
                        {
                            Logger.Warn("LookupFilterInfoWrapper.Response: error detected => '{0}'", ex);
                        }

                        caller.MessageBox(new Exception(ex));

                        return;
                    }

                    try
                    {
                        // RetVal must be a JSON array of strings whose first element carries the
                        // result. An empty array throws here and reaches the callback as an error
                        // Response.
                        var retVal = Utils.FromJSON<string[]>(data.RetVal)[0];
                        // A null or empty first element ends the exchange without invoking the
                        // callback.
                        if (String.IsNullOrEmpty(retVal))
                        {
                            return;
                        }

                        // The marker string signals a query-builder export rather than a filter.
                        // The caller then gets an empty TDTO, with RetVal set to the marker.
                        if (!string.Equals("___QUERY_BUILDER_EXPORT___", retVal))
                        {
                            var dto = Utils.FromXML<TDTO>(retVal);
                            callback(new Response(dto));
                        }
                        else
                        {
                            callback(new Response(new TDTO()) { RetVal = "___QUERY_BUILDER_EXPORT___" });
                        }

                    }
                    catch (Exception ex)
                    {
                        callback(new Response(ex));
                    }
                });

            }
            catch (Exception ex)
            {
                // Catches failures in XML serialization or in starting the program. Errors inside
                // the reply lambda are handled by the inner catch.
                callback(new Response(ex));
            }
        }

        public override string ToString()
        {
            return string.Format("{0}: {1}", "FilterInfo", this.FilterInfo);
        }

        static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger = FrameworkServices.Logger;

        public class Response : ProgramInfoResponse
        {
            [DataMember]
            public TDTO FilterInfo { get; private set; }

            public Response(TDTO dto)
            {
                if (dto == null)
                {
                    throw new ArgumentNullException("dto");
                }

                FilterInfo = dto;
            }

            /// <summary>
            /// A failure Response copies the exception's HResult and message into LastError.
            /// </summary>
            public Response(Exception ex)
            {
                if (ex == null)
                {
                    throw new ArgumentNullException("ex");
                }

                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }

            public override string ToString()
            {
                return string.Format("{0}, {1}: {2}", base.ToString(), "FilterInfo", this.FilterInfo);
            }
        }
    }
}
