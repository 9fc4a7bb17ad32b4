/*
 * Holds one record as a WCF data contract, for the DataContractSerializer to write and read, with
 * no logic beyond storing values. Every property is a plain pass-through to its own backing field,
 * so nothing is checked, converted or copied on the way in or out, and no property depends on
 * another. The scalar members sit beside nested DTO references and arrays from the CO, CG and MG
 * modules, so one serialized instance carries a whole graph. Because the class is partial and
 * derives from BaseDTO, the members inherited from BaseDTO are serialized too.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO {
    using System;
    using System.Runtime.Serialization;
    
    
    [DataContractAttribute(Namespace="")]
    public partial class ClienteFornitoreMGDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO {
        
        /// <summary>
        /// Guid is the only property whose setter is internal, so code in other assemblies can read
        /// it but not assign it. The DataContractSerializer can still fill non-public setters, so a
        /// received instance still gets its value on deserialization.
        /// </summary>
        [DataMemberAttribute()]
        public System.Guid Guid {
            get {
                return ((System.Guid)(this.GuidField));
            }
            internal set {
                this.GuidField = value;
            }
        }
        
        /// <summary>
        /// Each member has no explicit Name, so its element name on the wire is the property name
        /// itself; renaming any property here changes the serialized shape for every client. No
        /// IsRequired is given either, so a missing element is accepted and leaves the field at its
        /// default.
        /// </summary>
        [DataMemberAttribute()]
        public decimal CliFor {
            // The getter casts the backing field back to decimal and does nothing else, so reading
            // any property never fails or changes state.
            get {
                return ((decimal)(this.CliForField));
            }
            set {
                this.CliForField = value;
            }
        }
        
        [DataMemberAttribute()]
        public string Contratto {
            get {
                return ((string)(this.ContrattoField));
            }
            set {
                this.ContrattoField = value;
            }
        }
        
        /// <summary>
        /// Nullable members like this one can tell an absent or nil value apart from a real one,
        /// while the plain decimal and int members cannot: a missing CliFor deserializes to 0, the
        /// same as an explicit 0.
        /// </summary>
        [DataMemberAttribute()]
        public System.Nullable<System.DateTime> Datavaliva {
            get {
                return ((System.Nullable<System.DateTime>)(this.DatavalivaField));
            }
            set {
                this.DatavalivaField = value;
            }
        }
        
        [DataMemberAttribute()]
        public decimal DittaCg18 {
            get {
                return ((decimal)(this.DittaCg18Field));
            }
            set {
                this.DittaCg18Field = value;
            }
        }
        
        /// <summary>
        /// Flgart62 and IndElenchiMov3000 are typed int, unlike the decimal Flg members around
        /// them, so the two groups need different conversions when values are copied between them.
        /// </summary>
        [DataMemberAttribute()]
        public int Flgart62 {
            get {
                return ((int)(this.Flgart62Field));
            }
            set {
                this.Flgart62Field = value;
            }
        }
        
        /// <summary>
        /// FlgAttivo, FlgCointestati and FlgInterCompany are decimals, not bools, and nothing here
        /// limits them to 0 and 1, so any decimal value is stored and sent unchanged.
        /// </summary>
        [DataMemberAttribute()]
        public decimal FlgAttivo {
            get {
                return ((decimal)(this.FlgAttivoField));
            }
            set {
                this.FlgAttivoField = value;
            }
        }
        
        [DataMemberAttribute()]
        public decimal FlgCointestati {
            get {
                return ((decimal)(this.FlgCointestatiField));
            }
            set {
                this.FlgCointestatiField = value;
            }
        }
        
        [DataMemberAttribute()]
        public decimal FlgInterCompany {
            get {
                return ((decimal)(this.FlgInterCompanyField));
            }
            set {
                this.FlgInterCompanyField = value;
            }
        }
        
        [DataMemberAttribute()]
        public System.Nullable<decimal> GGScadFix {
            get {
                return ((System.Nullable<decimal>)(this.GGScadFixField));
            }
            set {
                this.GGScadFixField = value;
            }
        }
        
        [DataMemberAttribute()]
        public System.Nullable<decimal> GruppoCg10 {
            get {
                return ((System.Nullable<decimal>)(this.GruppoCg10Field));
            }
            set {
                this.GruppoCg10Field = value;
            }
        }
        
        /// <summary>
        /// IdCliFor is a nullable int while CliFor above is a non-nullable decimal; the two are
        /// separate fields and setting one does not update the other.
        /// </summary>
        [DataMemberAttribute()]
        public System.Nullable<int> IdCliFor {
            get {
                return ((System.Nullable<int>)(this.IdCliForField));
            }
            set {
                this.IdCliForField = value;
            }
        }
        
        [DataMemberAttribute()]
        public System.Nullable<decimal> IdmediaCg99 {
            get {
                return ((System.Nullable<decimal>)(this.IdmediaCg99Field));
            }
            set {
                this.IdmediaCg99Field = value;
            }
        }
        
        [DataMemberAttribute()]
        public int IndElenchiMov3000 {
            get {
                return ((int)(this.IndElenchiMov3000Field));
            }
            set {
                this.IndElenchiMov3000Field = value;
            }
        }
        
        /// <summary>
        /// Lastchange is a plain settable value; nothing in this class stamps it when another
        /// property changes.
        /// </summary>
        [DataMemberAttribute()]
        public System.Nullable<System.DateTime> Lastchange {
            get {
                return ((System.Nullable<System.DateTime>)(this.LastchangeField));
            }
            set {
                this.LastchangeField = value;
            }
        }
        
        [DataMemberAttribute()]
        public System.Nullable<decimal> ProgrEf08 {
            get {
                return ((System.Nullable<decimal>)(this.ProgrEf08Field));
            }
            set {
                this.ProgrEf08Field = value;
            }
        }
        
        [DataMemberAttribute()]
        public decimal TipoCf {
            get {
                return ((decimal)(this.TipoCfField));
            }
            set {
                this.TipoCfField = value;
            }
        }
        
        [DataMemberAttribute()]
        public System.Nullable<decimal> TipocfCg40 {
            get {
                return ((System.Nullable<decimal>)(this.TipocfCg40Field));
            }
            set {
                this.TipocfCg40Field = value;
            }
        }
        
        /// <summary>
        /// Reference members such as this may be null, and the serializer writes a nil element for
        /// them; readers must check for null before walking into the nested DTO.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO Anagrafica {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO)(this.AnagraficaField));
            }
            set {
                this.AnagraficaField = value;
            }
        }
        
        /// <summary>
        /// Anagrafica and AnagraficaBlackList share the type AnagraficaGeneraleCODTO, so only the
        /// element name tells them apart on the wire. Assigning the same instance to both is
        /// allowed; without IsReference on the contract the serializer writes that instance twice.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO AnagraficaBlackList {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO)(this.AnagraficaBlackListField));
            }
            set {
                this.AnagraficaBlackListField = value;
            }
        }
        
        /// <summary>
        /// Array members keep whatever array is assigned, so a null array and an empty one are not
        /// the same here and are serialized differently.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForCIGCUPMGDTO[] CliForCIGCUPMG {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForCIGCUPMGDTO[])(this.CliForCIGCUPMGField));
            }
            set {
                this.CliForCIGCUPMGField = value;
            }
        }
        
        /// <summary>
        /// Changes made to the elements of the returned array affect the array this instance holds,
        /// since the getter returns the stored reference.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForContoCorrenteMGDTO[] CliForContoCorrenteMG {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForContoCorrenteMGDTO[])(this.CliForContoCorrenteMGField));
            }
            set {
                this.CliForContoCorrenteMGField = value;
            }
        }
        
        /// <summary>
        /// This nested DTO belongs to the MG module, like CliForDatiFattPAMG below, while the other
        /// single references point into the CO, CG and CO_Extendibility namespaces.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiAccompagnamentoMGDTO CliForDatiAccompagnamentoMG {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiAccompagnamentoMGDTO)(this.CliForDatiAccompagnamentoMGField));
            }
            set {
                this.CliForDatiAccompagnamentoMGField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiFattPAMGDTO CliForDatiFattPAMG {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiFattPAMGDTO)(this.CliForDatiFattPAMGField));
            }
            set {
                this.CliForDatiFattPAMGField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO CodIvaCO {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO)(this.CodIvaCOField));
            }
            set {
                this.CodIvaCOField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.CondizionePagamentoCODTO CondizionePagamentoCO {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.CondizionePagamentoCODTO)(this.CondizionePagamentoCOField));
            }
            set {
                this.CondizionePagamentoCOField = value;
            }
        }
        
        /// <summary>
        /// ContoMerce and ContoReso both hold a ContoPdcCGDTO, so, as with the two Anagrafica
        /// members, swapping them compiles without error and can only be caught by the element
        /// names.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO ContoMerce {
            get {
                return ((SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO)(this.ContoMerceField));
            }
            set {
                this.ContoMerceField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO ContoReso {
            get {
                return ((SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO)(this.ContoResoField));
            }
            set {
                this.ContoResoField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForClassificazioniMGDTO DatiClassificazione {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForClassificazioniMGDTO)(this.DatiClassificazioneField));
            }
            set {
                this.DatiClassificazioneField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.IndiceContabileCliForMGDTO IndiceContabile {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.IndiceContabileCliForMGDTO)(this.IndiceContabileField));
            }
            set {
                this.IndiceContabileField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaIntermedioCODTO Intermedio {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaIntermedioCODTO)(this.IntermedioField));
            }
            set {
                this.IntermedioField = value;
            }
        }
        
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.SedeCODTO SedeCO {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.SedeCODTO)(this.SedeCOField));
            }
            set {
                this.SedeCOField = value;
            }
        }
        
        /// <summary>
        /// StatoAttualeCO is the only member typed from the CO_Extendibility namespace, so that
        /// module's DTO contract must be known to both sides for this member to deserialize.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO StatoAttualeCO {
            get {
                return ((SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO)(this.StatoAttualeCOField));
            }
            set {
                this.StatoAttualeCOField = value;
            }
        }
        
        /// <summary>
        /// UfficioPAMG is the third array member, with the same null-versus-empty rule as
        /// CliForCIGCUPMG and CliForContoCorrenteMG.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.MG_TabelleModulo.DTO.UfficioPAMGDTO[] UfficioPAMG {
            get {
                return ((SolraDex.FenriVia.MG_TabelleModulo.DTO.UfficioPAMGDTO[])(this.UfficioPAMGField));
            }
            set {
                this.UfficioPAMGField = value;
            }
        }
        
        /// <summary>
        /// ValutaCO is a plain reference like the others; no currency value is derived from it
        /// inside this class.
        /// </summary>
        [DataMemberAttribute()]
        public SolraDex.FenriVia.CO_TabelleModulo.DTO.ValutaCODTO ValutaCO {
            get {
                return ((SolraDex.FenriVia.CO_TabelleModulo.DTO.ValutaCODTO)(this.ValutaCOField));
            }
            set {
                this.ValutaCOField = value;
            }
        }
    }
}
