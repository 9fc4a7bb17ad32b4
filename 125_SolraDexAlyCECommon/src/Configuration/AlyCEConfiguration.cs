#pragma warning disable 1591

namespace SolraDex.AlyCE.Common.Configuration {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.solradex.com/AlyCE/Configuration")]
    [System.Xml.Serialization.XmlRootAttribute("AlyCE", Namespace="http://schemas.solradex.com/AlyCE/Configuration", IsNullable=false)]
    public class AlyCEConfiguration {
        
        private DataLayerConfiguration dataLayerField;
        
        public DataLayerConfiguration DataLayer {
            get {
                return this.dataLayerField;
            }
            set {
                this.dataLayerField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://schemas.solradex.com/AlyCE/Configuration")]
    public class DataLayerConfiguration {
        
        private System.Xml.XmlElement anyField;
        
        private string dalFactoryTypeField;

        [System.Xml.Serialization.XmlAnyElementAttribute()]
        public System.Xml.XmlElement Any {
            get {
                return this.anyField;
            }
            set {
                this.anyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string dalFactoryType {
            get {
                return this.dalFactoryTypeField;
            }
            set {
                this.dalFactoryTypeField = value;
            }
        }
    }
}

#pragma warning restore 1591
