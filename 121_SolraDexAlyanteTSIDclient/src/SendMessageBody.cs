using System.ComponentModel;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
    [XmlType("SendMessageRequest")]
    public class SendMessageBody : IMessageBody
   {
      public SendMessageBody()
      {
         this.Priority = enm_MsgPriority_int.Medium;
         this.Type = new SendMessageType();
         this.Company = new SendMessageCompany();
         this.TsRegistry = new SendMessageTsRegistry();
      }


      #region [ XmlElement ]
      /// <summary>
      /// Tipo di messaggio che si intende mandare
      /// </summary>
      [XmlElement("Type")]
      public SendMessageType Type
      {
         get; set;
      }

      /// <summary>
      /// Priorita' di visualizzazione del messaggio
      /// 
      /// in caso di urgenza --> High 
      /// nessun tipo di urgenza --> Medium 
      /// </summary>
      [XmlElement("Priority")]
      public enm_MsgPriority_int Priority
      {
         get;set;
      }

      /// <summary>
      /// Dati delle aziende di riferimento necessari per il calcolo del destinatario
      /// </summary>
      [XmlElement("Company")]
      public SendMessageCompany Company
      {
         get; set;
      }

      /// <summary>
      /// Dati del TS Registry 
      /// </summary>
      [XmlElement("TsRegistry")]
      public SendMessageTsRegistry TsRegistry
      {
         get; set;
      }

      /// <summary>
      /// Descrizione che fa riferimento all'identificatvo interno dell'applicazione del messaggio 
      /// </summary>
      [XmlElement]
      public string Description
      {
         get; set;
      }

      /// <summary>
      /// Oggetto del messaggio
      /// </summary>
      [XmlElement]
      public string Subject
      {
         get; set;
      }

      /// <summary>
      /// Testo del messaggio
      /// </summary>
      [XmlElement]
      public string Message
      {
         get; set;
      }

      /// <summary>
      /// Lita di email a cui è rivolto il messaggio (separate da virgole o semi-colon)
      /// </summary>
      [XmlElement]
      public string RecipientList
      {
         get; set;
      }

      [XmlElement]
      public string UserEmail
      {
         get; set;
      }

      [XmlElement]
      public string UserCode
      {
         get; set;
      }

      #endregion

      #region " Public Enumerator "

      public enum enm_MsgPriority_int { High = 0, Medium = 1, Low = 2}

      #endregion
   }

   public class SendMessageType
   {
      
      #region [ XmlElement ]
      /// <summary>
      /// Id del tipo mesaggio definito da registry
      /// </summary>
      [XmlElement("Id")]
      public int IdInt32
      {
         get { return (int) this.Id; }
         set { this.Id = (enm_MsgType_int) value; }
      }
      [XmlIgnore]
      public enm_MsgType_int Id
      {
         get; set;
      }
      #endregion

      #region " Public Enumerator "

      public enum enm_MsgType_int 
            {Action_Marketing = 10, 
             Help_desk = 20, 
             Info_request = 30, 
             Incident = 40, 
             Usage_stats = 50}

      #endregion

   }

   public class SendMessageCompany
   {
      #region [ XmlElement ]
      /// <summary>
      /// Partita iva dell'azienda
      /// </summary>
      [XmlElement]
      public string VatCode
      {
         get; set;
      }

      /// <summary>
      /// Codice fiscale dell'azienda
      /// </summary>
      [XmlElement]
      public string FiscalCode
      {
         get; set;
      }

      /// <summary>
      /// Partita iva del rivenditore dell'azienda
      /// </summary>
      [XmlElement]
      public string ResellerVatCode
      {
         get; set;
      }
      #endregion

   }

   public class SendMessageTsRegistry
   {
      #region [ XmlElement ]
      /// <summary>
      /// Codice azienda presente nell'ambiente del TS Registry
      /// </summary>
      [XmlElement]
      public string CompanyCode
      {
         get; set;
      }

      /// <summary>
      /// Codice impianto che ha ricevuto il problema
      /// </summary>
      [XmlElement]
      public string InstallationCode
      {
         get; set;
      }

      [XmlElement]
      public string EnvironmentCode
      {
         get; set;
      }
      #endregion
   }

}
