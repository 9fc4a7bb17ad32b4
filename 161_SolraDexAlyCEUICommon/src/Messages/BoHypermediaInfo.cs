/*
 * Sends IDMedia as a JSON request to program action 100017 and returns a BoHypermediaInfoResponse
 * whose IDMedia is read from the reply. StartAction serializes the request into SBUS_Param. The
 * reply is parsed first as a ProgramInfoResponse envelope and then, from RetVal, into the typed
 * field. Errors from starting the program or from parsing are reported through LastError instead
 * of being thrown.
 */
using Newtonsoft.Json;
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    [DataContract]
    public class BoHypermediaInfo
    {
        private const string IdAction = "100017";

        [DataMember]
        public string IDMedia;

        public BoHypermediaInfo()
        {
            IDMedia = "";
        }

        private string ToJson()
        {
            return JsonConvert.SerializeObject( this );
        }

        public void StartAction( IStartProgramService caller, ExternalCallerInfoResponse callback )
        {
            try
            {
                var info = new StartProgramInfo( IdAction, true, false, true );
                info.AddParam( "SBUS_Param", ToJson() );
                caller.StartProgram( info, data =>
                {
                    // Created first so the catch below has a response, with IDMedia null, on which
                    // to record a parsing error.
                    var resp = new BoHypermediaInfoResponse();
                    try
                    {
                        resp = new BoHypermediaInfoResponse( data );
                    }
                    catch( Exception ex )
                    {
                        resp.LastError.Number = ex.HResult;
                        resp.LastError.Description = ex.Message;
                    }
                    callback( resp );
                } );
            }
            catch( Exception ex )
            {
                var response = new BoHypermediaInfoResponse();
                response.LastError.Number = ex.HResult;
                response.LastError.Description = ex.Message;
                callback( response );
            }
        }
    }

    public class BoHypermediaInfoResponse : ProgramInfoResponse
    {
        [DataMember]
        public decimal? IDMedia;

        public BoHypermediaInfoResponse()
        {
            IDMedia = null;
        }

        public BoHypermediaInfoResponse( string response )
            : base( response )
        {
            FromJson( RetVal );
        }

        public BoHypermediaInfoResponse( ProgramInfoResponse response )
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
            FromJson( RetVal );
        }

        /// <summary>
        /// Deserializes RetVal as this same type and copies only IDMedia. A RetVal that is null, is
        /// not JSON, or holds an IDMedia that Json.NET cannot convert to decimal ends in the catch,
        /// which overwrites LastError.
        /// </summary>
        private void FromJson( string retval )
        {
            try
            {
                BoHypermediaInfoResponse data = JsonConvert.DeserializeObject<BoHypermediaInfoResponse>( retval );
                IDMedia = data.IDMedia;
            }
            catch( Exception ex )
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }
        }
    }
}
