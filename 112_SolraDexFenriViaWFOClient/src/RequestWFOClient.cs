/*
 * Holds plain data shapes that WFOClient uses. The RequestWFO classes are filled with the
 * subscription or procedure id plus XML or file payloads, and are passed as bodies to Execute.
 * FW8K_Flussi is the row shape Dapper reads from FW8K_FLUSSIWFO in InstallaFlussi. FlussoFile
 * pairs a file name with Base64 content for RequestWFOInstallaFlussi.
 */
using System;
using System.Collections.Generic;
using RestSharp;
using Dapper;

using SolraDex.FenriVia.WFO.MonEngine;

namespace SolraDex.FenriVia.WFO.Client
{
    class RequestWFOIsSubscribe : RequestWFOBase
    {
        public int idProcedura { get; set; }
    }

    class RequestWFOSubscribe : RequestWFOBase
    {
        public string utenteAdmin { get; set; }
        public string aziendaAdmin { get; set; }
        public int idProcedura { get; set; }
        public string wfo_token { get; set; }
        public string url { get; set; }
    }

    public class RequestWFOUnsubscribe : RequestWFOBase
    {
        public int idProcedura { get; set; }
    }

    class RequestWFOLoadEntity : RequestWFOBase
    {
        public string xmlEntita { get; set; }
        public int idSottoscrizione { get; set; }
        /// <summary>
        /// Set from LoadEntities(bool): false for a plain load and true when called through
        /// UpdateEntities.
        /// </summary>
        public Boolean aggiungiAttributi { get; set; }
    }

    class RequestWFODeleteEntity : RequestWFOBase
    {
        /// <summary>
        /// Holds the entity type name passed to DeleteEntity.
        /// </summary>
        public string tipo { get; set; }
        public int idSottoscrizione { get; set; }
    }

    class RequestWFOIsUseEntity : RequestWFOBase
    {
        public string nomeEntita { get; set; }
        public int idSottoscrizione { get; set; }
    }

    class RequestWFOLoadApplicationEvent : RequestWFOBase
    {
        public string xmlEventi { get; set; }
        public int idSottoscrizione { get; set; }
    }

    class RequestWFOLoadServices : RequestWFOBase
    {
        public string xmlEntita { get; set; }
        public int idSottoscrizione { get; set; }
    }

    class RequestWFOUpdateAttribute : RequestWFOBase
    {
        public string tipo { get; set; }
        /// <summary>
        /// Normalized XML of one attribute's structure, taken from the
        /// federation/{entity}/{attribute}/structure resource.
        /// </summary>
        public string proprieta { get; set; }
        public int idSottoscrizione { get; set; }
    }

    class ResponseAuthLogin
    {
        public string token { get; set; }
        public string login_id { get; set; }
        public string faultcode { get; set; }
        public string faultstring { get; set; }
    }

    class FW90Servizio
    {
        public int FW90_IDSERVIZIO;
        public byte? FW90_FLGATTIVO;
        public string FW90_URL;
        public string FW90_USERAUTH;
        public string FW90_PWDAUTH;
        public int? FW90_IDPROCEDURATP;
        public string FW90_URLSERVIZIOWFO;
        public int? FW90_IDWFO;
    }

    class RequestWFOInstallaFlussi : RequestWFOBase
    {
        public int idProcedura { get; set; }
        /// <summary>
        /// Each entry is a BPMN flow file, except the last one, which is the generated
        /// wfo_menu.xml.
        /// </summary>
        public List<FlussoFile> files { get; set; }
    }

    class FlussoFile
    {
        public string name;
        /// <summary>
        /// Base64 of the file text, produced by Base64Encode in WFOClient.
        /// </summary>
        public string data;
    }

    /// <summary>
    /// Dapper maps columns to these public fields by name. Columns without a matching field, such
    /// as FW8K_UPDATED_AT used in the query filter, are ignored.
    /// </summary>
    class FW8K_Flussi
    {
            public int FW8K_ID;
            public string FW8K_NOME;
            /// <summary>
            /// The flow definition text, which InstallaFlussi Base64-encodes into a FlussoFile.
            /// </summary>
            public string FW8K_CODE;
            public DateTime? FW8K_UPLOAD_AT;
            public int FW8K_FLGPRS;
            public byte FW8K_STATE;
            public string FW8K_CREATED_AT;
    }
}
