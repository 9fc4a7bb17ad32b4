/*
 * Maps one record of the PD18_ARTPROD table onto an entity with one property per column, raising
 * change notifications around each assignment and carrying length, digit and mandatory attributes
 * for validation. Its two key values, article code and company, depend on the parent: while a
 * Parent ArticoloMG is set, reads come live from the parent's "CodiceArticoloMG" and "Ditta"
 * values, and assigning Parent copies those values into the local fields. A nested key class
 * mirrors the same two values and, when it has an owner, reads and writes through that owner
 * instead of its own fields. Equality and hashing are built on those two values plus an optional
 * extension hook. Two static classes publish the column names and the property names as string
 * constants.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Data.Common;
using SolraDex.Alyante.MG_TabelleModulo.Resources;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Protocol;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo.Entities.Database;
using SolraDex.Alyante.CG_TabelleModulo.Entities.Database;
using SolraDex.Alyante.CO_Extendibility.Entities;
using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.MG_TabelleModulo {
	#region Entity
	
	/// <summary>
	/// IsReference=true makes DataContract serialization keep object identity, so an entity reached
	/// more than once in a graph is written once and restored as shared references.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ArticoloDatoProduzioneMG_Validations))]
	public class ArticoloDatoProduzioneMG : BaseEntity, IEntityWithTypedKey<ArticoloDatoProduzioneMG.ArticoloDatoProduzioneMGKey> {
		
		/// <summary>
		/// Backing field for the article-code key; its getter ignores this field while a Parent is
		/// set, so the field decides the value only for an entity without a parent.
		/// </summary>
		private string _codArtMg66;
		private string _codCiclo;
		private string _codProvPd21;
		private string _codRepPd07;
		/// <summary>
		/// Backing field for the company key, with the same rule as the article code: it is read
		/// only when no Parent is set.
		/// </summary>
		private decimal _dittaCg18;
		/// <summary>
		/// The Nullable&lt;decimal&gt; fields back the properties that carry no Mandatory
		/// attribute, while the plain decimal and byte fields back Mandatory ones, so a new
		/// instance starts at 0 in each of those rather than at null.
		/// </summary>
		private Nullable<decimal> _flagmrp;
		private byte _flgEsclpr;
		private byte _flgEsclsm;
		private decimal _flgFantasma;
		private decimal _flgLocaldiba;
		private decimal _flgPreview;
		private string _formulaPd24;
		private Nullable<decimal> _ggaccorp;
		private Nullable<decimal> _ggantmrp;
		private Nullable<decimal> _ggcollaudo;
		private Nullable<decimal> _ggritardo;
		private Nullable<decimal> _idmediaCg99;
		private decimal _indCostilav;
		private decimal _indDepimpsca;
		private decimal _indGesdisba;
		private decimal _indLocdisbaart;
		private decimal _indParmps;
		private decimal _indPolmrp;
		private byte _indQtarifassleg;
		private byte _indQtascarcomp;
		private byte _indRicetta;
		private byte _indScarico;
		private decimal _indTipoart;
		private byte _indTracleg;
		private decimal _indTrasrepforn;
		private byte _indUmprinc;
		private byte _indUsogia;
		private byte _indUsogiacl;
		private Nullable<decimal> _lowlevel;
		private string _opzioneMG;
		private Nullable<decimal> _percimpcosti;
		private Nullable<decimal> _perctollavanz;
		private string _rifdis;
		private Nullable<decimal> _sfridomedio;
		private string _tipoprodPd20;
		private string _variante;
		
		#region Costruttori
		
		/// <summary>
		/// Registers the validations class as a metadata source with TypeDescriptor, so code that
		/// reads attributes through TypeDescriptor also sees those declared on
		/// ArticoloDatoProduzioneMG_Validations; it runs once, before the type is first used.
		/// </summary>
		static ArticoloDatoProduzioneMG() {
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(ArticoloDatoProduzioneMG), typeof(ArticoloDatoProduzioneMG_Validations)), typeof(ArticoloDatoProduzioneMG));
		}
		
		/// <summary>
		/// Leaves every field at its default; key values arrive later through the key setters or by
		/// assigning Parent.
		/// </summary>
		public ArticoloDatoProduzioneMG() {
		}
		
		#endregion
		
		#region Proprietà verso il database
		
		[DataMember]
		[MaxTextLength(25)]
		[Mandatory]
		internal string CodArtMg66 {
			// While attached, the value is read from the parent on every call, so a later change
			// on the parent shows here without any copy; a parent value that is not a string
			// throws InvalidCastException at the cast.
			get {
				if ((this.Parent != default(ArticoloMG))) {
					return ((string)(this.Parent.GetPropertyValue("CodiceArticoloMG")));
				}
				else {
					return this._codArtMg66;
				}
			}
			private set {
				// The check compares against the backing field, not the getter, so with a Parent
				// set it is made against the value last copied from the parent.
				if ((object.Equals(value, this._codArtMg66) == false)) {
					if ((this.Parent == default(ArticoloMG))) {
						this.OnPropertyChanging("CodArtMg66");
						this._codArtMg66 = value;
						// Writing into CurrentKey keeps the key in step. If the key's owner is
						// this entity, the key setter writes back to this property, which now
						// finds the value equal to the field set just above and stops, so the
						// order of these two lines prevents a loop.
						this.CurrentKey.CodArtMg66 = value;
						this.OnPropertyChanged("CodArtMg66");
					}
					else {
						// Attached case: only the hidden field changes, with no notification and
						// no key update, because the getter keeps reporting the parent's value
						// anyway.
						this._codArtMg66 = value;
					}
				}
			}
		}
		
		/// <summary>
		/// Every public property below follows one pattern: the setter does nothing when
		/// object.Equals finds the value unchanged, otherwise it raises OnPropertyChanging, stores
		/// the value, then raises OnPropertyChanged with the property's own name.
		/// </summary>
		[DataMember]
		[MaxTextLength(25)]
		public string CodCiclo {
			get {
				return this._codCiclo;
			}
			set {
				// For strings object.Equals compares content, and null equals null, so assigning
				// null over null raises no events.
				if ((object.Equals(value, this._codCiclo) == false)) {
					this.OnPropertyChanging("CodCiclo");
					this._codCiclo = value;
					this.OnPropertyChanged("CodCiclo");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(2)]
		public string CodProvPd21 {
			get {
				return this._codProvPd21;
			}
			set {
				if ((object.Equals(value, this._codProvPd21) == false)) {
					this.OnPropertyChanging("CodProvPd21");
					this._codProvPd21 = value;
					this.OnPropertyChanged("CodProvPd21");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(5)]
		public string CodRepPd07 {
			get {
				return this._codRepPd07;
			}
			set {
				if ((object.Equals(value, this._codRepPd07) == false)) {
					this.OnPropertyChanging("CodRepPd07");
					this._codRepPd07 = value;
					this.OnPropertyChanged("CodRepPd07");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		internal decimal DittaCg18 {
			get {
				if ((this.Parent != default(ArticoloMG))) {
					// The unboxing cast needs a boxed decimal from the parent; null or any other
					// boxed type throws here.
					return ((decimal)(this.Parent.GetPropertyValue("Ditta")));
				}
				else {
					return this._dittaCg18;
				}
			}
			// Same two branches as the article-code setter: notify and update CurrentKey only when
			// detached, otherwise just refresh the hidden field.
			private set {
				if ((object.Equals(value, this._dittaCg18) == false)) {
					if ((this.Parent == default(ArticoloMG))) {
						this.OnPropertyChanging("DittaCg18");
						this._dittaCg18 = value;
						this.CurrentKey.DittaCg18 = value;
						this.OnPropertyChanged("DittaCg18");
					}
					else {
						this._dittaCg18 = value;
					}
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(1, 0)]
		public Nullable<decimal> Flagmrp {
			get {
				return this._flagmrp;
			}
			set {
				// A null Nullable<decimal> boxes to null, so null over null counts as unchanged,
				// while null and 0 are different values and do raise events.
				if ((object.Equals(value, this._flagmrp) == false)) {
					this.OnPropertyChanging("Flagmrp");
					this._flagmrp = value;
					this.OnPropertyChanged("Flagmrp");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte FlgEsclpr {
			get {
				return this._flgEsclpr;
			}
			set {
				// Both sides box as byte and compare by value.
				if ((object.Equals(value, this._flgEsclpr) == false)) {
					this.OnPropertyChanging("FlgEsclpr");
					this._flgEsclpr = value;
					this.OnPropertyChanged("FlgEsclpr");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte FlgEsclsm {
			get {
				return this._flgEsclsm;
			}
			set {
				if ((object.Equals(value, this._flgEsclsm) == false)) {
					this.OnPropertyChanging("FlgEsclsm");
					this._flgEsclsm = value;
					this.OnPropertyChanged("FlgEsclsm");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgFantasma {
			get {
				return this._flgFantasma;
			}
			set {
				// object.Equals on two boxed decimals compares numeric value, so assigning 1.00
				// over a stored 1 is ignored and the stored scale is kept.
				if ((object.Equals(value, this._flgFantasma) == false)) {
					this.OnPropertyChanging("FlgFantasma");
					this._flgFantasma = value;
					this.OnPropertyChanged("FlgFantasma");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgLocaldiba {
			get {
				return this._flgLocaldiba;
			}
			set {
				if ((object.Equals(value, this._flgLocaldiba) == false)) {
					this.OnPropertyChanging("FlgLocaldiba");
					this._flgLocaldiba = value;
					this.OnPropertyChanged("FlgLocaldiba");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgPreview {
			get {
				return this._flgPreview;
			}
			set {
				if ((object.Equals(value, this._flgPreview) == false)) {
					this.OnPropertyChanging("FlgPreview");
					this._flgPreview = value;
					this.OnPropertyChanged("FlgPreview");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(5)]
		public string FormulaPd24 {
			get {
				return this._formulaPd24;
			}
			set {
				if ((object.Equals(value, this._formulaPd24) == false)) {
					this.OnPropertyChanging("FormulaPd24");
					this._formulaPd24 = value;
					this.OnPropertyChanged("FormulaPd24");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<decimal> Ggaccorp {
			get {
				return this._ggaccorp;
			}
			set {
				// As with the other nullable numbers, clearing to null raises events only if a
				// value was stored.
				if ((object.Equals(value, this._ggaccorp) == false)) {
					this.OnPropertyChanging("Ggaccorp");
					this._ggaccorp = value;
					this.OnPropertyChanged("Ggaccorp");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<decimal> Ggantmrp {
			get {
				return this._ggantmrp;
			}
			set {
				if ((object.Equals(value, this._ggantmrp) == false)) {
					this.OnPropertyChanging("Ggantmrp");
					this._ggantmrp = value;
					this.OnPropertyChanged("Ggantmrp");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<decimal> Ggcollaudo {
			get {
				return this._ggcollaudo;
			}
			set {
				if ((object.Equals(value, this._ggcollaudo) == false)) {
					this.OnPropertyChanging("Ggcollaudo");
					this._ggcollaudo = value;
					this.OnPropertyChanged("Ggcollaudo");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<decimal> Ggritardo {
			get {
				return this._ggritardo;
			}
			set {
				if ((object.Equals(value, this._ggritardo) == false)) {
					this.OnPropertyChanging("Ggritardo");
					this._ggritardo = value;
					this.OnPropertyChanged("Ggritardo");
				}
			}
		}
		
		/// <summary>
		/// Nullable numeric property with no Mandatory attribute; null is a valid state.
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public Nullable<decimal> IdmediaCg99 {
			get {
				return this._idmediaCg99;
			}
			set {
				if ((object.Equals(value, this._idmediaCg99) == false)) {
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCostilav {
			get {
				return this._indCostilav;
			}
			set {
				if ((object.Equals(value, this._indCostilav) == false)) {
					this.OnPropertyChanging("IndCostilav");
					this._indCostilav = value;
					this.OnPropertyChanged("IndCostilav");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndDepimpsca {
			get {
				return this._indDepimpsca;
			}
			set {
				if ((object.Equals(value, this._indDepimpsca) == false)) {
					this.OnPropertyChanging("IndDepimpsca");
					this._indDepimpsca = value;
					this.OnPropertyChanged("IndDepimpsca");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndGesdisba {
			get {
				return this._indGesdisba;
			}
			set {
				if ((object.Equals(value, this._indGesdisba) == false)) {
					this.OnPropertyChanging("IndGesdisba");
					this._indGesdisba = value;
					this.OnPropertyChanged("IndGesdisba");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndLocdisbaart {
			get {
				return this._indLocdisbaart;
			}
			set {
				if ((object.Equals(value, this._indLocdisbaart) == false)) {
					this.OnPropertyChanging("IndLocdisbaart");
					this._indLocdisbaart = value;
					this.OnPropertyChanged("IndLocdisbaart");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndParmps {
			get {
				return this._indParmps;
			}
			set {
				if ((object.Equals(value, this._indParmps) == false)) {
					this.OnPropertyChanging("IndParmps");
					this._indParmps = value;
					this.OnPropertyChanged("IndParmps");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndPolmrp {
			get {
				return this._indPolmrp;
			}
			set {
				if ((object.Equals(value, this._indPolmrp) == false)) {
					this.OnPropertyChanging("IndPolmrp");
					this._indPolmrp = value;
					this.OnPropertyChanged("IndPolmrp");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndQtarifassleg {
			get {
				return this._indQtarifassleg;
			}
			set {
				if ((object.Equals(value, this._indQtarifassleg) == false)) {
					this.OnPropertyChanging("IndQtarifassleg");
					this._indQtarifassleg = value;
					this.OnPropertyChanged("IndQtarifassleg");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndQtascarcomp {
			get {
				return this._indQtascarcomp;
			}
			set {
				if ((object.Equals(value, this._indQtascarcomp) == false)) {
					this.OnPropertyChanging("IndQtascarcomp");
					this._indQtascarcomp = value;
					this.OnPropertyChanged("IndQtascarcomp");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndRicetta {
			get {
				return this._indRicetta;
			}
			set {
				if ((object.Equals(value, this._indRicetta) == false)) {
					this.OnPropertyChanging("IndRicetta");
					this._indRicetta = value;
					this.OnPropertyChanged("IndRicetta");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndScarico {
			get {
				return this._indScarico;
			}
			set {
				if ((object.Equals(value, this._indScarico) == false)) {
					this.OnPropertyChanging("IndScarico");
					this._indScarico = value;
					this.OnPropertyChanged("IndScarico");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipoart {
			get {
				return this._indTipoart;
			}
			set {
				if ((object.Equals(value, this._indTipoart) == false)) {
					this.OnPropertyChanging("IndTipoart");
					this._indTipoart = value;
					this.OnPropertyChanged("IndTipoart");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndTracleg {
			get {
				return this._indTracleg;
			}
			set {
				if ((object.Equals(value, this._indTracleg) == false)) {
					this.OnPropertyChanging("IndTracleg");
					this._indTracleg = value;
					this.OnPropertyChanged("IndTracleg");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTrasrepforn {
			get {
				return this._indTrasrepforn;
			}
			set {
				if ((object.Equals(value, this._indTrasrepforn) == false)) {
					this.OnPropertyChanging("IndTrasrepforn");
					this._indTrasrepforn = value;
					this.OnPropertyChanged("IndTrasrepforn");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndUmprinc {
			get {
				return this._indUmprinc;
			}
			set {
				if ((object.Equals(value, this._indUmprinc) == false)) {
					this.OnPropertyChanging("IndUmprinc");
					this._indUmprinc = value;
					this.OnPropertyChanged("IndUmprinc");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndUsogia {
			get {
				return this._indUsogia;
			}
			set {
				if ((object.Equals(value, this._indUsogia) == false)) {
					this.OnPropertyChanging("IndUsogia");
					this._indUsogia = value;
					this.OnPropertyChanged("IndUsogia");
				}
			}
		}
		
		[DataMember]
		[Mandatory]
		public byte IndUsogiacl {
			get {
				return this._indUsogiacl;
			}
			set {
				if ((object.Equals(value, this._indUsogiacl) == false)) {
					this.OnPropertyChanging("IndUsogiacl");
					this._indUsogiacl = value;
					this.OnPropertyChanged("IndUsogiacl");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(3, 0)]
		public Nullable<decimal> Lowlevel {
			get {
				return this._lowlevel;
			}
			set {
				if ((object.Equals(value, this._lowlevel) == false)) {
					this.OnPropertyChanging("Lowlevel");
					this._lowlevel = value;
					this.OnPropertyChanged("Lowlevel");
				}
			}
		}
		
		/// <summary>
		/// Mandatory string, but new instances start with null here since the constructor sets
		/// nothing.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(20)]
		public string OpzioneMG {
			get {
				return this._opzioneMG;
			}
			set {
				if ((object.Equals(value, this._opzioneMG) == false)) {
					this.OnPropertyChanging("OpzioneMG");
					this._opzioneMG = value;
					this.OnPropertyChanged("OpzioneMG");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(5, 2)]
		public Nullable<decimal> Percimpcosti {
			get {
				return this._percimpcosti;
			}
			set {
				if ((object.Equals(value, this._percimpcosti) == false)) {
					this.OnPropertyChanging("Percimpcosti");
					this._percimpcosti = value;
					this.OnPropertyChanged("Percimpcosti");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(5, 2)]
		public Nullable<decimal> Perctollavanz {
			get {
				return this._perctollavanz;
			}
			set {
				if ((object.Equals(value, this._perctollavanz) == false)) {
					this.OnPropertyChanging("Perctollavanz");
					this._perctollavanz = value;
					this.OnPropertyChanged("Perctollavanz");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(36)]
		public string Rifdis {
			get {
				return this._rifdis;
			}
			set {
				if ((object.Equals(value, this._rifdis) == false)) {
					this.OnPropertyChanging("Rifdis");
					this._rifdis = value;
					this.OnPropertyChanged("Rifdis");
				}
			}
		}
		
		[DataMember]
		[WellFormedNumber(5, 2)]
		public Nullable<decimal> Sfridomedio {
			get {
				return this._sfridomedio;
			}
			set {
				if ((object.Equals(value, this._sfridomedio) == false)) {
					this.OnPropertyChanging("Sfridomedio");
					this._sfridomedio = value;
					this.OnPropertyChanged("Sfridomedio");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(2)]
		public string TipoprodPd20 {
			get {
				return this._tipoprodPd20;
			}
			set {
				if ((object.Equals(value, this._tipoprodPd20) == false)) {
					this.OnPropertyChanging("TipoprodPd20");
					this._tipoprodPd20 = value;
					this.OnPropertyChanged("TipoprodPd20");
				}
			}
		}
		
		[DataMember]
		[MaxTextLength(20)]
		[Mandatory]
		public string Variante {
			get {
				return this._variante;
			}
			set {
				if ((object.Equals(value, this._variante) == false)) {
					this.OnPropertyChanging("Variante");
					this._variante = value;
					this.OnPropertyChanged("Variante");
				}
			}
		}
		#endregion
		
		#region Chiavi
		
		/// <summary>
		/// Casts the base key, reached through the explicit IEntityWithKey interface, to this
		/// entity's key type; the two key setters above write into it, so a null key would make
		/// them throw on an entity without a parent.
		/// </summary>
		public ArticoloDatoProduzioneMGKey CurrentKey {
			get {
				return ((ArticoloDatoProduzioneMGKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		#endregion
		
		#region  Proprietà di navigazione
		
		[DataMember]
		public ArticoloMG Parent {
			get {
				// The as cast yields null both when no parent is set and when the parent entity is
				// not an ArticoloMG.
				return ((IEntity)(this)).ParentEntity as ArticoloMG;
			}
			internal set {
				if ((object.Equals(value, ((IEntity)(this)).ParentEntity) == false)) {
					this.OnPropertyChanging("Parent");
					((IEntity)(this)).ParentEntity = value;
					// ParentEntity is already set by now, so the private setters below take their
					// attached branch and update only the hidden fields. Setting Parent to null
					// skips this block, so the entity keeps the codes copied at the last attach
					// and its getters fall back to them.
					if ((value != default(ArticoloMG))) {
						this.CodArtMg66 = ((string)(this.Parent.GetPropertyValue("CodiceArticoloMG")));
						this.DittaCg18 = ((decimal)(this.Parent.GetPropertyValue("Ditta")));
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}
		#endregion
		
		#region EqualsNHash
		
		public override bool Equals(object obj) {
			if ((base.Equals(obj) == false)) {
				return false;
			}
			ArticoloDatoProduzioneMG entity = ((ArticoloDatoProduzioneMG)(obj));
			// Compares the key values as the getters return them, so attached entities are
			// compared by their parents' current code and company.
			if (((object.Equals(this.CodArtMg66, entity.CodArtMg66) == false) 
						|| (object.Equals(this.DittaCg18, entity.DittaCg18) == false))) {
				return false;
			}
			// Even with matching keys, the result is false when the base check for added items
			// fails.
			if ((base.CustomEqualityEvaluationForAddedItems(entity) == false)) {
				return false;
			}
			// A derived type that implements ICanExtendEntityEquals can add further conditions;
			// without it, matching keys plus the base checks decide equality.
			ICanExtendEntityEquals<ArticoloDatoProduzioneMG> thisWithExt = (this as ICanExtendEntityEquals<ArticoloDatoProduzioneMG>);
			if ((thisWithExt == null)) {
				return true;
			}
			return thisWithExt.ExtendEquals(entity);
		}
		
		public override int GetHashCode() {
			// XOR of the code's hash (0 for a null code) and the company's hash. For example, a
			// null code with company 1 gives just (1m).GetHashCode(), and company 1.00 gives the
			// same value, in line with object.Equals on decimals. Because the getters read from
			// Parent, the hash changes when the entity is attached to a parent with other values,
			// which matters while it sits in a hash-based collection.
			int ret = (((this.CodArtMg66 != null) ? this.CodArtMg66.GetHashCode() : 0) 
						^ this.DittaCg18.GetHashCode());
			ICanExtendEntityEquals<ArticoloDatoProduzioneMG> thisWithExt = (this as ICanExtendEntityEquals<ArticoloDatoProduzioneMG>);
			if ((thisWithExt == null)) {
				return ret;
			}
			// The extension hash is mixed in only when the extension hook exists, so types that
			// add equality conditions also add to the hash.
			return (ret ^ thisWithExt.ExtendGetHashCode());
		}
		
		public static bool operator ==(ArticoloDatoProduzioneMG obj, ArticoloDatoProduzioneMG other) {
			// Casting to object makes this a reference null test and avoids calling this operator
			// recursively; null equals only null.
			if (((object)(obj) == null)) {
				return ((object)(other) == null);
			}
			else {
				// A non-null left side delegates to Equals, so the key values and extension hook
				// decide the result.
				return obj.Equals(other);
			}
		}
		
		public static bool operator !=(ArticoloDatoProduzioneMG obj, ArticoloDatoProduzioneMG other) {
			// Negates the == operator, so it shares the same null handling and key comparison.
			return (obj == other == false);
		}
		#endregion
		
		#region Creazione chiave
		
		/// <summary>
		/// Creates a key with no owner, whose properties read and write only its own fields.
		/// </summary>
		public override IEntityKey CreateKey() {
			return new ArticoloDatoProduzioneMGKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity) {
			// Passes the entity to the BaseKey constructor; the cast throws if the entity is not
			// an ArticoloDatoProduzioneMG.
			return new ArticoloDatoProduzioneMGKey((ArticoloDatoProduzioneMG)(currentEntity));
		}
		#endregion
		
		/// <summary>
		/// Composite key made of article code and company. With an EntityOwner set, each property
		/// reads and writes the owner's property; otherwise it uses its own fields.
		/// </summary>
		[DataContract(IsReference=true)]
		public class ArticoloDatoProduzioneMGKey : BaseKey {
			
			private string _codArtMg66;
			
			private decimal _dittaCg18;
			
			#region  Costruttori
			
			public ArticoloDatoProduzioneMGKey() {
			}
			
			public ArticoloDatoProduzioneMGKey(ArticoloDatoProduzioneMG currentEntity) : 
					base(currentEntity) {
			}
			#endregion
			
			#region  Proprietà
			
			[DataMember()]
			public string CodArtMg66 {
				get {
					// With an owner, the owner's getter decides, so an owner with a Parent reports
					// the parent's code.
					if ((this.EntityOwner != default(IEntity))) {
						return ((ArticoloDatoProduzioneMG)(this.EntityOwner)).CodArtMg66;
					}
					else {
						return this._codArtMg66;
					}
				}
				set {
					// The local field is stored first and then forwarded, so it holds the last
					// value written through the key even while an owner exists.
					this._codArtMg66 = value;
					if ((this.EntityOwner != default(IEntity))) {
						((ArticoloDatoProduzioneMG)(this.EntityOwner)).CodArtMg66 = value;
					}
				}
			}
			
			[DataMember()]
			public decimal DittaCg18 {
				get {
					if ((this.EntityOwner != default(IEntity))) {
						// Same owner rule as the code: an owned key reports the owner's company,
						// which may come from its parent.
						return ((ArticoloDatoProduzioneMG)(this.EntityOwner)).DittaCg18;
					}
					else {
						return this._dittaCg18;
					}
				}
				set {
					// Stored locally before forwarding to the owner, as for the code.
					this._dittaCg18 = value;
					if ((this.EntityOwner != default(IEntity))) {
						((ArticoloDatoProduzioneMG)(this.EntityOwner)).DittaCg18 = value;
					}
				}
			}
			#endregion
		}
		
		/// <summary>
		/// Column name constants for table PD18_ARTPROD, one per persisted property; renaming a
		/// property does not update these strings, so the two lists must be changed together.
		/// </summary>
		public static class DatabaseInformations {
			
			public const string TableName = "PD18_ARTPROD";
			
			public const string CodArtMg66 = "PD18_CODART_MG66";
			
			public const string CodCiclo = "PD18_CODCICLO";
			
			public const string CodProvPd21 = "PD18_CODPROV_PD21";
			
			public const string CodRepPd07 = "PD18_CODREP_PD07";
			
			public const string DittaCg18 = "PD18_DITTA_CG18";
			
			public const string Flagmrp = "PD18_FLAGMRP";
			
			public const string FlgEsclpr = "PD18_FLGESCLPR";
			
			public const string FlgEsclsm = "PD18_FLGESCLSM";
			
			public const string FlgFantasma = "PD18_FLGFANTASMA";
			
			public const string FlgLocaldiba = "PD18_FLGLOCALDIBA";
			
			public const string FlgPreview = "PD18_FLGPREVIEW";
			
			public const string FormulaPd24 = "PD18_FORMULA_PD24";
			
			public const string Ggaccorp = "PD18_GGACCORP";
			
			public const string Ggantmrp = "PD18_GGANTMRP";
			
			public const string Ggcollaudo = "PD18_GGCOLLAUDO";
			
			public const string Ggritardo = "PD18_GGRITARDO";
			
			public const string IdmediaCg99 = "PD18_IDMEDIA_CG99";
			
			public const string IndCostilav = "PD18_INDCOSTILAV";
			
			public const string IndDepimpsca = "PD18_INDDEPIMPSCA";
			
			public const string IndGesdisba = "PD18_INDGESDISBA";
			
			public const string IndLocdisbaart = "PD18_INDLOCDISBAART";
			
			public const string IndParmps = "PD18_INDPARMPS";
			
			public const string IndPolmrp = "PD18_INDPOLMRP";
			
			public const string IndQtarifassleg = "PD18_INDQTARIFASSLEG";
			
			public const string IndQtascarcomp = "PD18_INDQTASCARCOMP";
			
			public const string IndRicetta = "PD18_INDRICETTA";
			
			public const string IndScarico = "PD18_INDSCARICO";
			
			public const string IndTipoart = "PD18_INDTIPOART";
			
			public const string IndTracleg = "PD18_INDTRACLEG";
			
			public const string IndTrasrepforn = "PD18_INDTRASREPFORN";
			
			public const string IndUmprinc = "PD18_INDUMPRINC";
			
			public const string IndUsogia = "PD18_INDUSOGIA";
			
			public const string IndUsogiacl = "PD18_INDUSOGIACL";
			
			public const string Lowlevel = "PD18_LOWLEVEL";
			
			/// <summary>
			/// This column name has no suffix matching the MG in the property name, so the mapping
			/// cannot be derived from the property name alone.
			/// </summary>
			public const string OpzioneMG = "PD18_OPZIONE";
			
			public const string Percimpcosti = "PD18_PERCIMPCOSTI";
			
			public const string Perctollavanz = "PD18_PERCTOLLAVANZ";
			
			public const string Rifdis = "PD18_RIFDIS";
			
			public const string Sfridomedio = "PD18_SFRIDOMEDIO";
			
			public const string TipoprodPd20 = "PD18_TIPOPROD_PD20";
			
			public const string Variante = "PD18_VARIANTE";
		}
		
		/// <summary>
		/// Property names as strings, matching the names passed to OnPropertyChanging and
		/// OnPropertyChanged, plus the entity name, the entity set name and the Parent navigation
		/// property.
		/// </summary>
		public static class Informations {
			
			public const string EntityName = "ArticoloDatoProduzioneMG";
			
			public const string EntitySetName = "ArticoloDatoProduzioneMGSet";
			
			public const string CodArtMg66 = "CodArtMg66";
			
			public const string CodCiclo = "CodCiclo";
			
			public const string CodProvPd21 = "CodProvPd21";
			
			public const string CodRepPd07 = "CodRepPd07";
			
			public const string DittaCg18 = "DittaCg18";
			
			public const string Flagmrp = "Flagmrp";
			
			public const string FlgEsclpr = "FlgEsclpr";
			
			public const string FlgEsclsm = "FlgEsclsm";
			
			public const string FlgFantasma = "FlgFantasma";
			
			public const string FlgLocaldiba = "FlgLocaldiba";
			
			public const string FlgPreview = "FlgPreview";
			
			public const string FormulaPd24 = "FormulaPd24";
			
			public const string Ggaccorp = "Ggaccorp";
			
			public const string Ggantmrp = "Ggantmrp";
			
			public const string Ggcollaudo = "Ggcollaudo";
			
			public const string Ggritardo = "Ggritardo";
			
			public const string IdmediaCg99 = "IdmediaCg99";
			
			public const string IndCostilav = "IndCostilav";
			
			public const string IndDepimpsca = "IndDepimpsca";
			
			public const string IndGesdisba = "IndGesdisba";
			
			public const string IndLocdisbaart = "IndLocdisbaart";
			
			public const string IndParmps = "IndParmps";
			
			public const string IndPolmrp = "IndPolmrp";
			
			public const string IndQtarifassleg = "IndQtarifassleg";
			
			public const string IndQtascarcomp = "IndQtascarcomp";
			
			public const string IndRicetta = "IndRicetta";
			
			public const string IndScarico = "IndScarico";
			
			public const string IndTipoart = "IndTipoart";
			
			public const string IndTracleg = "IndTracleg";
			
			public const string IndTrasrepforn = "IndTrasrepforn";
			
			public const string IndUmprinc = "IndUmprinc";
			
			public const string IndUsogia = "IndUsogia";
			
			public const string IndUsogiacl = "IndUsogiacl";
			
			public const string Lowlevel = "Lowlevel";
			
			public const string OpzioneMG = "OpzioneMG";
			
			public const string Percimpcosti = "Percimpcosti";
			
			public const string Perctollavanz = "Perctollavanz";
			
			public const string Rifdis = "Rifdis";
			
			public const string Sfridomedio = "Sfridomedio";
			
			public const string TipoprodPd20 = "TipoprodPd20";
			
			public const string Variante = "Variante";
			
			public const string Parent = "Parent";
		}
	}
	#endregion
}
