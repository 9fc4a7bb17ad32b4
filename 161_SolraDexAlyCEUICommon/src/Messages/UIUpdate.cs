using System.Runtime.Serialization;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    /// <summary>
    /// UI action that turns the program-loading overlay on or off for a control.
    /// </summary>
    [DataContract]
    public class VBROverlayAction : UIAction
    {
        public VBROverlayAction(string control)
            : base(control)
        {
        }

        [DataMember]
        public bool Overlay { get; set; }

        public override string ToString()
        {
            return string.Format("{0} Program loading overlay: {1}", base.ToString(), System.Convert.ToString(Overlay));
        }
    }

    /// <summary>
    /// Informazioni su avvio processo
    /// </summary>
    [DataContract]
    public class StartProcessInfo
    {
        /// <summary>
        /// Nome del processo
        /// </summary>
        [DataMember]
        public string ProcessName { get; set; }

        /// <summary>
        /// Chiamate al processo effettuate in maniera Modale
        /// </summary>
        [DataMember]
        public bool Modal { get; set; }

        /// <summary>
        /// Codice del processo
        /// </summary>
        [DataMember]
        public string AppCode { get; set; }

        /// <summary>
        /// Codice del processo
        /// </summary>
        [DataMember]
        public int IdVoceTS { get; set; }

        /// <summary>
        /// Parametri di avvio processo
        /// </summary>
        internal System.Collections.Generic.IDictionary<string, string> OptionalArgs { get; set; }

        /// <summary>
        /// Identificativo univoco dell'operazione come formato Guid
        /// </summary>
        internal string OperationId { get; set; }

        /// <summary>
        /// Not a DataMember, so it is not included when the object is serialized by contract; the
        /// same applies to OptionalArgs and OperationId.
        /// </summary>
        public bool NextLayout { get; set; }
    }
}
