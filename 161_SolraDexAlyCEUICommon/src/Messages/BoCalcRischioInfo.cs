/*
 * Sends a BoCalcRischioInfo request to program action 100021 and gives the callback a response
 * whose IsRischio flag is read from the reply. The constructor sets the request's defaults, and
 * the fields are serialized into SBUS_Param. The reply goes through ProgramInfoResponse's envelope
 * parsing and then through FromJson, which reads IsRischio out of RetVal. Failures at either stage
 * are caught and carried in the response's LastError.
 */
using Newtonsoft.Json;
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    [DataContract]
    public class BoCalcRischioInfo
    {
        private const string IdAction = "100021";

        [DataMember]
        public string CodiceDocumento;

        [DataMember]
        public DateTime DataElaborazione;


        [DataMember]
        public EnumTipoCf TipoCliFor;

        [DataMember]
        public string CodiceCliFor;

        [DataMember]
        public string CodicePagamento;

        [DataMember]
        public EnumTipoElaborazioneRischio TipoElaborazioneRischio;

        public BoCalcRischioInfo()
        {
            CodiceDocumento = "";
            TipoCliFor = EnumTipoCf.Cliente;
            CodiceCliFor = "";
            CodicePagamento = "";
            // DateTime.Today has no time part, so the default processing date is midnight of the
            // current local day.
            DataElaborazione = DateTime.Today;
            TipoElaborazioneRischio = EnumTipoElaborazioneRischio.ElaborazioneRischioSingolaSoloScheda;
        }

        private string ToJson()
        {
            return JsonConvert.SerializeObject( this );
        }

        public void StartAction( IStartProgramService view, ExternalCallerInfoResponse callback )
        {
            try
            {
                var info = new StartProgramInfo( IdAction, true, false, true );
                info.AddParam( "SBUS_Param", ToJson() );
                view.StartProgram( info, data =>
                {
                    var resp = new BoCalcRischioInfoResposne();
                    try
                    {
                        resp = new BoCalcRischioInfoResposne( data );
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
                // The nested initializer sets members of the LastError instance that the base
                // constructor created. It does not replace that instance.
                var response = new BoCalcRischioInfoResposne(){ LastError = { Number = ex.HResult, Description = ex.Message } };
                callback( response );
            }
        }
    }

    public class BoCalcRischioInfoResposne : ProgramInfoResponse
    {
        [DataMember]
        public bool IsRischio;

        public BoCalcRischioInfoResposne()
        {
            IsRischio = false;
        }

        /// <summary>
        /// Example: for the reply
        /// {"LastError":{"Number":0,"Description":""},"RetVal":{"IsRischio":true}}, the base
        /// constructor leaves RetVal as {"IsRischio":true}, and FromJson then sets IsRischio to
        /// true.
        /// </summary>
        public BoCalcRischioInfoResposne( string response )
            : base( response )
        {
            FromJson( RetVal );
        }

        public BoCalcRischioInfoResposne( ProgramInfoResponse response )
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
            FromJson( RetVal );
        }

        /// <summary>
        /// If RetVal cannot be read as this type, IsRischio stays false and the exception
        /// overwrites LastError.
        /// </summary>
        private void FromJson( string retval )
        {
            try
            {
                var data = JsonConvert.DeserializeObject<BoCalcRischioInfoResposne>( retval );
                IsRischio = data.IsRischio;
            }
            catch( Exception ex )
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
            }
        }
    }
}
