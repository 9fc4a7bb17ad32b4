/*
 * Serializes the fields of a ConfCommInfo object into SBUS_Param, starts program action 100019
 * with it, and delivers the outcome to an Action<ConfCommInfoResponse> callback. A single response
 * object is created up front and shared by the reply lambda and the outer catch. On either error
 * path, the callback therefore gets an instance whose LastError holds the caught exception.
 */
using Newtonsoft.Json;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    [DataContract]
    public class ConfCommInfo
    {

        private const string IdAction = "100019";

        [DataMember]
        public string ProgClassName;

        [DataMember]
        public EnumModalitaAperturaConfComm ModalitaAperturaConfComm;

        [DataMember]
        public string CodiceArticolo;

        [DataMember]
        public string CodiceVariante;

        /// <summary>
        /// A list of rows, each a list of arbitrary values. It serializes as a JSON array of arrays
        /// and starts empty rather than null.
        /// </summary>
        [DataMember]

        public List<List<Object>> ArrConfCommAttuale;

        public ConfCommInfo()
        {
            ModalitaAperturaConfComm = EnumModalitaAperturaConfComm.TsAperturaConfCommDefault;
            CodiceArticolo = "";
            CodiceVariante = "";
            ProgClassName = "";

            ArrConfCommAttuale = new List<List<object>>();
        }

        private string ToJson()
        {
            return JsonConvert.SerializeObject( this );
        }

        /// <summary>
        /// With Json.NET's default settings, these values are written as their integer positions:
        /// TsAperturaConfCommDefault is sent as 0 and Confezione as 5.
        /// </summary>
        public enum EnumModalitaAperturaConfComm
        {
            TsAperturaConfCommDefault,
            TsAperturaConfCommSelezione,
            TsAperturaConfCommSimulazione,
            TsAperturaConfCommGenerazione,
            TsAperturaConfCommGenerazioneForzata,
            Confezione,
        }

        public void StartAction( IStartProgramService caller, Action<ConfCommInfoResponse> callback )
        {
            // Captured and reassigned inside the reply lambda. If the ConfCommInfoResponse
            // constructor throws, this original instance records the error.
            ConfCommInfoResponse ret = new ConfCommInfoResponse();
            try
            {
                var info = new StartProgramInfo( IdAction, true, false, true );
                info.AddParam( "SBUS_Param", ToJson() );
                caller.StartProgram( info, new Models.ExternalCallerInfoResponse( data =>
                {
                    try
                    {
                        ret = new ConfCommInfoResponse( data );
                    }
                    catch( Exception ex )
                    {
                        ret.LastError.Number = ex.HResult;
                        ret.LastError.Description = ex.Message;
                    }
                    callback( ret );
                } ) );
            }
            catch( Exception ex )
            {
                ret.LastError.Number = ex.HResult;
                ret.LastError.Description = ex.Message;
                callback( ret );
            }
        }
    }
}
