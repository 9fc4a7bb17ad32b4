/*
 * Customer and licence data written as attributes of one element. The constructor stamps the
 * creation and update dates and puts "?" in two fields. Every other attribute stays null and is
 * left out.
 */
using System;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats {
    public class CustomerInfo {
        #region Constructor

        public CustomerInfo() {
            // Local date as eight digits, in year, month, day order. DataAggiornamento copies it,
            // so a new instance has both dates equal.
            DataCreazione = DateTime.Now.ToString("yyyyMMdd");
            DataAggiornamento = DataCreazione;
            PIvaRivenditore = "?";
            ChiaveAttivazione = "?";
        }

        #endregion

        #region Public Properies

        [XmlAttribute()]
        public string PIvaRivenditore { get; set; }
        [XmlAttribute()]
        public string PIvaCliente { get; set; }
        [XmlAttribute()]
        public string CodiceLicenza { get; set; }
        [XmlAttribute()]
        public string ChiaveAttivazione { get; set; }
        [XmlAttribute()]
        public string DataCreazione { get; set; }
        [XmlAttribute()]
        public string DataAggiornamento { get; set; }
        [XmlAttribute()]
        public string CodiceProdotto { get; set; }
        [XmlAttribute()]
        public string Matricola { get; set; }
        [XmlAttribute()]
        public string DataAccettazioneInformativa { get; set; }
        [XmlAttribute()]
        public string UtenteWindowsAccettazioneInformativa { get; set; }
        [XmlAttribute()]
        public string ComputerAccettazioneInformativa { get; set; }
        [XmlAttribute()]
        public string UtenteApplicativoAccettazioneInformativa { get; set; }

        #endregion
    }
}
