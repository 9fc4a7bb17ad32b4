/*
 * Carries one agent record for the data-contract serializer. Each value sits in a private field
 * and is exposed through a property marked as a data member, so the serializer reads and writes
 * the properties, not the fields. The dates, several numeric codes, the string and the linked
 * records can be null, while Id, Perprov and Regimeprov always hold a value. Three properties
 * point back to this same type, so one agent can carry nested agents. Two more properties link to
 * an AnagraficaGeneraleCODTO and a ClienteFornitoreMGDTO.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO {
    using System.Runtime.Serialization;
    using System;
    
    
    /// <summary>
    /// An empty Namespace puts the elements in no XML namespace, and the contract name defaults to
    /// the class name. No member sets an Order, so the serializer writes the base class members
    /// first and then these in alphabetical order, whatever their order here. Renaming a property
    /// changes both its element name and its place.
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute(Namespace="")]
    public class AgenteMGDTO : global::SolraDex.AlyCE.Services.Common.DTO.BaseDTO {
        
        /// <summary>
        /// Stays Guid.Empty until something assigns it, because nothing here generates a value.
        /// </summary>
        private global::System.Guid GuidField;
        
        private global::System.Nullable<decimal> CodTabprovField;
        
        private global::System.Nullable<global::System.DateTime> DatacancField;
        
        private global::System.Nullable<global::System.DateTime> DatafinemanField;
        
        private global::System.Nullable<global::System.DateTime> DatainmanField;
        
        private global::System.Nullable<global::System.DateTime> DatainrappField;
        
        private global::System.Nullable<global::System.DateTime> DataiscrField;
        
        /// <summary>
        /// A plain int, so a record that is new or deserialized without an Id element reads as 0,
        /// not as missing.
        /// </summary>
        private int IdField;
        
        /// <summary>
        /// Null until assigned. When serialized, a null string goes out as a nil element, because
        /// EmitDefaultValue is left at its default of true.
        /// </summary>
        private string Mg17AgenteMGField;
        
        private global::System.Nullable<decimal> NumsociField;
        
        /// <summary>
        /// Perprov and Regimeprov cannot be null. If either element is absent in incoming data, the
        /// value stays 0, so 0 cannot tell an explicit zero from a missing value.
        /// </summary>
        private decimal PerprovField;
        
        private decimal RegimeprovField;
        
        /// <summary>
        /// The trailing underscore exists only in the field name. The element name comes from the
        /// Rigacolprov property that carries the DataMember attribute.
        /// </summary>
        private global::System.Nullable<decimal> Rigacolprov_Field;
        
        private global::System.Nullable<decimal> TiposocField;
        
        private global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO AgenteMGRiferimentoField;
        
        private global::SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO AnagraficaGeneraleCOField;
        
        private global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO CapoAreaField;
        
        private global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO CapoZonaMGField;
        
        private global::SolraDex.FenriVia.MG_TabelleModulo.DTO.ClienteFornitoreMGDTO FornitoreField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Guid Guid {
            get {
                return this.GuidField;
            }
            // The internal setter keeps code outside this assembly from assigning Guid. The
            // serializer can still fill it during deserialization, because the member is marked as
            // a data member.
            internal set {
                this.GuidField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> CodTabprov {
            get {
                return this.CodTabprovField;
            }
            set {
                this.CodTabprovField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> Datacanc {
            get {
                return this.DatacancField;
            }
            set {
                this.DatacancField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> Datafineman {
            get {
                return this.DatafinemanField;
            }
            set {
                this.DatafinemanField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> Datainman {
            get {
                return this.DatainmanField;
            }
            set {
                this.DatainmanField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> Datainrapp {
            get {
                return this.DatainrappField;
            }
            set {
                this.DatainrappField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> Dataiscr {
            get {
                return this.DataiscrField;
            }
            set {
                this.DataiscrField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                this.IdField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Mg17AgenteMG {
            get {
                return this.Mg17AgenteMGField;
            }
            set {
                this.Mg17AgenteMGField = value;
            }
        }
        
        /// <summary>
        /// Nullable members are written as nil elements when null, so a reader can tell "no value"
        /// apart from 0.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Numsoci {
            get {
                return this.NumsociField;
            }
            set {
                this.NumsociField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Perprov {
            get {
                return this.PerprovField;
            }
            set {
                this.PerprovField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public decimal Regimeprov {
            get {
                return this.RegimeprovField;
            }
            set {
                this.RegimeprovField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Rigacolprov {
            get {
                return this.Rigacolprov_Field;
            }
            set {
                this.Rigacolprov_Field = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<decimal> Tiposoc {
            get {
                return this.TiposocField;
            }
            set {
                this.TiposocField = value;
            }
        }
        
        /// <summary>
        /// This property holds a whole nested AgenteMGDTO, not an id. The contract does not set
        /// IsReference, so the serializer copies the nested agent by value. If a graph loops back,
        /// for example an agent that is its own CapoArea, serialization throws instead of writing a
        /// reference.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO AgenteMGRiferimento {
            get {
                return this.AgenteMGRiferimentoField;
            }
            set {
                this.AgenteMGRiferimentoField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO AnagraficaGeneraleCO {
            get {
                return this.AnagraficaGeneraleCOField;
            }
            set {
                this.AnagraficaGeneraleCOField = value;
            }
        }
        
        /// <summary>
        /// CapoArea and CapoZonaMG follow the same by-value rule. When two agents share one head,
        /// that head is written twice and read back as two separate objects.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO CapoArea {
            get {
                return this.CapoAreaField;
            }
            set {
                this.CapoAreaField = value;
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::SolraDex.FenriVia.MG_TabelleModulo.DTO.AgenteMGDTO CapoZonaMG {
            get {
                return this.CapoZonaMGField;
            }
            set {
                this.CapoZonaMGField = value;
            }
        }
        
        /// <summary>
        /// Holds a full ClienteFornitoreMGDTO, which is serialized inline inside this record. Null
        /// means no supplier is attached.
        /// </summary>
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::SolraDex.FenriVia.MG_TabelleModulo.DTO.ClienteFornitoreMGDTO Fornitore {
            get {
                return this.FornitoreField;
            }
            set {
                this.FornitoreField = value;
            }
        }
    }
}
