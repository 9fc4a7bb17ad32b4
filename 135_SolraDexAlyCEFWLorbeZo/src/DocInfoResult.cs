using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.FW_LorbeZo.Responses;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    [DataContract(Namespace = "")]
    public class DocInfoResult
    {
        /// <summary>
        /// <para>Id della Busta Digitale</para>
        /// <example>5034</example>
        /// </summary>
        [DataMember]
        public string HubId { get; set; }

        /// <summary>
        /// <para>Stringa identificativa del trasmettitore</para>
        /// <example>55089352</example>
        /// </summary>
        [DataMember]
        public string TransmitterId { get; set; }

        /// <summary>
        /// <para>Nome del file di input</para>
        /// <example>file_0001.pdf</example>
        /// </summary>
        [DataMember]
        public string FileName { get; set; }
        /// <summary>
        /// <para>Nome del file firmato</para>
        /// <example>file_0001.pdf.p7m</example>
        /// </summary>
        [DataMember]
        public string SignedFileName { get; set; }
        /// <summary>
        /// <para>Nome Codice e Natura del documento</para>
        /// <example>fattura</example>
        /// </summary>
        [DataMember]
        public string DocumentType { get; set; }

        /// <summary>
        /// <para>Codice unico dello stato del documento</para>
        /// <example>SIGNED</example>
        /// </summary>
        [DataMember]
        public string DocumentStatus { get; set; }

        /// <summary>
        /// <para>Codice dello stato di invio al CCT.</para>
        /// <example>0x100</example>
        /// </summary>
        [DataMember]
        public string CctStatus { get; set; }

        /// <summary>
        /// <para>Identificativo della pratica all'interno del Cassetto Fiscale</para>
        /// <example>4998</example>
        /// </summary>
        [DataMember]
        public long CctId { get; set; }

        /// <summary>
        /// <para>Descrizione dell'eventuale errore</para>
        /// <example>Fattura già presente sul CCT</example>
        /// </summary>
        [DataMember]
        public string ErrorDescription { get; set; }

        /// <summary>
        /// Builds the flattened view from a service response. documentResponse and its
        /// documentStatus must not be null, because documentStatus.code is read without a guard.
        /// </summary>
        public DocInfoResult(DocumentResponse documentResponse)
        {
            HubId = documentResponse.hubId;
            TransmitterId = documentResponse.transmitterId;
            FileName = documentResponse.fileName;
            // The signed name is set only when the storage reference ends in ".p7m", whatever the
            // case. Otherwise SignedFileName stays null.
            if (!String.IsNullOrWhiteSpace(documentResponse.signedStorageRef) && documentResponse.signedStorageRef.ToLower().EndsWith(".p7m"))
                SignedFileName = FileName + documentResponse.signedStorageRef.Substring(documentResponse.signedStorageRef.ToLower().IndexOf(".p7m"));
            DocumentType = documentResponse.documentType;
            DocumentStatus = documentResponse.documentStatus.code;
            // extStatus may be missing, so CctStatus is null in that case.
            CctStatus = documentResponse.extStatus?.statusCode;
            // The response carries an int, which widens to long here with no loss.
            CctId = documentResponse.cctId;
            // Joins the current status code and the external status into one text, e.g. "ERROR.
            // 0x100. Fattura già presente sul CCT".
            string messages = "";
            if (documentResponse.currentStatus != null)
                messages += $"{ documentResponse.currentStatus.statusCode}. ";
            if (documentResponse.extStatus != null)
                messages += $"{ documentResponse.extStatus.statusCode}. {documentResponse.extStatus.errorDescription}";
            // ErrorDescription stays null when neither status is present.
            if (!String.IsNullOrWhiteSpace(messages))
                ErrorDescription = messages;
        }
    }
}
