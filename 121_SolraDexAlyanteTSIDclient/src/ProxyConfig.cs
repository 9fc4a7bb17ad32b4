using System.Xml.Serialization;
using static SolraDex.Alyante.TSIDclient.TSIDclient;

namespace SolraDex.Alyante.TSIDclient
{
   [XmlRoot(ElementName = "proxyconfig")]
   public class ProxyConfig
   {
      #region [ XmlElement ]

      /// <summary>
      /// Url di Connessione del Curl
      /// </summary>
      [XmlElement(ElementName = "url")]
      public string Url { get; set; }

      /// <summary>
      /// Porta di connessione del Curl
      /// </summary>
      [XmlElement(ElementName = "port")]
      public string Port { get; set; }

      /// <summary>
      /// Utente di connessione del Proxy
      /// </summary>
      [XmlElement(ElementName = "user")]
      public string User { get; set; }

      /// <summary>
      /// Password di connessione del proxy
      /// </summary>
      [XmlElement(ElementName = "pwd")]
      public string Pwd { get; set; }

      /// <summary>
      /// Tipo di proxy
      /// </summary>
      [XmlElement(ElementName = "type")]
      public curl_proxytype Type { get; set; }

      /// <summary>
      /// Tipo di autenticazione del proxy
      /// </summary>
      [XmlElement(ElementName = "auth")]
      public tsCurlAuth Auth { get; set; }
      #endregion
   }
}
