using System.Xml.Serialization;

#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo.DomainModel.AnagStoUtils
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public class Anagrafica {
        
        private string cG16_CODICEField;
        
        private string cG16_RAGSOANAGField;

        private string cG16_INDIRIZZOField;
        
        private string cG16_RAGSOANAGEXField;
        
        private string cG16_ALIASField;

        private string cG16_COMANA_CG01Field;

        private string cG16_CAPField;
        
        private string cG16_CODICEIDENTField;
        
        private string cG16_CITTAField;
        
        private string cG16_PROVField;
        
        private string cG16_CODICE_CG07Field;

        private string cG16_PARTIVAField;
        
        private string cG16_FLGPRSFISField;
        
        private string cG16_RAGSOFISCField;
        
        private string cG16_INDFISCALEField;
        
        private string cG16_COMFIS_CG01Field;
        
        private string cG16_CAPFISCField;

        private string cG16_CITTAFISCField;
        
        private string cG16_RAGSOFISCEXField;
        
        private string cG16_PROVFISCField;

        private string cG16_COGNOMEField;
        
        private string cG16_NOMEField;
        
        private string cG16_CODFISCALEField;
        
        private string cG16_SESSOField;

        private string cG16_DATANASCITAField;

        private string cG16_COMNASCITAField;

        private string cG16_PROVNASCITAField;

        private string cG16_FLGOMONIMOField;

        private string cG16_INDSOGGRITField;

        private string cG16_CODICE_CG15Field;

        private string cG16_TEL1NUMField;

        private string cG16_TEL2NUMField;
        
        private string cG16_FAXNUMField;

        private string cG16_CELLNUMField;

        private string cG16_FLGANAGVALField;

        private string cG16_CODRICHIAMOField;

        private string cG16_DATAVALIDField;
       
        private string cG16_INDEMAILField;

        private string cG16_INDWEBField;
        
        private string cG16_RAGSOCORField;
        private string cG16_RAGSOCOREXField;
        
        private string cG16_INDIRCORField;
        private string cG16_CAPCORField;
        private string cG16_CITTACORField;
        private string cG16_PROVCORField;

        private string cG16_IDMEDIA_CG99Field;

        private string cG16_CODICE_CGC0Field;

        private string cG16_CODICECOR_CG07Field;

        private string cG16_INDIRIZZOEXField;

        private string cG16_INDFISCALEEXField;

        private string cG16_INDIRCOREXField;

        private string cG16_INDAGGCFField;

        private string cG16_LASTCHANGEField;

        private string cG16_DTINIZIOPECField;

        private string cG16_DTFINEPECField;

        private string cG16_FLGNOBLACKLISTField;

        private string cG16_STATOFEDField;

        private string cG16_STATOFEDFISCField;

        private string cG16_INDELENCHIMOV3000Field;

        private string cG16_AUID_AU04Field;

        private string cG16_RAPAZEST_CG16Field;

        private string cG16_STATOFISC_CG07Field;

        private string cG16_EMAIL_PECField;

        private string cG16_GUIDField;

        private string cG16_PARTIVA_ESTField;

        private string cG16_DATACERVEDField;

        private string cG16_FLGFATTPAField;

        private string cG16_INDGESTLOTTOFEField;

        private string cG16_COMNASCITA_CG01Field;

        private string cG16_STATONASCITA_CG07Field;

        private AnagraficaIndirizziIndirizzo[] indirizziField;

        private AnagraficaTipoIndirizzi[] tipoIndirizziField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICE {
            get {
                return this.cG16_CODICEField;
            }
            set {
                this.cG16_CODICEField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOANAG {
            get {
                return this.cG16_RAGSOANAGField;
            }
            set {
                this.cG16_RAGSOANAGField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDIRIZZO {
            get {
                return this.cG16_INDIRIZZOField;
            }
            set {
                this.cG16_INDIRIZZOField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOANAGEX {
            get {
                return this.cG16_RAGSOANAGEXField;
            }
            set {
                this.cG16_RAGSOANAGEXField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_ALIAS {
            get {
                return this.cG16_ALIASField;
            }
            set {
                this.cG16_ALIASField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_COMANA_CG01 {
            get {
                return this.cG16_COMANA_CG01Field;
            }
            set {
                this.cG16_COMANA_CG01Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CAP {
            get {
                return this.cG16_CAPField;
            }
            set {
                this.cG16_CAPField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICEIDENT {
            get {
                return this.cG16_CODICEIDENTField;
            }
            set {
                this.cG16_CODICEIDENTField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CITTA {
            get {
                return this.cG16_CITTAField;
            }
            set {
                this.cG16_CITTAField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PROV {
            get {
                return this.cG16_PROVField;
            }
            set {
                this.cG16_PROVField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICE_CG07 {
            get {
                return this.cG16_CODICE_CG07Field;
            }
            set {
                this.cG16_CODICE_CG07Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PARTIVA {
            get {
                return this.cG16_PARTIVAField;
            }
            set {
                this.cG16_PARTIVAField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FLGPRSFIS {
            get {
                return this.cG16_FLGPRSFISField;
            }
            set {
                this.cG16_FLGPRSFISField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOFISC {
            get {
                return this.cG16_RAGSOFISCField;
            }
            set {
                this.cG16_RAGSOFISCField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDFISCALE {
            get {
                return this.cG16_INDFISCALEField;
            }
            set {
                this.cG16_INDFISCALEField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_COMFIS_CG01 {
            get {
                return this.cG16_COMFIS_CG01Field;
            }
            set {
                this.cG16_COMFIS_CG01Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CAPFISC {
            get {
                return this.cG16_CAPFISCField;
            }
            set {
                this.cG16_CAPFISCField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CITTAFISC {
            get {
                return this.cG16_CITTAFISCField;
            }
            set {
                this.cG16_CITTAFISCField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOFISCEX {
            get {
                return this.cG16_RAGSOFISCEXField;
            }
            set {
                this.cG16_RAGSOFISCEXField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PROVFISC {
            get {
                return this.cG16_PROVFISCField;
            }
            set {
                this.cG16_PROVFISCField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_COGNOME {
            get {
                return this.cG16_COGNOMEField;
            }
            set {
                this.cG16_COGNOMEField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_NOME {
            get {
                return this.cG16_NOMEField;
            }
            set {
                this.cG16_NOMEField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODFISCALE {
            get {
                return this.cG16_CODFISCALEField;
            }
            set {
                this.cG16_CODFISCALEField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_SESSO {
            get {
                return this.cG16_SESSOField;
            }
            set {
                this.cG16_SESSOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_DATANASCITA {
            get {
                return this.cG16_DATANASCITAField;
            }
            set {
                this.cG16_DATANASCITAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_COMNASCITA {
            get {
                return this.cG16_COMNASCITAField;
            }
            set {
                this.cG16_COMNASCITAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PROVNASCITA {
            get {
                return this.cG16_PROVNASCITAField;
            }
            set {
                this.cG16_PROVNASCITAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FLGOMONIMO {
            get {
                return this.cG16_FLGOMONIMOField;
            }
            set {
                this.cG16_FLGOMONIMOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDSOGGRIT {
            get {
                return this.cG16_INDSOGGRITField;
            }
            set {
                this.cG16_INDSOGGRITField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICE_CG15 {
            get {
                return this.cG16_CODICE_CG15Field;
            }
            set {
                this.cG16_CODICE_CG15Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_TEL1NUM {
            get {
                return this.cG16_TEL1NUMField;
            }
            set {
                this.cG16_TEL1NUMField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_TEL2NUM {
            get {
                return this.cG16_TEL2NUMField;
            }
            set {
                this.cG16_TEL2NUMField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FAXNUM {
            get {
                return this.cG16_FAXNUMField;
            }
            set {
                this.cG16_FAXNUMField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CELLNUM {
            get {
                return this.cG16_CELLNUMField;
            }
            set {
                this.cG16_CELLNUMField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FLGANAGVAL {
            get {
                return this.cG16_FLGANAGVALField;
            }
            set {
                this.cG16_FLGANAGVALField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODRICHIAMO {
            get {
                return this.cG16_CODRICHIAMOField;
            }
            set {
                this.cG16_CODRICHIAMOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_DATAVALID {
            get {
                return this.cG16_DATAVALIDField;
            }
            set {
                this.cG16_DATAVALIDField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDEMAIL {
            get {
                return this.cG16_INDEMAILField;
            }
            set {
                this.cG16_INDEMAILField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDWEB {
            get {
                return this.cG16_INDWEBField;
            }
            set {
                this.cG16_INDWEBField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOCOR {
            get {
                return this.cG16_RAGSOCORField;
            }
            set {
                this.cG16_RAGSOCORField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAGSOCOREX {
            get {
                return this.cG16_RAGSOCOREXField;
            }
            set {
                this.cG16_RAGSOCOREXField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDIRCOR {
            get {
                return this.cG16_INDIRCORField;
            }
            set {
                this.cG16_INDIRCORField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CAPCOR {
            get {
                return this.cG16_CAPCORField;
            }
            set {
                this.cG16_CAPCORField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CITTACOR {
            get {
                return this.cG16_CITTACORField;
            }
            set {
                this.cG16_CITTACORField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PROVCOR {
            get {
                return this.cG16_PROVCORField;
            }
            set {
                this.cG16_PROVCORField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_IDMEDIA_CG99 {
            get {
                return this.cG16_IDMEDIA_CG99Field;
            }
            set {
                this.cG16_IDMEDIA_CG99Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICE_CGC0 {
            get {
                return this.cG16_CODICE_CGC0Field;
            }
            set {
                this.cG16_CODICE_CGC0Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_CODICECOR_CG07 {
            get {
                return this.cG16_CODICECOR_CG07Field;
            }
            set {
                this.cG16_CODICECOR_CG07Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDIRIZZOEX {
            get {
                return this.cG16_INDIRIZZOEXField;
            }
            set {
                this.cG16_INDIRIZZOEXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDFISCALEEX {
            get {
                return this.cG16_INDFISCALEEXField;
            }
            set {
                this.cG16_INDFISCALEEXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDIRCOREX {
            get {
                return this.cG16_INDIRCOREXField;
            }
            set {
                this.cG16_INDIRCOREXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDAGGCF {
            get {
                return this.cG16_INDAGGCFField;
            }
            set {
                this.cG16_INDAGGCFField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_LASTCHANGE {
            get {
                return this.cG16_LASTCHANGEField;
            }
            set {
                this.cG16_LASTCHANGEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_DTINIZIOPEC {
            get {
                return this.cG16_DTINIZIOPECField;
            }
            set {
                this.cG16_DTINIZIOPECField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_DTFINEPEC {
            get {
                return this.cG16_DTFINEPECField;
            }
            set {
                this.cG16_DTFINEPECField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FLGNOBLACKLIST {
            get {
                return this.cG16_FLGNOBLACKLISTField;
            }
            set {
                this.cG16_FLGNOBLACKLISTField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_STATOFED {
            get {
                return this.cG16_STATOFEDField;
            }
            set {
                this.cG16_STATOFEDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_STATOFEDFISC {
            get {
                return this.cG16_STATOFEDFISCField;
            }
            set {
                this.cG16_STATOFEDFISCField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDELENCHIMOV3000 {
            get {
                return this.cG16_INDELENCHIMOV3000Field;
            }
            set {
                this.cG16_INDELENCHIMOV3000Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_AUID_AU04 {
            get {
                return this.cG16_AUID_AU04Field;
            }
            set {
                this.cG16_AUID_AU04Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_RAPAZEST_CG16 {
            get {
                return this.cG16_RAPAZEST_CG16Field;
            }
            set {
                this.cG16_RAPAZEST_CG16Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_STATOFISC_CG07 {
            get {
                return this.cG16_STATOFISC_CG07Field;
            }
            set {
                this.cG16_STATOFISC_CG07Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_EMAIL_PEC {
            get {
                return this.cG16_EMAIL_PECField;
            }
            set {
                this.cG16_EMAIL_PECField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_GUID {
            get {
                return this.cG16_GUIDField;
            }
            set {
                this.cG16_GUIDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_PARTIVA_EST {
            get {
                return this.cG16_PARTIVA_ESTField;
            }
            set {
                this.cG16_PARTIVA_ESTField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_DATACERVED {
            get {
                return this.cG16_DATACERVEDField;
            }
            set {
                this.cG16_DATACERVEDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_FLGFATTPA {
            get {
                return this.cG16_FLGFATTPAField;
            }
            set {
                this.cG16_FLGFATTPAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_INDGESTLOTTOFE {
            get {
                return this.cG16_INDGESTLOTTOFEField;
            }
            set {
                this.cG16_INDGESTLOTTOFEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_COMNASCITA_CG01 {
            get {
                return this.cG16_COMNASCITA_CG01Field;
            }
            set {
                this.cG16_COMNASCITA_CG01Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG16_STATONASCITA_CG07 {
            get {
                return this.cG16_STATONASCITA_CG07Field;
            }
            set {
                this.cG16_STATONASCITA_CG07Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Indirizzo", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        public AnagraficaIndirizziIndirizzo[] Indirizzi {
            get {
                return this.indirizziField;
            }
            set {
                this.indirizziField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("TipoIndirizzi", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaTipoIndirizzi[] TipoIndirizzi {
            get {
                return this.tipoIndirizziField;
            }
            set {
                this.tipoIndirizziField = value;
            }
        }
    }
}

#pragma warning restore 1591
