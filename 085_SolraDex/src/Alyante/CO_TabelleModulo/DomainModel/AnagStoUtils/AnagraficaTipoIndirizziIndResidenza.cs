using System.Xml.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo.DomainModel.AnagStoUtils
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class AnagraficaTipoIndirizziIndResidenza
    {

        private string cG1J_IDField;

        private string cG1J_CODLINGUA_MG52Field;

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
    }
}
