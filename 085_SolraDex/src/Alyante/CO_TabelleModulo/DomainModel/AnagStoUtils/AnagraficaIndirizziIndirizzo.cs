using System.Xml.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo.DomainModel.AnagStoUtils
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class AnagraficaIndirizziIndirizzo
    {

        private string cG1J_IDField;

        private string cG1J_CODICE_CG16Field;

        private string cG1J_ID_TEAMPORTALField;

        private string cG1J_CODLINGUA_MG52Field;

        private string cG1J_CAPField;

        private string cG1J_COMANA_CG01Field;

        private string cG1J_PVField;

        private string cG1J_FRAZIONEField;

        private string cG1J_VIAField;

        private string cG1J_INDIRIZZOEXField;

        private string cG1J_INDIRIZZOCOMPField;

        private string cG1J_INDIRIZZOCOMP2Field;

        private string cG1J_NUMCIVField;

        private string cG1J_TIPOLOGIAField;

        private string cG1J_PRESSOField;

        private string cG1J_EDIFICIOField;

        private string cG1J_STATO_CG07Field;

        private string cG1J_STATOFEDField;

        private string cG1J_TELEFONOField;

        private string cG1J_FAXField;

        private string cG1J_CELLNUMField;

        private string cG1J_INDWEBField;

        private string cG1J_EMAILField;

        private string cG1J_EMAIL_PECField;

        private string cG1J_RAGSOCField;

        private string cG1J_RAGSOCEXField;

        private string cG1J_RIFINDIRIZZOField;

        private string cG1J_LATITUDINEField;

        private string cG1J_LONGITUDINEField;

        private string cG1J_PRECISIONEField;

        private string cG1J_RISREGIONEField;

        private string cG1J_RISSTATOField;

        private string cG1J_RISZIPField;

        private string cG1J_RISWARNINGField;

        private string cG1J_DATACREField;

        private string cG1J_DATAMODField;

        private string cG1J_CITTAField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_ID
        {
            get
            {
                return this.cG1J_IDField;
            }
            set
            {
                this.cG1J_IDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_CODICE_CG16
        {
            get
            {
                return this.cG1J_CODICE_CG16Field;
            }
            set
            {
                this.cG1J_CODICE_CG16Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_ID_TEAMPORTAL
        {
            get
            {
                return this.cG1J_ID_TEAMPORTALField;
            }
            set
            {
                this.cG1J_ID_TEAMPORTALField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_CODLINGUA_MG52
        {
            get
            {
                return this.cG1J_CODLINGUA_MG52Field;
            }
            set
            {
                this.cG1J_CODLINGUA_MG52Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_CAP
        {
            get
            {
                return this.cG1J_CAPField;
            }
            set
            {
                this.cG1J_CAPField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_COMANA_CG01
        {
            get
            {
                return this.cG1J_COMANA_CG01Field;
            }
            set
            {
                this.cG1J_COMANA_CG01Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_PV
        {
            get
            {
                return this.cG1J_PVField;
            }
            set
            {
                this.cG1J_PVField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_FRAZIONE
        {
            get
            {
                return this.cG1J_FRAZIONEField;
            }
            set
            {
                this.cG1J_FRAZIONEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_VIA
        {
            get
            {
                return this.cG1J_VIAField;
            }
            set
            {
                this.cG1J_VIAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_INDIRIZZOEX
        {
            get
            {
                return this.cG1J_INDIRIZZOEXField;
            }
            set
            {
                this.cG1J_INDIRIZZOEXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_INDIRIZZOCOMP
        {
            get
            {
                return this.cG1J_INDIRIZZOCOMPField;
            }
            set
            {
                this.cG1J_INDIRIZZOCOMPField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_INDIRIZZOCOMP2
        {
            get
            {
                return this.cG1J_INDIRIZZOCOMP2Field;
            }
            set
            {
                this.cG1J_INDIRIZZOCOMP2Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_NUMCIV
        {
            get
            {
                return this.cG1J_NUMCIVField;
            }
            set
            {
                this.cG1J_NUMCIVField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_TIPOLOGIA
        {
            get
            {
                return this.cG1J_TIPOLOGIAField;
            }
            set
            {
                this.cG1J_TIPOLOGIAField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_PRESSO
        {
            get
            {
                return this.cG1J_PRESSOField;
            }
            set
            {
                this.cG1J_PRESSOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_EDIFICIO
        {
            get
            {
                return this.cG1J_EDIFICIOField;
            }
            set
            {
                this.cG1J_EDIFICIOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_STATO_CG07
        {
            get
            {
                return this.cG1J_STATO_CG07Field;
            }
            set
            {
                this.cG1J_STATO_CG07Field = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_STATOFED
        {
            get
            {
                return this.cG1J_STATOFEDField;
            }
            set
            {
                this.cG1J_STATOFEDField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_TELEFONO
        {
            get
            {
                return this.cG1J_TELEFONOField;
            }
            set
            {
                this.cG1J_TELEFONOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_FAX
        {
            get
            {
                return this.cG1J_FAXField;
            }
            set
            {
                this.cG1J_FAXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_CELLNUM
        {
            get
            {
                return this.cG1J_CELLNUMField;
            }
            set
            {
                this.cG1J_CELLNUMField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_INDWEB
        {
            get
            {
                return this.cG1J_INDWEBField;
            }
            set
            {
                this.cG1J_INDWEBField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_EMAIL
        {
            get
            {
                return this.cG1J_EMAILField;
            }
            set
            {
                this.cG1J_EMAILField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_EMAIL_PEC
        {
            get
            {
                return this.cG1J_EMAIL_PECField;
            }
            set
            {
                this.cG1J_EMAIL_PECField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RAGSOC
        {
            get
            {
                return this.cG1J_RAGSOCField;
            }
            set
            {
                this.cG1J_RAGSOCField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RAGSOCEX
        {
            get
            {
                return this.cG1J_RAGSOCEXField;
            }
            set
            {
                this.cG1J_RAGSOCEXField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RIFINDIRIZZO
        {
            get
            {
                return this.cG1J_RIFINDIRIZZOField;
            }
            set
            {
                this.cG1J_RIFINDIRIZZOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_LATITUDINE
        {
            get
            {
                return this.cG1J_LATITUDINEField;
            }
            set
            {
                this.cG1J_LATITUDINEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_LONGITUDINE
        {
            get
            {
                return this.cG1J_LONGITUDINEField;
            }
            set
            {
                this.cG1J_LONGITUDINEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_PRECISIONE
        {
            get
            {
                return this.cG1J_PRECISIONEField;
            }
            set
            {
                this.cG1J_PRECISIONEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RISREGIONE
        {
            get
            {
                return this.cG1J_RISREGIONEField;
            }
            set
            {
                this.cG1J_RISREGIONEField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RISSTATO
        {
            get
            {
                return this.cG1J_RISSTATOField;
            }
            set
            {
                this.cG1J_RISSTATOField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RISZIP
        {
            get
            {
                return this.cG1J_RISZIPField;
            }
            set
            {
                this.cG1J_RISZIPField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_RISWARNING
        {
            get
            {
                return this.cG1J_RISWARNINGField;
            }
            set
            {
                this.cG1J_RISWARNINGField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_DATACRE
        {
            get
            {
                return this.cG1J_DATACREField;
            }
            set
            {
                this.cG1J_DATACREField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_DATAMOD
        {
            get
            {
                return this.cG1J_DATAMODField;
            }
            set
            {
                this.cG1J_DATAMODField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CG1J_CITTA
        {
            get
            {
                return this.cG1J_CITTAField;
            }
            set
            {
                this.cG1J_CITTAField = value;
            }
        }
    }
}
