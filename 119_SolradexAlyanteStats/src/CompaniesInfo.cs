/*
 * Models the company section of the counters. CompaniesInfo is a list of CompanyInfo, and each
 * CompanyInfo is itself a list of CompanyCounter values for that company. Overriding Items with
 * XmlElement writes the entries as repeated Company and Counter elements directly under their
 * parent, with no wrapper. The five-argument CompanyInfo constructor turns a null or empty VAT
 * code, tax code or description into "?".
 */
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats {
    public class CompaniesInfo : SerializableList<CompanyInfo> {
        #region Constructor

        public CompaniesInfo() {
            Items = new List<CompanyInfo>();
            // StartId is XmlIgnore, so this 1 exists only in memory and never reaches the XML.
            StartId = 1;
        }

        #endregion

        #region Public Properies

        [XmlElement("Company")]
        public override List<CompanyInfo> Items {
            get;
            set;
        }

        [XmlIgnore()]
        public int StartId { get; set; }

        /// <summary>
        /// Neither the constructor nor anything here sets this from Items, so it is written as 0
        /// unless a caller assigns it.
        /// </summary>
        [XmlAttribute()]
        public int Count { get; set; }
        #endregion
    }

    [XmlType("Company")]
    public class CompanyInfo : SerializableList<CompanyCounter> {
        #region Constructor

        public CompanyInfo() {
            VatCode = "?";
            TaxCode = "?";
            Description = "?";

            Items = new List<CompanyCounter>();
        }

        /// <summary>
        /// Does not chain to this(), so it creates Items itself. Code is stored as given, possibly
        /// null, while the other three fall back to "?". Example: ("01", "", null, "Sede", null)
        /// gives VatCode "?", TaxCode "?", Description "Sede" and a null Custom, which is then
        /// omitted.
        /// </summary>
        public CompanyInfo(string code, string vatCode, string taxCode, string description, CustomExtension companyCustom) {
            Code = code;
            VatCode = !string.IsNullOrEmpty(vatCode) ? vatCode : "?";
            TaxCode = !string.IsNullOrEmpty(taxCode) ? taxCode : "?";
            Description = !string.IsNullOrEmpty(description) ? description : "?";

            Custom = companyCustom;

            Items = new List<CompanyCounter>();
        }


        #endregion

        #region Public Properies

        [XmlElement("Counter")]
        public override List<CompanyCounter> Items {
            get;
            set;
        }

        [XmlAttribute("Code")]
        public string Code { get; set; }

        [XmlAttribute("PartitaIva")]
        public string VatCode { get; set; }

        [XmlAttribute("CodiceFiscale")]
        public string TaxCode { get; set; }

        [XmlAttribute("Description")]
        public string Description { get; set; }

        public CustomExtension Custom { get; set; }

        #endregion
    }


    /// <summary>
    /// Struttura del singolo contatore. Contiene informazioni sullo specifico contatore.
    /// </summary>
    public class CompanyCounter {
        #region Constructor

        public CompanyCounter() {
        }
        /// <summary>
        /// Crea un contenitore informazioni sul singolo contatore
        /// </summary>
        /// <param name="counterId">Identificativo del contatore</param>
        /// <param name="counterCount">Stringa risultante dal conteggio del contatore</param>
        public CompanyCounter(int counterId, string counterCount) : this() {
            CounterId = counterId;
            CounterCount = counterCount;
        }

        #endregion

        #region Public Properies

        [XmlAttribute("Id")]
        public int CounterId { get; set; }
        [XmlAttribute("Count")]
        public string CounterCount { get; set; }
        public CustomExtension Custom { get; set; }

        #endregion
    }
}
