/*
 * Defines the request body for the bus VerifyStatus call, serialized as ContractDataRequest. It
 * carries the application alias, install environment and license, an optional user, company tax
 * codes, registry codes and the contract name. The parameterless constructor creates every nested
 * object except CUser, so callers can set nested fields directly. CUser stays null until assigned
 * and is then left out of the XML.
 */
using System.ComponentModel;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{

    [XmlType("ContractDataRequest")]
    public class VerifyStatusBody : IMessageBody
    {
        public VerifyStatusBody()
        {
            this.Application = new VerifyStatusApplication();
            this.Company = new VerifyStatusCompany();
            this.TsRegistry = new VerifyStatusTsRegistry();
            this.Contract = new VerifyStatusContract();
        }
        /// <summary>
        /// Chains to this() first so that Application and its Environment and License exist before
        /// they are filled; the other parts keep their empty defaults.
        /// </summary>
        public VerifyStatusBody(string appAlias, VerifyStatusApplicationEnviron.enm_installType appEnvInstallationType, string appEnvIdentifier, string appLicCode, string appLicActivationKey) :
            this()
        {

            Application.Alias = appAlias;
            Application.Environment.Type = appEnvInstallationType;
            Application.Environment.Identifier = appEnvIdentifier;
            Application.License.Code = appLicCode;
            Application.License.ActivationKey = appLicActivationKey; 

        }
        #region [ XmlElement ]

        [XmlElement("Application")]
        public VerifyStatusApplication Application
        {
            get; set;
        }

        /// <summary>
        /// No constructor creates CUser; while it is null, XmlSerializer writes no CUser element.
        /// </summary>
        [XmlElement("CUser")]
        public VerifyStatusCUser CUser
        {
            get; set;
        }

        [XmlElement("Company")]
        public VerifyStatusCompany Company
        {
            get; set;
        }

        [XmlElement("TsRegistry")]
        public VerifyStatusTsRegistry TsRegistry
        {
            get; set;
        }

        [XmlElement("Contract")]
        public VerifyStatusContract Contract
        {
            get; set;
        }
        #endregion
    }

    /// <summary>
    /// Its constructor creates Environment and License, so they are non-null unless a caller
    /// assigns null.
    /// </summary>
    public class VerifyStatusApplication
    {
        public VerifyStatusApplication()
        {
            this.Environment = new VerifyStatusApplicationEnviron();
            this.License = new VerifyStatusApplicationLicense();
        }

        #region [ XmlElement ]
        [XmlElement]
        public string Alias
        {
            get; set;
        }

        [XmlElement]
        public VerifyStatusApplicationEnviron Environment
        {
            get; set;
        }

        [XmlElement]
        public VerifyStatusApplicationLicense License
        {
            get; set;
        }

        #endregion

    }

    public class VerifyStatusApplicationEnviron
    {
        #region [ XmlElement ]

        [XmlElement]
        public string Identifier
        {
            get; set;
        }
        /// <summary>
        /// XmlSerializer writes enum member names, e.g. OnPremises rather than 2, and incoming XML
        /// with an unknown name fails to deserialize.
        /// </summary>
        [XmlElement]
        public enm_installType Type
        {
            get; set;
        }
    
        #endregion

        #region " Public Enumerator "
        /// <summary>
        /// Members start at 1, so a fresh instance holds 0, which names none of them; SendMessages
        /// sets Type explicitly to OnPremises.
        /// </summary>
        public enum enm_installType
        {
            SaaS = 1,
            OnPremises = 2,
            Cloud = 3
        }

        #endregion

    } 

    /// <summary>
    /// SendMessages fills both fields from FW63_LICENZE, trimmed, and leaves them empty when that
    /// table has no rows.
    /// </summary>
    public class VerifyStatusApplicationLicense
    {
        #region [ XmlElement ]

        [XmlElement]
        public string Code
        {
            get; set;
        }
        [XmlElement]
        public string ActivationKey
        {
            get; set;
        }

        #endregion
    }

    /// <summary>
    /// SendMessages creates this only for a non-empty user code; SessionToken is copied as given
    /// and may still be null or empty.
    /// </summary>
    public class VerifyStatusCUser
    {
        #region [ XmlElement ]
        [XmlElement]
        public string Code
        {
            get; set;
        }
        [XmlElement]
        public string SessionToken
        {
            get; set;
        }
        #endregion 
    }

    /// <summary>
    /// SendMessages fills VatCode and ResellerVatCode with trimmed database values, and an empty
    /// table yields empty strings rather than null.
    /// </summary>
    public class VerifyStatusCompany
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

    /// <summary>
    /// SendMessages fills this only when the registry company code is non-empty; otherwise all
    /// three stay null and no elements are written for them.
    /// </summary>
    public class VerifyStatusTsRegistry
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
    /// <summary>
    /// dati del contratto da verificare
    /// </summary>
    public class VerifyStatusContract
    {
        #region [ XmlElement ]
        /// <summary>
        /// SendMessages always sets this to a fixed contract name.
        /// </summary>
        [XmlElement]
        public string Name
        {
            get; set;
        }
        #endregion
    }
}
