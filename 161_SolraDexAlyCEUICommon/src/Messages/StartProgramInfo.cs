using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    /// <summary>
    /// Request sent to the host to start a menu entry or a work process, together with its
    /// parameters.
    /// </summary>
    [DataContract]
    public class StartProgramInfo
    {
        private string _correlationId;

        /// <summary>
        /// Defaults to a menu entry; the public constructors then set the command code and the
        /// modality.
        /// </summary>
        internal StartProgramInfo()
        {
            Param = new Dictionary<string, string>();
            IsVoceTs = true;
        }

        public StartProgramInfo(string cmdCode, bool isModal = true) : this()
        {
            CmdCode = cmdCode;
            IsModal = isModal;
        }

        public StartProgramInfo(string cmdCode, bool isModal, bool isVoceTs)
            : this(cmdCode, isModal)
        {
            IsVoceTs = isVoceTs;
        }

        public StartProgramInfo(string cmdCode, bool isModal, bool isVoceTs, bool isServiceRequest)
            : this(cmdCode, isModal)
        {
            // A service request is never treated as a menu entry, whatever isVoceTs says.
            IsVoceTs = !isServiceRequest & isVoceTs;
            IsServiceRequest = isServiceRequest;
        }

        /// <summary>
        /// Identifica la voce di menù/processo di lavoro da avviare
        /// </summary>
        [DataMember]
        internal string CmdCode { get; set; }

        /// <summary>
        /// Indica se la finestra associata al comando è una finestra modale (true) ovvero a se stante (false)
        /// </summary>
        [DataMember]
        internal bool IsModal { get; set; }

        /// <summary>
        /// Indica se il cmd code rappresenta una voce di menu (true), oppure un processo di lavoro/applicativo (false)
        /// </summary>
        [DataMember]
        internal bool IsVoceTs { get; set; }


        [DataMember]
        internal bool IsServiceRequest { get; set; }

        /// <summary>
        /// Dizionario di chiave valore dei parametri da interpretare in fase di creazione dei form di destinazione
        /// </summary>
        [DataMember]
        internal IDictionary<string, string> Param { get; set; }

        /// <summary>
        /// Identificativo univoco dell'operazione di avvio programma
        /// Impostato internamente da riferimenti a questa proprietà.
        /// </summary>
        [DataMember]
        public string CorrelationId
        {
            // When no explicit id has been set, including an empty string, CallerId is used
            // instead.
            get { return string.IsNullOrEmpty(_correlationId) ? CallerId : _correlationId; }
            set { _correlationId = value; }
        }

        /// <summary>
        /// Identificativo del chiamante
        /// </summary>
        [DataMember]
        internal string CallerId { get; set; }

        /// <summary>
        /// Aggiunge una coppia (Chiave, Valore) ai parametri di avvio del comando
        /// </summary>
        /// <param name="key">Chiave del parametro da aggiungere</param>
        /// <param name="val">Valore del parametro da aggiungere</param>
        public void AddParam(string key, string val)
        {
            if (string.IsNullOrEmpty(key)) throw new ArgumentNullException("key");
            // A repeated key replaces the previous value instead of throwing.
            if (Param.ContainsKey(key)) Param.Remove(key);
            // Only the parameter named exactly "json" (case-sensitive) is HTML-encoded before it
            // is stored.
            if (string.Equals(key, "json"))
            {
                val = Utils.HtmlEncode(val);
            }
            Param.Add(key, val);
        }

        /// <summary>
        /// Ritorna una rappresentazione Json dell'intero programma in oggetto
        /// </summary>
        /// <returns>Rappresentazione Json dell'oggetto</returns>
        public string ToJSON()
        {
            return JsonConvert.SerializeObject(this);
        }

        #region Dental

        [Obsolete("da revisionare")]
        public static StartProgramInfo Create(LookupInfoDTO dto, Guid correlationId)
        {
            if (dto == null) throw new ArgumentNullException("dto");

            // Guid.Empty is rejected so that every operation gets its own identifier.
            if (Guid.Empty.Equals(correlationId))
                throw new ArgumentException("correlationId null", "correlationId");

            var result = new StartProgramInfo(dto.IdVoceTS);

            var json = Utils.ToJSON(dto, true);
            result.AddParam("json", json);
            result.CorrelationId = correlationId.ToString();

            return result;
        }

        #endregion
    }
}
