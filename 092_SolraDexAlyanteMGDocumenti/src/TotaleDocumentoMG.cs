/*
 * Defines a serializable entity made of amounts, rates and one flag, each held in a private field
 * and exposed through a property that raises a changing and a changed notification only when the
 * new value differs from the stored one. Two nested constant classes give the property names used
 * for notifications and parent lookups, and the table and column names the entity maps to.
 * Identity is the pair Ditta and NumReg: while a DocumentoTestataMG parent is attached both are
 * read from the parent, otherwise from local fields that are kept in step with the typed key
 * object. Equals, GetHashCode and the == and != operators all build on that pair. A static
 * constructor registers the companion validation metadata type with TypeDescriptor.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// MetadataType points attribute-based tooling at TotaleDocumentoMG_Validations for extra
	/// property metadata. DataContract with IsReference=true makes the serializer keep object
	/// identity, so an instance reached twice (for example through Parent and back) is written once
	/// and referenced afterwards rather than duplicated. The class also exposes a typed key through
	/// IEntityWithTypedKey, built by the CreateKey overloads further down.
	/// </summary>
	[MetadataType(typeof(TotaleDocumentoMG_Validations))]
	[DataContract(IsReference=true)]
	public class TotaleDocumentoMG : BaseEntity, IEntityWithTypedKey<TotaleDocumentoMG.TotaleDocumentoMGKey>
	{
		#region Metadata
		/// <summary>
		/// Property-name constants. The setters pass them to OnPropertyChanging and
		/// OnPropertyChanged, and the Ditta and NumReg getters use them to read the same-named
		/// value from the parent, so renaming a property without updating its constant breaks both
		/// notifications and parent lookups.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Names for the entity and its set, kept apart from the per-property names below.
			/// </summary>
			public const string EntityName = "TotaleDocumentoMG";
			public const string EntitySetName = "TotaleDocumentoMGSet";
			public const string Abbuono = "Abbuono";
			public const string AbbuonoVal = "AbbuonoVal";
			public const string Acconto = "Acconto";
			public const string AccontoVal = "AccontoVal";
			public const string Ditta = "Ditta";
			public const string FlgScpiedevar = "FlgScpiedevar";
			public const string Impaltrerit = "Impaltrerit";
			public const string ImpaltreritVal = "ImpaltreritVal";
			public const string Imparrl96 = "Imparrl96";
			public const string Imparrl96Val = "Imparrl96Val";
			public const string Impcontrinteg = "Impcontrinteg";
			public const string ImpcontrintegVal = "ImpcontrintegVal";
			public const string Impcontrprevazie = "Impcontrprevazie";
			public const string ImpcontrprevazieVal = "ImpcontrprevazieVal";
			public const string Impcontrprevperc = "Impcontrprevperc";
			public const string ImpcontrprevpercVal = "ImpcontrprevpercVal";
			public const string Impenasage = "Impenasage";
			public const string ImpenasageVal = "ImpenasageVal";
			public const string Impenasazie = "Impenasazie";
			public const string ImpenasazieVal = "ImpenasazieVal";
			public const string Imponibomag = "Imponibomag";
			public const string ImponibomagVal = "ImponibomagVal";
			public const string Impritacc = "Impritacc";
			public const string ImpritaccVal = "ImpritaccVal";
			public const string Ivaomag = "Ivaomag";
			public const string IvaomagVal = "IvaomagVal";
			public const string Marginedocumento = "Marginedocumento";
			public const string NumReg = "NumReg";
			public const string Scimpart26 = "Scimpart26";
			public const string Scimpart26Val = "Scimpart26Val";
			public const string Scimpcassa = "Scimpcassa";
			public const string ScimpcassaVal = "ScimpcassaVal";
			public const string Scimpmerce = "Scimpmerce";
			public const string ScimpmerceVal = "ScimpmerceVal";
			public const string Scimpretroatt = "Scimpretroatt";
			public const string ScimpretroattVal = "ScimpretroattVal";
			public const string Scpercart26 = "Scpercart26";
			public const string Scpercassa1 = "Scpercassa1";
			public const string Scpercassa2 = "Scpercassa2";
			public const string Scpercassapag = "Scpercassapag";
			public const string Scpermerce1 = "Scpermerce1";
			public const string Scpermerce2 = "Scpermerce2";
			public const string Scpermerce3 = "Scpermerce3";
			public const string Scpermercl = "Scpermercl";
			public const string Scpermerpag1 = "Scpermerpag1";
			public const string Scpermerpag2 = "Scpermerpag2";
			public const string Scperretroatt = "Scperretroatt";
			public const string Totapagare = "Totapagare";
			public const string TotapagareVal = "TotapagareVal";
			public const string Totcosto = "Totcosto";
			public const string TotcostoVal = "TotcostoVal";
			public const string Totdocumento = "Totdocumento";
			public const string TotdocumentoVal = "TotdocumentoVal";
			public const string Totimponibile = "Totimponibile";
			public const string TotimponibileVal = "TotimponibileVal";
			public const string Totiva = "Totiva";
			public const string TotivaVal = "TotivaVal";
			public const string Totlordomerce = "Totlordomerce";
			public const string TotlordomerceVal = "TotlordomerceVal";
			public const string Totmerce1 = "Totmerce1";
			public const string Totmerce1Val = "Totmerce1Val";
			public const string Totmerce2 = "Totmerce2";
			public const string Totmerce2Val = "Totmerce2Val";
			public const string Totmerce3 = "Totmerce3";
			public const string Totmerce3Val = "Totmerce3Val";
			public const string Totmerce4 = "Totmerce4";
			public const string Totmerce4Val = "Totmerce4Val";
			public const string Totnettomerce = "Totnettomerce";
			public const string TotnettomerceVal = "TotnettomerceVal";
			public const string Totspbolli = "Totspbolli";
			public const string TotspbolliVal = "TotspbolliVal";
			public const string Totspinc = "Totspinc";
			public const string TotspincVal = "TotspincVal";
			public const string Totspvar1 = "Totspvar1";
			public const string Totspvar1Val = "Totspvar1Val";
			public const string Totspvar2 = "Totspvar2";
			public const string Totspvar2Val = "Totspvar2Val";
			public const string Totspvar3 = "Totspvar3";
			public const string Totspvar3Val = "Totspvar3Val";
			public const string Totspvar4 = "Totspvar4";
			public const string Totspvar4Val = "Totspvar4Val";
			/// <summary>
			/// Used only as the notification name when Parent changes; no column constant in
			/// DatabaseInformations matches it.
			/// </summary>
			public const string Parent = "Parent";
		}
		/// <summary>
		/// Storage names: the table plus one column name per persisted property. Each column
		/// constant shares its identifier with the matching constant in Informations, which lets
		/// code translate a property name into a column name through the shared identifier.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Every column constant below belongs to this table.
			/// </summary>
			public const string TableName = "DO13_DOCTOTALI";
			public const string Abbuono = "DO13_ABBUONO";
			public const string AbbuonoVal = "DO13_ABBUONO_VAL";
			public const string Acconto = "DO13_ACCONTO";
			public const string AccontoVal = "DO13_ACCONTO_VAL";
			/// <summary>
			/// Column behind Ditta, one half of the composite key.
			/// </summary>
			public const string Ditta = "DO13_DITTA_CG18";
			public const string FlgScpiedevar = "DO13_FLGSCPIEDEVAR";
			public const string Impaltrerit = "DO13_IMPALTRERIT";
			public const string ImpaltreritVal = "DO13_IMPALTRERIT_VAL";
			public const string Imparrl96 = "DO13_IMPARRL96";
			public const string Imparrl96Val = "DO13_IMPARRL96_VAL";
			public const string Impcontrinteg = "DO13_IMPCONTRINTEG";
			public const string ImpcontrintegVal = "DO13_IMPCONTRINTEG_VAL";
			public const string Impcontrprevazie = "DO13_IMPCONTRPREVAZIE";
			public const string ImpcontrprevazieVal = "DO13_IMPCONTRPREVAZIE_VAL";
			public const string Impcontrprevperc = "DO13_IMPCONTRPREVPERC";
			public const string ImpcontrprevpercVal = "DO13_IMPCONTRPREVPERC_VAL";
			public const string Impenasage = "DO13_IMPENASAGE";
			public const string ImpenasageVal = "DO13_IMPENASAGE_VAL";
			public const string Impenasazie = "DO13_IMPENASAZIE";
			public const string ImpenasazieVal = "DO13_IMPENASAZIE_VAL";
			public const string Imponibomag = "DO13_IMPONIBOMAG";
			public const string ImponibomagVal = "DO13_IMPONIBOMAG_VAL";
			public const string Impritacc = "DO13_IMPRITACC";
			public const string ImpritaccVal = "DO13_IMPRITACC_VAL";
			public const string Ivaomag = "DO13_IVAOMAG";
			public const string IvaomagVal = "DO13_IVAOMAG_VAL";
			public const string Marginedocumento = "DO13_MARGINEDOCUMENTO";
			/// <summary>
			/// Column behind NumReg, the other half of the composite key.
			/// </summary>
			public const string NumReg = "DO13_NUMREG_CO99";
			public const string Scimpart26 = "DO13_SCIMPART26";
			public const string Scimpart26Val = "DO13_SCIMPART26_VAL";
			public const string Scimpcassa = "DO13_SCIMPCASSA";
			public const string ScimpcassaVal = "DO13_SCIMPCASSA_VAL";
			public const string Scimpmerce = "DO13_SCIMPMERCE";
			public const string ScimpmerceVal = "DO13_SCIMPMERCE_VAL";
			public const string Scimpretroatt = "DO13_SCIMPRETROATT";
			public const string ScimpretroattVal = "DO13_SCIMPRETROATT_VAL";
			public const string Scpercart26 = "DO13_SCPERCART26";
			public const string Scpercassa1 = "DO13_SCPERCASSA1";
			public const string Scpercassa2 = "DO13_SCPERCASSA2";
			public const string Scpercassapag = "DO13_SCPERCASSAPAG";
			public const string Scpermerce1 = "DO13_SCPERMERCE1";
			public const string Scpermerce2 = "DO13_SCPERMERCE2";
			public const string Scpermerce3 = "DO13_SCPERMERCE3";
			public const string Scpermercl = "DO13_SCPERMERCL";
			public const string Scpermerpag1 = "DO13_SCPERMERPAG1";
			public const string Scpermerpag2 = "DO13_SCPERMERPAG2";
			public const string Scperretroatt = "DO13_SCPERRETROATT";
			public const string Totapagare = "DO13_TOTAPAGARE";
			public const string TotapagareVal = "DO13_TOTAPAGARE_VAL";
			public const string Totcosto = "DO13_TOTCOSTO";
			public const string TotcostoVal = "DO13_TOTCOSTO_VAL";
			public const string Totdocumento = "DO13_TOTDOCUMENTO";
			public const string TotdocumentoVal = "DO13_TOTDOCUMENTO_VAL";
			public const string Totimponibile = "DO13_TOTIMPONIBILE";
			public const string TotimponibileVal = "DO13_TOTIMPONIBILE_VAL";
			public const string Totiva = "DO13_TOTIVA";
			public const string TotivaVal = "DO13_TOTIVA_VAL";
			public const string Totlordomerce = "DO13_TOTLORDOMERCE";
			public const string TotlordomerceVal = "DO13_TOTLORDOMERCE_VAL";
			public const string Totmerce1 = "DO13_TOTMERCE1";
			public const string Totmerce1Val = "DO13_TOTMERCE1_VAL";
			public const string Totmerce2 = "DO13_TOTMERCE2";
			public const string Totmerce2Val = "DO13_TOTMERCE2_VAL";
			public const string Totmerce3 = "DO13_TOTMERCE3";
			public const string Totmerce3Val = "DO13_TOTMERCE3_VAL";
			public const string Totmerce4 = "DO13_TOTMERCE4";
			public const string Totmerce4Val = "DO13_TOTMERCE4_VAL";
			public const string Totnettomerce = "DO13_TOTNETTOMERCE";
			public const string TotnettomerceVal = "DO13_TOTNETTOMERCE_VAL";
			public const string Totspbolli = "DO13_TOTSPBOLLI";
			public const string TotspbolliVal = "DO13_TOTSPBOLLI_VAL";
			public const string Totspinc = "DO13_TOTSPINC";
			public const string TotspincVal = "DO13_TOTSPINC_VAL";
			public const string Totspvar1 = "DO13_TOTSPVAR1";
			public const string Totspvar1Val = "DO13_TOTSPVAR1_VAL";
			public const string Totspvar2 = "DO13_TOTSPVAR2";
			public const string Totspvar2Val = "DO13_TOTSPVAR2_VAL";
			public const string Totspvar3 = "DO13_TOTSPVAR3";
			public const string Totspvar3Val = "DO13_TOTSPVAR3_VAL";
			public const string Totspvar4 = "DO13_TOTSPVAR4";
			public const string Totspvar4Val = "DO13_TOTSPVAR4_VAL";
		}
		#endregion
		
		/// <summary>
		/// Runs once per AppDomain before first use of the type. AddProviderTransparent with
		/// AssociatedMetadataTypeTypeDescriptionProvider makes TypeDescriptor report the attributes
		/// declared on TotaleDocumentoMG_Validations as if they were on this class, so
		/// TypeDescriptor-based validation and binding see them even where the MetadataType
		/// attribute alone is not read.
		/// </summary>
		static TotaleDocumentoMG() {
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(
					typeof(TotaleDocumentoMG), typeof(TotaleDocumentoMG_Validations)
				), typeof(TotaleDocumentoMG)
			);
		}

		/// <summary>
		/// Leaves every field at its default: non-nullable decimals and the int flag at 0, nullable
		/// companions at null, and NumReg at null until a parent or the key supplies it.
		/// </summary>
		public TotaleDocumentoMG() {
		}

		/// <summary>
		/// Backing field for the first of the paired amounts; each plain amount has a nullable
		/// companion ending in Val, except Marginedocumento further down.
		/// </summary>
		private decimal _abbuono;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Abbuono {
			get {
				return this._abbuono;
			}
			set {
				// The same guard is used in every public setter below. object.Equals boxes both
				// decimals and compares by value, so equal values skip both notifications; for
				// example assigning 5.00m over a stored 5.0m counts as no change, and the field
				// keeps 5.0m with its old scale.
				if (!object.Equals(value, this._abbuono)) {
					// The changing notification fires while the old value is still in the field,
					// and the changed notification only after the new value is stored, so
					// listeners that read the property see old then new.
					this.OnPropertyChanging(Informations.Abbuono);
					this._abbuono = value;
					this.OnPropertyChanged(Informations.Abbuono);
				}
			}
		}

		/// <summary>
		/// Nullable companion of Abbuono; null means no value, which is distinct from 0.
		/// </summary>
		private decimal? _abbuonoVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? AbbuonoVal {
			get {
				return this._abbuonoVal;
			}
			set {
				// With nullable values, null over null is equal and raises nothing, while 0 over
				// null, or null over 0, is a change and raises both notifications.
				if (!object.Equals(value, this._abbuonoVal)) {
					this.OnPropertyChanging(Informations.AbbuonoVal);
					this._abbuonoVal = value;
					this.OnPropertyChanged(Informations.AbbuonoVal);
				}
			}
		}

		/// <summary>
		/// Same non-nullable plus nullable companion pattern as Abbuono, with the same
		/// WellFormedNumber arguments (15, 2).
		/// </summary>
		private decimal _acconto;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Acconto {
			get {
				return this._acconto;
			}
			set {
				if (!object.Equals(value, this._acconto)) {
					this.OnPropertyChanging(Informations.Acconto);
					this._acconto = value;
					this.OnPropertyChanged(Informations.Acconto);
				}
			}
		}

		private decimal? _accontoVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? AccontoVal {
			get {
				return this._accontoVal;
			}
			set {
				if (!object.Equals(value, this._accontoVal)) {
					this.OnPropertyChanging(Informations.AccontoVal);
					this._accontoVal = value;
					this.OnPropertyChanged(Informations.AccontoVal);
				}
			}
		}

		/// <summary>
		/// Local copy of the first key part. It is read only when no parent is attached; while a
		/// parent is attached the getter reads the parent instead.
		/// </summary>
		private decimal _ditta;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		internal decimal Ditta {
			get {
				// A parent that is present wins: the value comes from the parent's property named
				// by Informations.Ditta and must unbox to decimal, otherwise the cast throws. With
				// no parent, the local field is returned.
				if (this.Parent != null)
        		{
        			decimal parentProp = (decimal)this.Parent.GetPropertyValue(Informations.Ditta);
        			return (decimal)this.Parent.GetPropertyValue(Informations.Ditta);
        		}

				return this._ditta;
			}
			// Two paths. Detached and changed: notify, store, and push the value into CurrentKey.
			// Attached, or value unchanged: store silently.
			private set {
				if (!object.Equals(value, this._ditta) && this.Parent == null)
				{
					this.OnPropertyChanging(Informations.Ditta);
					this._ditta = value;
					// CurrentKey.Ditta's setter writes the key's own field and, when the key has
					// an owner entity, assigns the owner's Ditta again. If that owner is this
					// entity the call re-enters here, but _ditta already equals value, so the else
					// branch just stores it again and the round trip stops after one pass.
					this.CurrentKey.Ditta = value;
					this.OnPropertyChanged(Informations.Ditta);
				}
				else
					this._ditta = value;
			}
		}

		/// <summary>
		/// The only int property; WellFormedNumber(1, 0) gives it a single-digit, no-decimal shape,
		/// unlike the decimal amounts.
		/// </summary>
		private int _flgScpiedevar;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(1, 0)]
		public int FlgScpiedevar {
			get {
				return this._flgScpiedevar;
			}
			set {
				if (!object.Equals(value, this._flgScpiedevar)) {
					this.OnPropertyChanging(Informations.FlgScpiedevar);
					this._flgScpiedevar = value;
					this.OnPropertyChanged(Informations.FlgScpiedevar);
				}
			}
		}

		/// <summary>
		/// Unlike Abbuono, both this amount and its Val companion are nullable and carry no
		/// Mandatory attribute, so a new instance has both as null.
		/// </summary>
		private decimal? _impaltrerit;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impaltrerit {
			get {
				return this._impaltrerit;
			}
			set {
				if (!object.Equals(value, this._impaltrerit)) {
					this.OnPropertyChanging(Informations.Impaltrerit);
					this._impaltrerit = value;
					this.OnPropertyChanged(Informations.Impaltrerit);
				}
			}
		}

		private decimal? _impaltreritVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpaltreritVal {
			get {
				return this._impaltreritVal;
			}
			set {
				if (!object.Equals(value, this._impaltreritVal)) {
					this.OnPropertyChanging(Informations.ImpaltreritVal);
					this._impaltreritVal = value;
					this.OnPropertyChanged(Informations.ImpaltreritVal);
				}
			}
		}

		/// <summary>
		/// Uses narrower WellFormedNumber arguments (5, 2) than most amounts; its Val companion
		/// carries the same pair, as every companion here matches its plain property's pair.
		/// </summary>
		private decimal _imparrl96;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 2)]
		public decimal Imparrl96 {
			get {
				return this._imparrl96;
			}
			set {
				if (!object.Equals(value, this._imparrl96)) {
					this.OnPropertyChanging(Informations.Imparrl96);
					this._imparrl96 = value;
					this.OnPropertyChanged(Informations.Imparrl96);
				}
			}
		}

		private decimal? _imparrl96Val;
		[DataMember]
		[WellFormedNumber(5, 2)]
		public decimal? Imparrl96Val {
			get {
				return this._imparrl96Val;
			}
			set {
				if (!object.Equals(value, this._imparrl96Val)) {
					this.OnPropertyChanging(Informations.Imparrl96Val);
					this._imparrl96Val = value;
					this.OnPropertyChanged(Informations.Imparrl96Val);
				}
			}
		}

		/// <summary>
		/// The Impcontr and Impenas groups that follow repeat the nullable pair pattern of
		/// Impaltrerit with arguments (15, 2).
		/// </summary>
		private decimal? _impcontrinteg;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impcontrinteg {
			get {
				return this._impcontrinteg;
			}
			set {
				if (!object.Equals(value, this._impcontrinteg)) {
					this.OnPropertyChanging(Informations.Impcontrinteg);
					this._impcontrinteg = value;
					this.OnPropertyChanged(Informations.Impcontrinteg);
				}
			}
		}

		private decimal? _impcontrintegVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpcontrintegVal {
			get {
				return this._impcontrintegVal;
			}
			set {
				if (!object.Equals(value, this._impcontrintegVal)) {
					this.OnPropertyChanging(Informations.ImpcontrintegVal);
					this._impcontrintegVal = value;
					this.OnPropertyChanged(Informations.ImpcontrintegVal);
				}
			}
		}

		private decimal? _impcontrprevazie;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impcontrprevazie {
			get {
				return this._impcontrprevazie;
			}
			set {
				if (!object.Equals(value, this._impcontrprevazie)) {
					this.OnPropertyChanging(Informations.Impcontrprevazie);
					this._impcontrprevazie = value;
					this.OnPropertyChanged(Informations.Impcontrprevazie);
				}
			}
		}

		private decimal? _impcontrprevazieVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpcontrprevazieVal {
			get {
				return this._impcontrprevazieVal;
			}
			set {
				if (!object.Equals(value, this._impcontrprevazieVal)) {
					this.OnPropertyChanging(Informations.ImpcontrprevazieVal);
					this._impcontrprevazieVal = value;
					this.OnPropertyChanged(Informations.ImpcontrprevazieVal);
				}
			}
		}

		private decimal? _impcontrprevperc;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impcontrprevperc {
			get {
				return this._impcontrprevperc;
			}
			set {
				if (!object.Equals(value, this._impcontrprevperc)) {
					this.OnPropertyChanging(Informations.Impcontrprevperc);
					this._impcontrprevperc = value;
					this.OnPropertyChanged(Informations.Impcontrprevperc);
				}
			}
		}

		private decimal? _impcontrprevpercVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpcontrprevpercVal {
			get {
				return this._impcontrprevpercVal;
			}
			set {
				if (!object.Equals(value, this._impcontrprevpercVal)) {
					this.OnPropertyChanging(Informations.ImpcontrprevpercVal);
					this._impcontrprevpercVal = value;
					this.OnPropertyChanged(Informations.ImpcontrprevpercVal);
				}
			}
		}

		private decimal? _impenasage;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impenasage {
			get {
				return this._impenasage;
			}
			set {
				if (!object.Equals(value, this._impenasage)) {
					this.OnPropertyChanging(Informations.Impenasage);
					this._impenasage = value;
					this.OnPropertyChanged(Informations.Impenasage);
				}
			}
		}

		private decimal? _impenasageVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpenasageVal {
			get {
				return this._impenasageVal;
			}
			set {
				if (!object.Equals(value, this._impenasageVal)) {
					this.OnPropertyChanging(Informations.ImpenasageVal);
					this._impenasageVal = value;
					this.OnPropertyChanged(Informations.ImpenasageVal);
				}
			}
		}

		private decimal? _impenasazie;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impenasazie {
			get {
				return this._impenasazie;
			}
			set {
				if (!object.Equals(value, this._impenasazie)) {
					this.OnPropertyChanging(Informations.Impenasazie);
					this._impenasazie = value;
					this.OnPropertyChanged(Informations.Impenasazie);
				}
			}
		}

		private decimal? _impenasazieVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpenasazieVal {
			get {
				return this._impenasazieVal;
			}
			set {
				if (!object.Equals(value, this._impenasazieVal)) {
					this.OnPropertyChanging(Informations.ImpenasazieVal);
					this._impenasazieVal = value;
					this.OnPropertyChanged(Informations.ImpenasazieVal);
				}
			}
		}

		/// <summary>
		/// Declared with arguments (10, 2), a narrower pair than the (15, 2) amounts around it;
		/// Ivaomag below uses the same pair.
		/// </summary>
		private decimal _imponibomag;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Imponibomag {
			get {
				return this._imponibomag;
			}
			set {
				if (!object.Equals(value, this._imponibomag)) {
					this.OnPropertyChanging(Informations.Imponibomag);
					this._imponibomag = value;
					this.OnPropertyChanged(Informations.Imponibomag);
				}
			}
		}

		private decimal? _imponibomagVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? ImponibomagVal {
			get {
				return this._imponibomagVal;
			}
			set {
				if (!object.Equals(value, this._imponibomagVal)) {
					this.OnPropertyChanging(Informations.ImponibomagVal);
					this._imponibomagVal = value;
					this.OnPropertyChanged(Informations.ImponibomagVal);
				}
			}
		}

		/// <summary>
		/// Nullable pair again, with (15, 2) like the Impcontr group.
		/// </summary>
		private decimal? _impritacc;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Impritacc {
			get {
				return this._impritacc;
			}
			set {
				if (!object.Equals(value, this._impritacc)) {
					this.OnPropertyChanging(Informations.Impritacc);
					this._impritacc = value;
					this.OnPropertyChanged(Informations.Impritacc);
				}
			}
		}

		private decimal? _impritaccVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? ImpritaccVal {
			get {
				return this._impritaccVal;
			}
			set {
				if (!object.Equals(value, this._impritaccVal)) {
					this.OnPropertyChanging(Informations.ImpritaccVal);
					this._impritaccVal = value;
					this.OnPropertyChanged(Informations.ImpritaccVal);
				}
			}
		}

		private decimal _ivaomag;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Ivaomag {
			get {
				return this._ivaomag;
			}
			set {
				if (!object.Equals(value, this._ivaomag)) {
					this.OnPropertyChanging(Informations.Ivaomag);
					this._ivaomag = value;
					this.OnPropertyChanged(Informations.Ivaomag);
				}
			}
		}

		private decimal? _ivaomagVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? IvaomagVal {
			get {
				return this._ivaomagVal;
			}
			set {
				if (!object.Equals(value, this._ivaomagVal)) {
					this.OnPropertyChanging(Informations.IvaomagVal);
					this._ivaomagVal = value;
					this.OnPropertyChanged(Informations.IvaomagVal);
				}
			}
		}

		/// <summary>
		/// The one amount with no Val companion: Informations and DatabaseInformations list only
		/// Marginedocumento itself.
		/// </summary>
		private decimal _marginedocumento;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Marginedocumento {
			get {
				return this._marginedocumento;
			}
			set {
				if (!object.Equals(value, this._marginedocumento)) {
					this.OnPropertyChanging(Informations.Marginedocumento);
					this._marginedocumento = value;
					this.OnPropertyChanged(Informations.Marginedocumento);
				}
			}
		}

		/// <summary>
		/// Local copy of the second key part, with the same parent-first rule as _ditta; null until
		/// set by a parent, the key, or deserialization.
		/// </summary>
		private string _numReg;
		[DataMember]
		[Mandatory()]
		[MaxTextLength(12)]
		internal string NumReg {
			get {
				// While attached, the value is the parent's property named by Informations.NumReg
				// cast to string; a non-string value there makes the cast throw, and a null there
				// is returned as null.
				if (this.Parent != null)
        		{
        			string parentProp = (string)this.Parent.GetPropertyValue(Informations.NumReg);
        			return (string)this.Parent.GetPropertyValue(Informations.NumReg);
        		}

				return this._numReg;
			}
			// Same two paths as the Ditta setter: detached and changed notifies and updates the
			// key, otherwise the field is written silently.
			private set {
				if (!object.Equals(value, this._numReg) && this.Parent == null)
				{
					this.OnPropertyChanging(Informations.NumReg);
					this._numReg = value;
					// Goes through the key's NumReg setter, which can call back into this setter
					// through the key's owner; the repeated call finds the value already stored
					// and takes the silent branch, ending the loop.
					this.CurrentKey.NumReg = value;
					this.OnPropertyChanged(Informations.NumReg);
				}
				else
					this._numReg = value;
			}
		}

		/// <summary>
		/// From here the Sc amounts use arguments (10, 2): this pair is nullable, while Scimpcassa,
		/// Scimpmerce and Scimpretroatt below are non-nullable with nullable Val companions.
		/// </summary>
		private decimal? _scimpart26;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Scimpart26 {
			get {
				return this._scimpart26;
			}
			set {
				if (!object.Equals(value, this._scimpart26)) {
					this.OnPropertyChanging(Informations.Scimpart26);
					this._scimpart26 = value;
					this.OnPropertyChanged(Informations.Scimpart26);
				}
			}
		}

		private decimal? _scimpart26Val;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Scimpart26Val {
			get {
				return this._scimpart26Val;
			}
			set {
				if (!object.Equals(value, this._scimpart26Val)) {
					this.OnPropertyChanging(Informations.Scimpart26Val);
					this._scimpart26Val = value;
					this.OnPropertyChanged(Informations.Scimpart26Val);
				}
			}
		}

		private decimal _scimpcassa;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Scimpcassa {
			get {
				return this._scimpcassa;
			}
			set {
				if (!object.Equals(value, this._scimpcassa)) {
					this.OnPropertyChanging(Informations.Scimpcassa);
					this._scimpcassa = value;
					this.OnPropertyChanged(Informations.Scimpcassa);
				}
			}
		}

		private decimal? _scimpcassaVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? ScimpcassaVal {
			get {
				return this._scimpcassaVal;
			}
			set {
				if (!object.Equals(value, this._scimpcassaVal)) {
					this.OnPropertyChanging(Informations.ScimpcassaVal);
					this._scimpcassaVal = value;
					this.OnPropertyChanged(Informations.ScimpcassaVal);
				}
			}
		}

		private decimal _scimpmerce;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Scimpmerce {
			get {
				return this._scimpmerce;
			}
			set {
				if (!object.Equals(value, this._scimpmerce)) {
					this.OnPropertyChanging(Informations.Scimpmerce);
					this._scimpmerce = value;
					this.OnPropertyChanged(Informations.Scimpmerce);
				}
			}
		}

		private decimal? _scimpmerceVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? ScimpmerceVal {
			get {
				return this._scimpmerceVal;
			}
			set {
				if (!object.Equals(value, this._scimpmerceVal)) {
					this.OnPropertyChanging(Informations.ScimpmerceVal);
					this._scimpmerceVal = value;
					this.OnPropertyChanged(Informations.ScimpmerceVal);
				}
			}
		}

		private decimal _scimpretroatt;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Scimpretroatt {
			get {
				return this._scimpretroatt;
			}
			set {
				if (!object.Equals(value, this._scimpretroatt)) {
					this.OnPropertyChanging(Informations.Scimpretroatt);
					this._scimpretroatt = value;
					this.OnPropertyChanged(Informations.Scimpretroatt);
				}
			}
		}

		private decimal? _scimpretroattVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? ScimpretroattVal {
			get {
				return this._scimpretroattVal;
			}
			set {
				if (!object.Equals(value, this._scimpretroattVal)) {
					this.OnPropertyChanging(Informations.ScimpretroattVal);
					this._scimpretroattVal = value;
					this.OnPropertyChanged(Informations.ScimpretroattVal);
				}
			}
		}

		/// <summary>
		/// The Scper properties are rates with argument pair (6, 3), the only properties in this
		/// class with three decimal places, and none has a Val companion.
		/// </summary>
		private decimal? _scpercart26;
		[DataMember]
		[WellFormedNumber(6, 3)]
		public decimal? Scpercart26 {
			get {
				return this._scpercart26;
			}
			set {
				if (!object.Equals(value, this._scpercart26)) {
					this.OnPropertyChanging(Informations.Scpercart26);
					this._scpercart26 = value;
					this.OnPropertyChanged(Informations.Scpercart26);
				}
			}
		}

		/// <summary>
		/// Scpercassa1, Scpercassa2, the three Scpermerce values and Scperretroatt are non-nullable
		/// and Mandatory; Scpercart26, Scpercassapag, Scpermercl and the two Scpermerpag values are
		/// nullable.
		/// </summary>
		private decimal _scpercassa1;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scpercassa1 {
			get {
				return this._scpercassa1;
			}
			set {
				if (!object.Equals(value, this._scpercassa1)) {
					this.OnPropertyChanging(Informations.Scpercassa1);
					this._scpercassa1 = value;
					this.OnPropertyChanged(Informations.Scpercassa1);
				}
			}
		}

		private decimal _scpercassa2;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scpercassa2 {
			get {
				return this._scpercassa2;
			}
			set {
				if (!object.Equals(value, this._scpercassa2)) {
					this.OnPropertyChanging(Informations.Scpercassa2);
					this._scpercassa2 = value;
					this.OnPropertyChanged(Informations.Scpercassa2);
				}
			}
		}

		private decimal? _scpercassapag;
		[DataMember]
		[WellFormedNumber(6, 3)]
		public decimal? Scpercassapag {
			get {
				return this._scpercassapag;
			}
			set {
				if (!object.Equals(value, this._scpercassapag)) {
					this.OnPropertyChanging(Informations.Scpercassapag);
					this._scpercassapag = value;
					this.OnPropertyChanged(Informations.Scpercassapag);
				}
			}
		}

		private decimal _scpermerce1;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scpermerce1 {
			get {
				return this._scpermerce1;
			}
			set {
				if (!object.Equals(value, this._scpermerce1)) {
					this.OnPropertyChanging(Informations.Scpermerce1);
					this._scpermerce1 = value;
					this.OnPropertyChanged(Informations.Scpermerce1);
				}
			}
		}

		private decimal _scpermerce2;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scpermerce2 {
			get {
				return this._scpermerce2;
			}
			set {
				if (!object.Equals(value, this._scpermerce2)) {
					this.OnPropertyChanging(Informations.Scpermerce2);
					this._scpermerce2 = value;
					this.OnPropertyChanged(Informations.Scpermerce2);
				}
			}
		}

		private decimal _scpermerce3;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scpermerce3 {
			get {
				return this._scpermerce3;
			}
			set {
				if (!object.Equals(value, this._scpermerce3)) {
					this.OnPropertyChanging(Informations.Scpermerce3);
					this._scpermerce3 = value;
					this.OnPropertyChanged(Informations.Scpermerce3);
				}
			}
		}

		/// <summary>
		/// Nullable rate: reading it on a new instance yields null, not 0.
		/// </summary>
		private decimal? _scpermercl;
		[DataMember]
		[WellFormedNumber(6, 3)]
		public decimal? Scpermercl {
			get {
				return this._scpermercl;
			}
			set {
				if (!object.Equals(value, this._scpermercl)) {
					this.OnPropertyChanging(Informations.Scpermercl);
					this._scpermercl = value;
					this.OnPropertyChanged(Informations.Scpermercl);
				}
			}
		}

		private decimal? _scpermerpag1;
		[DataMember]
		[WellFormedNumber(6, 3)]
		public decimal? Scpermerpag1 {
			get {
				return this._scpermerpag1;
			}
			set {
				if (!object.Equals(value, this._scpermerpag1)) {
					this.OnPropertyChanging(Informations.Scpermerpag1);
					this._scpermerpag1 = value;
					this.OnPropertyChanged(Informations.Scpermerpag1);
				}
			}
		}

		private decimal? _scpermerpag2;
		[DataMember]
		[WellFormedNumber(6, 3)]
		public decimal? Scpermerpag2 {
			get {
				return this._scpermerpag2;
			}
			set {
				if (!object.Equals(value, this._scpermerpag2)) {
					this.OnPropertyChanging(Informations.Scpermerpag2);
					this._scpermerpag2 = value;
					this.OnPropertyChanged(Informations.Scpermerpag2);
				}
			}
		}

		private decimal _scperretroatt;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(6, 3)]
		public decimal Scperretroatt {
			get {
				return this._scperretroatt;
			}
			set {
				if (!object.Equals(value, this._scperretroatt)) {
					this.OnPropertyChanging(Informations.Scperretroatt);
					this._scperretroatt = value;
					this.OnPropertyChanged(Informations.Scperretroatt);
				}
			}
		}

		/// <summary>
		/// The Tot amounts return to the non-nullable plus nullable Val pattern with (15, 2), up to
		/// Totnettomerce.
		/// </summary>
		private decimal _totapagare;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totapagare {
			get {
				return this._totapagare;
			}
			set {
				if (!object.Equals(value, this._totapagare)) {
					this.OnPropertyChanging(Informations.Totapagare);
					this._totapagare = value;
					this.OnPropertyChanged(Informations.Totapagare);
				}
			}
		}

		private decimal? _totapagareVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotapagareVal {
			get {
				return this._totapagareVal;
			}
			set {
				if (!object.Equals(value, this._totapagareVal)) {
					this.OnPropertyChanging(Informations.TotapagareVal);
					this._totapagareVal = value;
					this.OnPropertyChanged(Informations.TotapagareVal);
				}
			}
		}

		private decimal _totcosto;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totcosto {
			get {
				return this._totcosto;
			}
			set {
				if (!object.Equals(value, this._totcosto)) {
					this.OnPropertyChanging(Informations.Totcosto);
					this._totcosto = value;
					this.OnPropertyChanged(Informations.Totcosto);
				}
			}
		}

		private decimal? _totcostoVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotcostoVal {
			get {
				return this._totcostoVal;
			}
			set {
				if (!object.Equals(value, this._totcostoVal)) {
					this.OnPropertyChanging(Informations.TotcostoVal);
					this._totcostoVal = value;
					this.OnPropertyChanged(Informations.TotcostoVal);
				}
			}
		}

		private decimal _totdocumento;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totdocumento {
			get {
				return this._totdocumento;
			}
			set {
				if (!object.Equals(value, this._totdocumento)) {
					this.OnPropertyChanging(Informations.Totdocumento);
					this._totdocumento = value;
					this.OnPropertyChanged(Informations.Totdocumento);
				}
			}
		}

		private decimal? _totdocumentoVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotdocumentoVal {
			get {
				return this._totdocumentoVal;
			}
			set {
				if (!object.Equals(value, this._totdocumentoVal)) {
					this.OnPropertyChanging(Informations.TotdocumentoVal);
					this._totdocumentoVal = value;
					this.OnPropertyChanged(Informations.TotdocumentoVal);
				}
			}
		}

		private decimal _totimponibile;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totimponibile {
			get {
				return this._totimponibile;
			}
			set {
				if (!object.Equals(value, this._totimponibile)) {
					this.OnPropertyChanging(Informations.Totimponibile);
					this._totimponibile = value;
					this.OnPropertyChanged(Informations.Totimponibile);
				}
			}
		}

		private decimal? _totimponibileVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotimponibileVal {
			get {
				return this._totimponibileVal;
			}
			set {
				if (!object.Equals(value, this._totimponibileVal)) {
					this.OnPropertyChanging(Informations.TotimponibileVal);
					this._totimponibileVal = value;
					this.OnPropertyChanged(Informations.TotimponibileVal);
				}
			}
		}

		private decimal _totiva;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totiva {
			get {
				return this._totiva;
			}
			set {
				if (!object.Equals(value, this._totiva)) {
					this.OnPropertyChanging(Informations.Totiva);
					this._totiva = value;
					this.OnPropertyChanged(Informations.Totiva);
				}
			}
		}

		private decimal? _totivaVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotivaVal {
			get {
				return this._totivaVal;
			}
			set {
				if (!object.Equals(value, this._totivaVal)) {
					this.OnPropertyChanging(Informations.TotivaVal);
					this._totivaVal = value;
					this.OnPropertyChanged(Informations.TotivaVal);
				}
			}
		}

		private decimal _totlordomerce;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totlordomerce {
			get {
				return this._totlordomerce;
			}
			set {
				if (!object.Equals(value, this._totlordomerce)) {
					this.OnPropertyChanging(Informations.Totlordomerce);
					this._totlordomerce = value;
					this.OnPropertyChanged(Informations.Totlordomerce);
				}
			}
		}

		private decimal? _totlordomerceVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotlordomerceVal {
			get {
				return this._totlordomerceVal;
			}
			set {
				if (!object.Equals(value, this._totlordomerceVal)) {
					this.OnPropertyChanging(Informations.TotlordomerceVal);
					this._totlordomerceVal = value;
					this.OnPropertyChanged(Informations.TotlordomerceVal);
				}
			}
		}

		/// <summary>
		/// Totmerce1 to Totmerce4 are four parallel amounts, each with its own Val companion and
		/// its own notification name.
		/// </summary>
		private decimal _totmerce1;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totmerce1 {
			get {
				return this._totmerce1;
			}
			set {
				if (!object.Equals(value, this._totmerce1)) {
					this.OnPropertyChanging(Informations.Totmerce1);
					this._totmerce1 = value;
					this.OnPropertyChanged(Informations.Totmerce1);
				}
			}
		}

		private decimal? _totmerce1Val;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Totmerce1Val {
			get {
				return this._totmerce1Val;
			}
			set {
				if (!object.Equals(value, this._totmerce1Val)) {
					this.OnPropertyChanging(Informations.Totmerce1Val);
					this._totmerce1Val = value;
					this.OnPropertyChanged(Informations.Totmerce1Val);
				}
			}
		}

		private decimal _totmerce2;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totmerce2 {
			get {
				return this._totmerce2;
			}
			set {
				if (!object.Equals(value, this._totmerce2)) {
					this.OnPropertyChanging(Informations.Totmerce2);
					this._totmerce2 = value;
					this.OnPropertyChanged(Informations.Totmerce2);
				}
			}
		}

		private decimal? _totmerce2Val;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Totmerce2Val {
			get {
				return this._totmerce2Val;
			}
			set {
				if (!object.Equals(value, this._totmerce2Val)) {
					this.OnPropertyChanging(Informations.Totmerce2Val);
					this._totmerce2Val = value;
					this.OnPropertyChanged(Informations.Totmerce2Val);
				}
			}
		}

		private decimal _totmerce3;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totmerce3 {
			get {
				return this._totmerce3;
			}
			set {
				if (!object.Equals(value, this._totmerce3)) {
					this.OnPropertyChanging(Informations.Totmerce3);
					this._totmerce3 = value;
					this.OnPropertyChanged(Informations.Totmerce3);
				}
			}
		}

		private decimal? _totmerce3Val;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Totmerce3Val {
			get {
				return this._totmerce3Val;
			}
			set {
				if (!object.Equals(value, this._totmerce3Val)) {
					this.OnPropertyChanging(Informations.Totmerce3Val);
					this._totmerce3Val = value;
					this.OnPropertyChanged(Informations.Totmerce3Val);
				}
			}
		}

		private decimal _totmerce4;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totmerce4 {
			get {
				return this._totmerce4;
			}
			set {
				if (!object.Equals(value, this._totmerce4)) {
					this.OnPropertyChanging(Informations.Totmerce4);
					this._totmerce4 = value;
					this.OnPropertyChanged(Informations.Totmerce4);
				}
			}
		}

		private decimal? _totmerce4Val;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? Totmerce4Val {
			get {
				return this._totmerce4Val;
			}
			set {
				if (!object.Equals(value, this._totmerce4Val)) {
					this.OnPropertyChanging(Informations.Totmerce4Val);
					this._totmerce4Val = value;
					this.OnPropertyChanged(Informations.Totmerce4Val);
				}
			}
		}

		/// <summary>
		/// Last of the (15, 2) Tot amounts.
		/// </summary>
		private decimal _totnettomerce;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(15, 2)]
		public decimal Totnettomerce {
			get {
				return this._totnettomerce;
			}
			set {
				if (!object.Equals(value, this._totnettomerce)) {
					this.OnPropertyChanging(Informations.Totnettomerce);
					this._totnettomerce = value;
					this.OnPropertyChanged(Informations.Totnettomerce);
				}
			}
		}

		private decimal? _totnettomerceVal;
		[DataMember]
		[WellFormedNumber(15, 2)]
		public decimal? TotnettomerceVal {
			get {
				return this._totnettomerceVal;
			}
			set {
				if (!object.Equals(value, this._totnettomerceVal)) {
					this.OnPropertyChanging(Informations.TotnettomerceVal);
					this._totnettomerceVal = value;
					this.OnPropertyChanged(Informations.TotnettomerceVal);
				}
			}
		}

		/// <summary>
		/// Totspbolli, Totspinc and Totspvar1 to Totspvar4 use the narrower (10, 2) pair, for both
		/// the plain amount and its Val companion.
		/// </summary>
		private decimal _totspbolli;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspbolli {
			get {
				return this._totspbolli;
			}
			set {
				if (!object.Equals(value, this._totspbolli)) {
					this.OnPropertyChanging(Informations.Totspbolli);
					this._totspbolli = value;
					this.OnPropertyChanged(Informations.Totspbolli);
				}
			}
		}

		private decimal? _totspbolliVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? TotspbolliVal {
			get {
				return this._totspbolliVal;
			}
			set {
				if (!object.Equals(value, this._totspbolliVal)) {
					this.OnPropertyChanging(Informations.TotspbolliVal);
					this._totspbolliVal = value;
					this.OnPropertyChanged(Informations.TotspbolliVal);
				}
			}
		}

		private decimal _totspinc;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspinc {
			get {
				return this._totspinc;
			}
			set {
				if (!object.Equals(value, this._totspinc)) {
					this.OnPropertyChanging(Informations.Totspinc);
					this._totspinc = value;
					this.OnPropertyChanged(Informations.Totspinc);
				}
			}
		}

		private decimal? _totspincVal;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? TotspincVal {
			get {
				return this._totspincVal;
			}
			set {
				if (!object.Equals(value, this._totspincVal)) {
					this.OnPropertyChanging(Informations.TotspincVal);
					this._totspincVal = value;
					this.OnPropertyChanged(Informations.TotspincVal);
				}
			}
		}

		/// <summary>
		/// Four parallel amounts; like the others they raise notifications under their own
		/// Informations names only.
		/// </summary>
		private decimal _totspvar1;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspvar1 {
			get {
				return this._totspvar1;
			}
			set {
				if (!object.Equals(value, this._totspvar1)) {
					this.OnPropertyChanging(Informations.Totspvar1);
					this._totspvar1 = value;
					this.OnPropertyChanged(Informations.Totspvar1);
				}
			}
		}

		private decimal? _totspvar1Val;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Totspvar1Val {
			get {
				return this._totspvar1Val;
			}
			set {
				if (!object.Equals(value, this._totspvar1Val)) {
					this.OnPropertyChanging(Informations.Totspvar1Val);
					this._totspvar1Val = value;
					this.OnPropertyChanged(Informations.Totspvar1Val);
				}
			}
		}

		private decimal _totspvar2;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspvar2 {
			get {
				return this._totspvar2;
			}
			set {
				if (!object.Equals(value, this._totspvar2)) {
					this.OnPropertyChanging(Informations.Totspvar2);
					this._totspvar2 = value;
					this.OnPropertyChanged(Informations.Totspvar2);
				}
			}
		}

		private decimal? _totspvar2Val;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Totspvar2Val {
			get {
				return this._totspvar2Val;
			}
			set {
				if (!object.Equals(value, this._totspvar2Val)) {
					this.OnPropertyChanging(Informations.Totspvar2Val);
					this._totspvar2Val = value;
					this.OnPropertyChanged(Informations.Totspvar2Val);
				}
			}
		}

		private decimal _totspvar3;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspvar3 {
			get {
				return this._totspvar3;
			}
			set {
				if (!object.Equals(value, this._totspvar3)) {
					this.OnPropertyChanging(Informations.Totspvar3);
					this._totspvar3 = value;
					this.OnPropertyChanged(Informations.Totspvar3);
				}
			}
		}

		private decimal? _totspvar3Val;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Totspvar3Val {
			get {
				return this._totspvar3Val;
			}
			set {
				if (!object.Equals(value, this._totspvar3Val)) {
					this.OnPropertyChanging(Informations.Totspvar3Val);
					this._totspvar3Val = value;
					this.OnPropertyChanged(Informations.Totspvar3Val);
				}
			}
		}

		private decimal _totspvar4;
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 2)]
		public decimal Totspvar4 {
			get {
				return this._totspvar4;
			}
			set {
				if (!object.Equals(value, this._totspvar4)) {
					this.OnPropertyChanging(Informations.Totspvar4);
					this._totspvar4 = value;
					this.OnPropertyChanged(Informations.Totspvar4);
				}
			}
		}

		/// <summary>
		/// Final nullable companion; it follows the same null-versus-0 change rule as every other
		/// Val property.
		/// </summary>
		private decimal? _totspvar4Val;
		[DataMember]
		[WellFormedNumber(10, 2)]
		public decimal? Totspvar4Val {
			get {
				return this._totspvar4Val;
			}
			set {
				if (!object.Equals(value, this._totspvar4Val)) {
					this.OnPropertyChanging(Informations.Totspvar4Val);
					this._totspvar4Val = value;
					this.OnPropertyChanged(Informations.Totspvar4Val);
				}
			}
		}

		/// <summary>
		/// Typed view of the key that BaseEntity keeps through IEntityWithKey; the cast fails if
		/// that key is of another type, which CreateKey below avoids by always building a
		/// TotaleDocumentoMGKey.
		/// </summary>
		public TotaleDocumentoMG.TotaleDocumentoMGKey CurrentKey { get { return (TotaleDocumentoMG.TotaleDocumentoMGKey)((IEntityWithKey)this).CurrentKey; } }

		/// <summary>
		/// Serialized with the entity; with IsReference on both classes a parent that points back
		/// at this entity is written once and referenced.
		/// </summary>
		[DataMember]
		public DocumentoTestataMG Parent {
			// The as cast means a ParentEntity of any other type reads as null here, and then
			// Ditta and NumReg fall back to their local fields.
			get { return ((IEntity)this).ParentEntity as DocumentoTestataMG; }
			set {
				// Reassigning the same parent raises nothing and does not re-copy the key values.
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging(Informations.Parent);
					((IEntity)this).ParentEntity = value;
					// Both key parts are copied from the new parent into the local fields. Because
					// ParentEntity is already set, the private setters take their silent branch:
					// no notifications and no key update. Setting Parent to null copies nothing,
					// so the last copied values remain and the getters return them from then on.
					if (value != null)
					{
						this.Ditta = (decimal)this.Parent.GetPropertyValue(Informations.Ditta);
						this.NumReg = (string)this.Parent.GetPropertyValue(Informations.NumReg);
					}
					// Raised after the key values are copied, so a listener reading Ditta or
					// NumReg sees the new parent's values.
					this.OnPropertyChanged(Informations.Parent);
				}
			}
		}
		
		/// <summary>
		/// Equality is layered: the base check must pass, then the key pair must match, then the
		/// base check for added items, and finally an optional extension hook.
		/// </summary>
		public override bool Equals(object obj) {
			// A failing base check ends the comparison before the cast below runs.
			if (base.Equals(obj) == false) return false;
			// The cast runs only after base.Equals has returned true.
			TotaleDocumentoMG other = (TotaleDocumentoMG)obj;
			// Both sides use their getters, so an attached entity compares by its parent's value;
			// an attached and a detached entity with the same numbers compare equal on this step.
			if (!object.Equals(this.Ditta, other.Ditta)) return false;
			// object.Equals treats two null NumReg values as equal and null against text as
			// different.
			if (!object.Equals(this.NumReg, other.NumReg)) return false;
			
			// Applied only after both key parts match, so two entities with different keys never
			// reach it.
			if (!base.CustomEqualityEvaluationForAddedItems(other))
				return false;
			
			// When the runtime type implements the extension interface, its result replaces the
			// final true; otherwise matching keys plus the base checks are enough.
			if (this is ICanExtendEntityEquals<TotaleDocumentoMG>)
				return ((ICanExtendEntityEquals<TotaleDocumentoMG>)this).ExtendEquals(other);
			return true;
		}
		
		/// <summary>
		/// Built from the same key pair as Equals, so entities that Equals treats as equal by key
		/// get equal hashes. The hash changes whenever Ditta or NumReg changes, including by
		/// attaching a different parent, so an entity should not be rekeyed while it sits in a
		/// hashed collection.
		/// </summary>
		public override int GetHashCode() {
			// A null NumReg contributes 0, so the hash is then just Ditta's hash. XOR also means
			// the two parts add no ordering, so differing pairs can collide.
			int result = this.Ditta.GetHashCode() ^ (this.NumReg != null ? this.NumReg.GetHashCode() : 0);
			// Mixes in the extension hash when the extension interface is implemented, matching
			// the extra check in Equals.
			if (this is ICanExtendEntityEquals<TotaleDocumentoMG>)
				result = result ^ ((ICanExtendEntityEquals<TotaleDocumentoMG>)this).ExtendGetHashCode();
			return result;
		}
		
		/// <summary>
		/// The casts to object avoid calling this operator recursively. Two nulls are equal; a null
		/// left side equals only a null right side.
		/// </summary>
		public static bool operator ==(TotaleDocumentoMG obj, TotaleDocumentoMG other) {
			if ((object)obj == null)
				return (object)other == null;
			// A non-null left side delegates to Equals, so the right side's null handling is
			// whatever base.Equals does with null.
			return obj.Equals(other);
		}

		/// <summary>
		/// Defined as the negation of ==, so the two operators always disagree.
		/// </summary>
		public static bool operator !=(TotaleDocumentoMG obj, TotaleDocumentoMG other) {
			return !(obj == other);
		}
		
		/// <summary>
		/// Creates a key with no owner entity; its Ditta and NumReg read and write only the key's
		/// own fields until something binds it.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new TotaleDocumentoMG.TotaleDocumentoMGKey();
		}
		
		/// <summary>
		/// Creates a key bound to the given entity; the cast throws if that entity is not a
		/// TotaleDocumentoMG.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new TotaleDocumentoMG.TotaleDocumentoMGKey((TotaleDocumentoMG)currentEntity);
		}

		#region Key
		/// <summary>
		/// Composite key of Ditta and NumReg. When it has an owner entity it reads through to that
		/// entity, so key and entity cannot drift apart; without an owner it holds the values
		/// itself.
		/// </summary>
		[DataContract(IsReference=true)]
		public class TotaleDocumentoMGKey : BaseKey
		{
			public TotaleDocumentoMGKey() : base() {}
			/// <summary>
			/// The owner is handed to BaseKey, which exposes it as EntityOwner for the properties
			/// below.
			/// </summary>
			public TotaleDocumentoMGKey(TotaleDocumentoMG currentEntity) : base(currentEntity) {}
			private decimal _ditta;
			[DataMember]
			public decimal Ditta
			{
				// With an owner, the result follows the owner's getter and so the owner's parent,
				// if any; the local field is ignored while an owner exists.
				get { return this.EntityOwner != null ? ((TotaleDocumentoMG)this.EntityOwner).Ditta : this._ditta; }
				// The local field is written first and then the owner updated. The owner's private
				// Ditta setter is reachable from this nested class, and when detached it calls
				// back into this setter once; the second pass finds the owner's value unchanged
				// and stops.
				set { this._ditta = value; if (this.EntityOwner != null) ((TotaleDocumentoMG)this.EntityOwner).Ditta = value; }
			}
			/// <summary>
			/// Local copy of NumReg used only while the key has no owner entity.
			/// </summary>
			private string _numReg;
			[DataMember]
			public string NumReg
			{
				// Same owner-first read as Ditta, so an owned key whose entity is attached reports
				// the parent's NumReg.
				get { return this.EntityOwner != null ? ((TotaleDocumentoMG)this.EntityOwner).NumReg : this._numReg; }
				// Mirrors the Ditta setter: stores locally, then pushes to the owner, which
				// re-enters once and then settles.
				set { this._numReg = value; if (this.EntityOwner != null) ((TotaleDocumentoMG)this.EntityOwner).NumReg = value; }
			}
		}
		#endregion
	}
}
