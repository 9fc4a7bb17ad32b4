/*
 * Declares the plain data types that carry a WFO callback request, a login token reply and rows
 * read from SQL tables, with no logic of their own. RequestWFOBase holds the caller fields shared
 * by requests, and RequestWFONotify adds the subscription, entity and event to handle. The table
 * classes expose public fields named after the columns, which is how Dapper, imported here,
 * matches result columns to members by name. Renaming a field would therefore leave it unfilled
 * unless the query aliases the column to match.
 */
using NLog;
using System;
using System.Web;
using System.Xml.XPath;
using Dapper;
using System.Data.SqlClient;
using System.Transactions;
using RestSharp.Serialization.Json;
using RestSharp.Deserializers;
using RestSharp;
using Newtonsoft.Json;

namespace SolraDex.FenriVia.WFO.MonEngine
{
    #region CALLBACK CLASSI REQUEST

    /// <summary>
    /// Questa classe di base contiene le proprietà comuni al chiamante WFO
    /// </summary>
    public class RequestWFOBase
    {
        public string applicativo { get; set; }
        public string utente { get; set; }
        public string azienda { get; set; }
    }

    /// <summary>
    /// Inherits applicativo, utente and azienda from RequestWFOBase, so one notify request carries
    /// both the caller identity and the entity change.
    /// </summary>
    class RequestWFONotify : RequestWFOBase
    {
        // codice che identifica la sottoscrizione del client
        public int idSottoscrizione { get; set; }
        // id dell'entità
        public string tipoEntita { get; set; }
        // Valore XML dell'entità da analizzare
        public string xmlEntita { get; set; }

        // Evento da gestire ad esempio - INSERT UPDATE DELETE
        public string evento { get; set; }

        /// <summary>
        /// Nullable, so a request that leaves out these ids keeps them null rather than zero.
        /// </summary>
        public int? aziendaId { get; set; }
        public int? utenteId { get; set; }
    }
    #endregion

    #region CLASSI DI SUPPORTO PER TOKEN
    /// <summary>
    /// Holds both the success members (token, login_id) and the fault members in one type, so
    /// either kind of reply can be read into it; members absent from a reply stay null.
    /// </summary>
    class ResponseAuthLogin
    {
        public string token { get; set; }
        public string login_id { get; set; }
        public string faultcode { get; set; }
        public string faultstring { get; set; }
    }
    #endregion

    #region CLASSI TABELLE SQL
    /// <summary>
    /// Row describing a called service: its URL, the credentials for it, and the WFO service URL
    /// and id it links to.
    /// </summary>
    class FW90Servizio
    {
        public int FW90_IDSERVIZIO;
        public Byte? FW90_FLGATTIVO;
        public string FW90_URL;
        public string FW90_USERAUTH;
        public string FW90_PWDAUTH;
        public int? FW90_IDPROCEDURATP;
        public string FW90_URLSERVIZIOWFO;
        public int? FW90_IDWFO;
    }

    /// <summary>
    /// Flattened row from one joined query. The FW8H_ members repeat those of FW8HMonRegistraz, so
    /// a single read gives a log entry together with its registration and the joined user, group
    /// and company columns.
    /// </summary>
    class FW8IMonLogAtt
    {
        public int FW8I_ID;
        public int FW8I_ATTREG_FW8H;
        public string FW8I_PARAMS;
        public string FW8I_GRUPPO_FW06;
        public string FW8I_UTENTE_FW07;
        public DateTime FW8I_DATAINS;
        public Byte FW8I_FLGELABORATA;
        public DateTime? FW8I_DATAELAB;
        public Byte FW8I_FLGERRELAB;
        public Byte FW8I_FLGELABRIEP;
        public DateTime? FW8I_DATAELABRIEP;
        public Byte FW8I_FLGERRRIEP;
        public Byte? FW8I_INDVALIDA;
        public Byte? FW8I_INDAPP;
        public string FW8I_VERSIONE;
        public string FW8I_NOMEPC;
        public string FW8I_IP;
        public Byte? FW8I_ISADMIN;
        public string FW8I_WINUSER;
        public string FW8I_WINDOMAIN;
        public int? FW8I_ID_FW07;
        // JOIN TABLE 1
        public string FW06_CODICE;
        public string FW07_USERNAME;
        public int? FW07_IDPOLYEDRO;
        // JOIN TABLE 2
        public string FW8E_DESCR;
        public int FW8H_ID;
        public decimal? FW8H_DITTA_CG18 ;
        public  Int16 FW8H_IDATTMON_FW8E;
        public Byte FW8H_FLGMSGUSR;
        public Byte FW8H_FLGLOGISACTIVE;
        public string FW8H_OGGETTOPRS;
        public string FW8H_MSGCAPPELLO;
        public string FW8H_MSGPERS;
        public DateTime FW8H_DATA;
        public Byte FW8H_FLGENABLED;
        public string FW8H_CONDIZIONE;
        public string FW8H_DESCRIZIONE;
        public Byte FW8H_FLGPRIVACY;
        public int? FW8H_ID_FW07;
        public int? FW8H_ID_FW06;
        public string FW8W_NOMEWFO;
        public string FW8W_ENTITA;
        // JOIN TABLE 3
        public int? CG18_IDPOLYEDRO;

    }

    class FW8HMonRegistraz
    {
        public int FW8H_ID;
        public decimal? FW8H_DITTA_CG18 ;
        public  Int16 FW8H_IDATTMON_FW8E;
        public Byte FW8H_FLGMSGUSR;
        public Byte FW8H_FLGLOGISACTIVE;
        public string FW8H_OGGETTOPRS;
        public string FW8H_MSGCAPPELLO;
        public string FW8H_MSGPERS;
        public DateTime FW8H_DATA;
        public Byte FW8H_FLGENABLED;
        public string FW8H_CONDIZIONE;
        public string FW8H_DESCRIZIONE;
        public Byte FW8H_FLGPRIVACY;
        public int? FW8H_ID_FW07;
        public int? FW8H_ID_FW06;
    }
    /// <summary>
    /// Condition row. The operator, comparison type and and/or connector are stored as byte codes,
    /// and the comparison is given either as a value (FW8T_VALCONFR) or as another argument
    /// (FW8T_ARGCONFR).
    /// </summary>
    class FW8TMonRegCond
    {
        public string FW8T_ARGOMENTO;
        public byte FW8J_DATATYPE;
        public byte FW8T_INDOPERATORE;
        public byte FW8T_INDTIPOCONFR;
        public string FW8T_VALCONFR;
        public string FW8T_ARGCONFR;
        public byte FW8T_INDANDOR;
    }

    /// <summary>
    /// Argument description with its SQL command, a sort order and a property name with default.
    /// </summary>
    class FW8JMonArgDescr
    {
        public string FW8J_ARG_FW8M;
        public string FW8J_COMANDOSQL;
        public Int16 FW8J_ORDER;
        public string FW8Z_PROPERTYNAME;
        public string FW8Z_DEFAULT;
    }
    #endregion
}
