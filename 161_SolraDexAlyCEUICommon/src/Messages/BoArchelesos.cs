/*
 * Sends the values of a BoArchelesos object as a JSON request to program action 100023 through an
 * IStartProgramService, then passes the reply to the callback as a BoArchelesosInfoResponse
 * carrying IDKnos and Protocollo. The reply is parsed in two steps: ProgramInfoResponse splits the
 * envelope into LastError and RetVal, and FromJson then reads the typed fields out of RetVal.
 * Exceptions raised while starting the program or while parsing become LastError values on the
 * response given to the callback.
 */
using Newtonsoft.Json;
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public class BoArchelesos
    {
        private const string IdAction = "100023";

        /// <summary>
        /// CodDocumento, CodPrimaNota and Protocollo start as empty strings, so the JSON carries ""
        /// for them. Guid stays null and Entita stays 0 unless they are set.
        /// </summary>
        public BoArchelesos( TipoOperazione tipoOperazione )
        {
            TipoOperazione = tipoOperazione;
            CodDocumento = string.Empty;
            CodPrimaNota = string.Empty;
            Protocollo = string.Empty;
        }

        [DataMember]
        public string Guid { get; set; }

        [DataMember]
        public int Entita { get; set; }

        [DataMember]
        public string CodDocumento { get; set; }

        [DataMember]
        public string CodPrimaNota { get; set; }

        [DataMember]
        public Enum TipoOperazione { get; set; }

        [DataMember]
        public string Protocollo { get; set; }

        private string ToJson()
        {
            return JsonConvert.SerializeObject( this );
        }

        public void StartAction( IStartProgramService caller, ExternalCallerInfoResponse callback )
        {
            try
            {
                var info = new StartProgramInfo( IdAction, true, false, true );
                // The whole object goes out as one JSON string in the SBUS_Param parameter.
                info.AddParam( "SBUS_Param", ToJson() );
                caller.StartProgram( info, data =>
                {
                    // Built first so that, if the parsing constructor throws, the catch still has
                    // a response with an initialized LastError to fill in.
                    var resp = new BoArchelesosInfoResponse();
                    try
                    {
                        resp = new BoArchelesosInfoResponse( data );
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
                var response = new BoArchelesosInfoResponse();
                response.LastError.Number = ex.HResult;
                response.LastError.Description = ex.Message;
                callback( response );
            }
        }
    }

    public class BoArchelesosInfoResponse : ProgramInfoResponse
    {
        [DataMember]
        public int? IDKnos;

        [DataMember]
        public string Protocollo;

        public BoArchelesosInfoResponse()
        {
            IDKnos = null;
        }

        public BoArchelesosInfoResponse( string response )
            : base( response )
        {
            FromJson( RetVal );
        }

        /// <summary>
        /// Keeps the given response's LastError instance instead of copying it, so errors that
        /// FromJson records also show on the source response.
        /// </summary>
        public BoArchelesosInfoResponse( ProgramInfoResponse response )
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
            FromJson( RetVal );
        }

        private void FromJson( string retval )
        {
            try
            {
                BoArchelesosInfoResponse data = JsonConvert.DeserializeObject<BoArchelesosInfoResponse>( retval );
                IDKnos = data.IDKnos;
                Protocollo = data.Protocollo;
            }
            catch( Exception ex )
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }
        }
    }
}
