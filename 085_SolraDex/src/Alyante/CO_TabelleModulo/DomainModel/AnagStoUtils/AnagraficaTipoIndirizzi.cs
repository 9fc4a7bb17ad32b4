using System.Xml.Serialization;

namespace SolraDex.Alyante.CO_TabelleModulo.DomainModel.AnagStoUtils
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.18020")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class AnagraficaTipoIndirizzi
    {

        private AnagraficaTipoIndirizziIndSedeAttivita[] indSedeAttivitaField;

        private AnagraficaTipoIndirizziIndResidenza[] indResidenzaField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("IndSedeAttivita", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaTipoIndirizziIndSedeAttivita[] IndSedeAttivita
        {
            get
            {
                return this.indSedeAttivitaField;
            }
            set
            {
                this.indSedeAttivitaField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("IndResidenza", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaTipoIndirizziIndResidenza[] IndResidenza
        {
            get
            {
                return this.indResidenzaField;
            }
            set
            {
                this.indResidenzaField = value;
            }
        }
    }
}
