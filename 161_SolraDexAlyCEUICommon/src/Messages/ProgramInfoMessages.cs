/*
 * Splits a raw program reply into LastError and the RetVal JSON text through ProgramInfoResponse,
 * the base class of the typed responses. BoDocumentiInfo starts program entry 390 with Codice and
 * Numreg as separate parameters. A derived response either parses a raw string through the base
 * constructor or copies RetVal and LastError from an existing envelope. Errors are stored in
 * LastError instead of being thrown.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    public class ProgramInfoResponse
    {
        public string RetVal { get; set; }
        public CLastError LastError { get; protected set; }

        /// <summary>
        /// Derived constructors that do not chain to another base constructor run this one, so
        /// LastError exists before they write to it.
        /// </summary>
        protected ProgramInfoResponse()
        {
            LastError = new CLastError();
        }

        public ProgramInfoResponse( string response )
            : this()
        {
            FromJson( response );
        }

        /// <summary>
        /// Example: for {"LastError":{"Number":0,"Description":""},"RetVal":"abc"}, RetVal becomes
        /// "abc" with its quotes included, because the token is written back as compact JSON. A
        /// reply without a LastError object makes the dynamic access throw. The catch then stores
        /// the exception and keeps the raw reply as RetVal.
        /// </summary>
        private void FromJson( string response )
        {
            try
            {
                dynamic bobj = JsonConvert.DeserializeObject<object>( response );

                LastError.Number = bobj.LastError.Number;
                LastError.Description = bobj.LastError.Description;
                RetVal = bobj["RetVal"].ToString( Formatting.None );
            }
            catch( Exception ex )
            {
                LastError.Number = ex.HResult;
                LastError.Description = ex.Message;
                RetVal = response;
            }
        }

        public override string ToString()
        {
            return string.Format( "{0}: {1}, {2}: {3}", "RetVal", RetVal, "LastError", LastError );
        }
    }

    [DataContract]
    public class BoDocumentiInfo
    {
        private const string IdVoceTs = "390";

        [DataMember]
        public string Codice;

        [DataMember]
        public string NumeroRegistrazione;

        public BoDocumentiInfo()
        {
            Codice = "";
            NumeroRegistrazione = "";
        }

        public void StartProgram( Services.IStartProgramService caller, Action<BoDocumentiInfoResponse> callback )
        {
            var ret = new BoDocumentiInfoResponse();
            try
            {
                // Uses the three-argument StartProgramInfo overload and passes the fields as
                // separate parameters instead of a JSON SBUS_Param.
                var info = new StartProgramInfo( IdVoceTs, false, true );
                info.AddParam( "Codice", Codice );
                info.AddParam( "Numreg", NumeroRegistrazione );

                caller.StartProgram( info, new Models.ExternalCallerInfoResponse( data =>
                {
                    try
                    {
                        ret = new BoDocumentiInfoResponse( data );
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

    public class BoDocumentiInfoResponse : ProgramInfoResponse
    {
        public BoDocumentiInfoResponse()
            : base()
        {
        }

        public BoDocumentiInfoResponse( string response )
            : base( response )
        { }

        /// <summary>
        /// Copies the envelope without further parsing and shares the source's LastError instance.
        /// </summary>
        public BoDocumentiInfoResponse( ProgramInfoResponse response )
        {
            RetVal = response.RetVal;
            LastError = response.LastError;
        }
    }
}
