/*
 * Represents one reference record of a document line, mapped to table DO33_DOCCORPORIF and
 * optionally attached to a DocumentoCorpoMG parent. Public properties keep a backing field and
 * raise the base change notifications only when an assignment actually changes the value. Three of
 * the four key parts (DittaCg18, NumregCo99, ProgRiga) are read from the parent while one is
 * attached and from local fields otherwise. The nested key class reads and writes these parts
 * through its owning entity. Equality and hashing use the four key parts, then the base hooks and
 * an optional ICanExtendEntityEquals extension.
 */
namespace SolraDex.Alyante.MG_Documenti
{
	using System;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using System.Runtime.Serialization;

	[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
	[MetadataType(typeof(DocumentoCorpoRiferimentoMG_Validations))]
	public partial class DocumentoCorpoRiferimentoMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoRiferimentoMG.DocumentoCorpoRiferimentoMGKey>
	{
		/// <summary>
		/// Property-name strings passed to OnPropertyChanging and OnPropertyChanged. Each constant
		/// equals its property's name, so notifications name the real member. Parent has an entry
		/// here but no column below, because it is a relationship, not a stored value.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "DocumentoCorpoRiferimentoMG";
			public const string EntitySetName = "DocumentoCorpoRiferimentoMGSet";
			public const string Collimov = "Collimov";
			public const string Datansconf = "Datansconf";
			public const string Datansdoc = "Datansdoc";
			public const string Datavsconf = "Datavsconf";
			public const string Datavsdoc = "Datavsdoc";
			public const string DittaCg18 = "DittaCg18";
			public const string FasePd12 = "FasePd12";
			public const string FlgAggprescvar = "FlgAggprescvar";
			public const string FlgAggqtatrasf = "FlgAggqtatrasf";
			public const string FlgNonpiuevpdc = "FlgNonpiuevpdc";
			public const string FlgNsdocbis = "FlgNsdocbis";
			public const string FlgStornoqtaval = "FlgStornoqtaval";
			public const string IndAggdocorigine = "IndAggdocorigine";
			public const string IndQtaordres = "IndQtaordres";
			public const string IndStipodoc = "IndStipodoc";
			public const string IndTipodoc = "IndTipodoc";
			public const string Notensdoc = "Notensdoc";
			public const string Notevsdoc = "Notevsdoc";
			public const string Numnsdoc = "Numnsdoc";
			public const string NumregCo99 = "NumregCo99";
			public const string NumregpadreCo99 = "NumregpadreCo99";
			public const string NumregrifCo99 = "NumregrifCo99";
			public const string Numvsdoc = "Numvsdoc";
			public const string ProgPdcDo65 = "ProgPdcDo65";
			public const string ProgPdcrifDo65 = "ProgPdcrifDo65";
			public const string ProgRif = "ProgRif";
			public const string ProgRiga = "ProgRiga";
			public const string ProgRigapadreDo30 = "ProgRigapadreDo30";
			public const string ProgRigarifDo30 = "ProgRigarifDo30";
			public const string Qta1mov = "Qta1mov";
			public const string Qta2mov = "Qta2mov";
			public const string Rifnsdoc = "Rifnsdoc";
			public const string Rifvsdoc = "Rifvsdoc";
			public const string Seqfase = "Seqfase";
			public const string Seznsdoc = "Seznsdoc";
			public const string Valoremov = "Valoremov";
			public const string Parent = "Parent";
		}
		
		/// <summary>
		/// Table name and one column name for each stored property. Renaming a property here
		/// changes only the mapping string, not the C# member.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "DO33_DOCCORPORIF";
			public const string Collimov = "DO33_COLLIMOV";
			public const string Datansconf = "DO33_DATANSCONF";
			public const string Datansdoc = "DO33_DATANSDOC";
			public const string Datavsconf = "DO33_DATAVSCONF";
			public const string Datavsdoc = "DO33_DATAVSDOC";
			public const string DittaCg18 = "DO33_DITTA_CG18";
			public const string FasePd12 = "DO33_FASE_PD12";
			public const string FlgAggprescvar = "DO33_FLGAGGPRESCVAR";
			public const string FlgAggqtatrasf = "DO33_FLGAGGQTATRASF";
			public const string FlgNonpiuevpdc = "DO33_FLGNONPIUEVPDC";
			public const string FlgNsdocbis = "DO33_FLGNSDOCBIS";
			public const string FlgStornoqtaval = "DO33_FLGSTORNOQTAVAL";
			public const string IndAggdocorigine = "DO33_INDAGGDOCORIGINE";
			public const string IndQtaordres = "DO33_INDQTAORDRES";
			public const string IndStipodoc = "DO33_INDSTIPODOC";
			public const string IndTipodoc = "DO33_INDTIPODOC";
			public const string Notensdoc = "DO33_NOTENSDOC";
			public const string Notevsdoc = "DO33_NOTEVSDOC";
			public const string Numnsdoc = "DO33_NUMNSDOC";
			public const string NumregCo99 = "DO33_NUMREG_CO99";
			public const string NumregpadreCo99 = "DO33_NUMREGPADRE_CO99";
			public const string NumregrifCo99 = "DO33_NUMREGRIF_CO99";
			public const string Numvsdoc = "DO33_NUMVSDOC";
			public const string ProgPdcDo65 = "DO33_PROGPDC_DO65";
			public const string ProgPdcrifDo65 = "DO33_PROGPDCRIF_DO65";
			public const string ProgRif = "DO33_PROGRIF";
			public const string ProgRiga = "DO33_PROGRIGA";
			public const string ProgRigapadreDo30 = "DO33_PROGRIGAPADRE_DO30";
			public const string ProgRigarifDo30 = "DO33_PROGRIGARIF_DO30";
			public const string Qta1mov = "DO33_QTA1MOV";
			public const string Qta2mov = "DO33_QTA2MOV";
			public const string Rifnsdoc = "DO33_RIFNSDOC";
			public const string Rifvsdoc = "DO33_RIFVSDOC";
			public const string Seqfase = "DO33_SEQFASE";
			public const string Seznsdoc = "DO33_SEZNSDOC";
			public const string Valoremov = "DO33_VALOREMOV";
		}
		
		/// <summary>
		/// Runs once, before the type is first used. It registers a description provider so that
		/// TypeDescriptor reports the attributes declared on
		/// DocumentoCorpoRiferimentoMG_Validations as if they were declared on this class.
		/// </summary>
		static DocumentoCorpoRiferimentoMG() 
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(DocumentoCorpoRiferimentoMG), typeof(DocumentoCorpoRiferimentoMG_Validations)), typeof(DocumentoCorpoRiferimentoMG));
		}
		
		/// <summary>
		/// Backing fields. Every value-type field whose property carries Mandatory is non-nullable,
		/// and every other value-type field is Nullable, so null means that no value was given.
		/// </summary>
		private System.Nullable<decimal> _collimov;
		private System.Nullable<System.DateTime> _datansconf;
		private System.Nullable<System.DateTime> _datansdoc;
		private System.Nullable<System.DateTime> _datavsconf;
		private System.Nullable<System.DateTime> _datavsdoc;
		private decimal _dittaCg18;
		private System.Nullable<decimal> _fasePd12;
		private decimal _flgAggprescvar;
		private byte _flgAggqtatrasf;
		private decimal _flgNonpiuevpdc;
		private System.Nullable<decimal> _flgNsdocbis;
		private byte _flgStornoqtaval;
		private decimal _indAggdocorigine;
		private System.Nullable<byte> _indQtaordres;
		private byte _indStipodoc;
		private byte _indTipodoc;
		private string _notensdoc;
		private string _notevsdoc;
		private System.Nullable<decimal> _numnsdoc;
		private string _numregCo99;
		private string _numregpadreCo99;
		private string _numregrifCo99;
		private string _numvsdoc;
		private System.Nullable<decimal> _progPdcDo65;
		private System.Nullable<decimal> _progPdcrifDo65;
		private decimal _progRif;
		private decimal _progRiga;
		private System.Nullable<decimal> _progRigapadreDo30;
		private System.Nullable<decimal> _progRigarifDo30;
		private System.Nullable<decimal> _qta1mov;
		private System.Nullable<decimal> _qta2mov;
		private string _rifnsdoc;
		private string _rifvsdoc;
		private System.Nullable<decimal> _seqfase;
		private string _seznsdoc;
		private System.Nullable<decimal> _valoremov;
		
		/// <summary>
		/// Leaves every field at its default: numbers 0, nullables and strings null. With no parent
		/// attached, the key parts then read 0, null, 0 and 0.
		/// </summary>
		public DocumentoCorpoRiferimentoMG()
		{
		}
		
		/// <summary>
		/// All plain setters follow this pattern. object.Equals boxes both sides, so null equals
		/// null and decimals compare by value. Assigning 1.50m over 1.5m therefore raises no
		/// events, while assigning null over 1.5m raises Changing before the store and Changed
		/// after it.
		/// </summary>
		[WellFormedNumber(14, 3)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Collimov 
		{ 
			get
			{
				return this._collimov;
			}
			set
			{
				if ((object.Equals(value, this._collimov) == false))
				{
					this.OnPropertyChanging(Informations.Collimov);
					this._collimov = value;
					this.OnPropertyChanged(Informations.Collimov);
				}
			}
		}
		
		/// <summary>
		/// DateTime values compare by ticks, so a value that differs only in the time of day still
		/// counts as a change and raises both notifications.
		/// </summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datansconf 
		{ 
			get
			{
				return this._datansconf;
			}
			set
			{
				if ((object.Equals(value, this._datansconf) == false))
				{
					this.OnPropertyChanging(Informations.Datansconf);
					this._datansconf = value;
					this.OnPropertyChanged(Informations.Datansconf);
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datansdoc 
		{ 
			get
			{
				return this._datansdoc;
			}
			set
			{
				if ((object.Equals(value, this._datansdoc) == false))
				{
					this.OnPropertyChanging(Informations.Datansdoc);
					this._datansdoc = value;
					this.OnPropertyChanged(Informations.Datansdoc);
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datavsconf 
		{ 
			get
			{
				return this._datavsconf;
			}
			set
			{
				if ((object.Equals(value, this._datavsconf) == false))
				{
					this.OnPropertyChanging(Informations.Datavsconf);
					this._datavsconf = value;
					this.OnPropertyChanged(Informations.Datavsconf);
				}
			}
		}
		
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<System.DateTime> Datavsdoc 
		{ 
			get
			{
				return this._datavsdoc;
			}
			set
			{
				if ((object.Equals(value, this._datavsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Datavsdoc);
					this._datavsdoc = value;
					this.OnPropertyChanged(Informations.Datavsdoc);
				}
			}
		}
	
		/// <summary>
		/// Key part that cannot be set publicly. While a Parent is attached, the getter ignores the
		/// field and returns the parent's "Ditta" value. When detached, the getter returns the
		/// field.
		/// </summary>
		[WellFormedNumber(5, 0)]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal decimal DittaCg18 
		{ 
			get
			{
				if ((this.Parent != null))
				{
					// The unboxing cast requires the parent to hand back a boxed decimal. A null
					// or a boxed int would throw at this point rather than return 0.
					decimal _localVarValue = ((decimal)(this.Parent.GetPropertyValue("Ditta")));
					return ((decimal)(_localVarValue));
				}
				return this._dittaCg18;
			}
			private set
			{
				// Notifications and the key update happen only when the entity is detached and the
				// value really differs. Every other assignment falls through to the silent store
				// below.
				if ((((object.Equals(value, this._dittaCg18) == false) 
							&& (this.Parent == null))))
				{
					this.OnPropertyChanging(Informations.DittaCg18);
					this._dittaCg18 = value;
					// The field is assigned before the key is updated. When bound to this entity,
					// the key's setter calls back into this setter, which now sees an equal value
					// and takes the silent branch, ending the round trip after one pass.
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged(Informations.DittaCg18);
				}
				else
				{
					// Reached when attached or when the value is unchanged. The field is stored
					// without events, keeping a snapshot that the getter uses only once Parent is
					// null again.
					this._dittaCg18 = value;
				}
			}
		}
	
		[WellFormedNumber(5, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> FasePd12 
		{ 
			get
			{
				return this._fasePd12;
			}
			set
			{
				if ((object.Equals(value, this._fasePd12) == false))
				{
					this.OnPropertyChanging(Informations.FasePd12);
					this._fasePd12 = value;
					this.OnPropertyChanged(Informations.FasePd12);
				}
			}
		}
		
		[Mandatory()]
		[Flag()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public decimal FlgAggprescvar 
		{ 
			get
			{
				return this._flgAggprescvar;
			}
			set
			{
				if ((object.Equals(value, this._flgAggprescvar) == false))
				{
					this.OnPropertyChanging(Informations.FlgAggprescvar);
					this._flgAggprescvar = value;
					this.OnPropertyChanged(Informations.FlgAggprescvar);
				}
			}
		}
		
		/// <summary>
		/// A byte flag, unlike FlgAggprescvar and FlgNonpiuevpdc, which are decimal. Values
		/// assigned here must fit 0 to 255.
		/// </summary>
		[Flag()]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public byte FlgAggqtatrasf 
		{ 
			get
			{
				return this._flgAggqtatrasf;
			}
			set
			{
				if ((object.Equals(value, this._flgAggqtatrasf) == false))
				{
					this.OnPropertyChanging(Informations.FlgAggqtatrasf);
					this._flgAggqtatrasf = value;
					this.OnPropertyChanged(Informations.FlgAggqtatrasf);
				}
			}
		}
		
		[Flag()]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public decimal FlgNonpiuevpdc 
		{ 
			get
			{
				return this._flgNonpiuevpdc;
			}
			set
			{
				if ((object.Equals(value, this._flgNonpiuevpdc) == false))
				{
					this.OnPropertyChanging(Informations.FlgNonpiuevpdc);
					this._flgNonpiuevpdc = value;
					this.OnPropertyChanged(Informations.FlgNonpiuevpdc);
				}
			}
		}
		
		[Flag()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> FlgNsdocbis 
		{ 
			get
			{
				return this._flgNsdocbis;
			}
			set
			{
				if ((object.Equals(value, this._flgNsdocbis) == false))
				{
					this.OnPropertyChanging(Informations.FlgNsdocbis);
					this._flgNsdocbis = value;
					this.OnPropertyChanged(Informations.FlgNsdocbis);
				}
			}
		}
		
		[Flag()]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public byte FlgStornoqtaval 
		{ 
			get
			{
				return this._flgStornoqtaval;
			}
			set
			{
				if ((object.Equals(value, this._flgStornoqtaval) == false))
				{
					this.OnPropertyChanging(Informations.FlgStornoqtaval);
					this._flgStornoqtaval = value;
					this.OnPropertyChanged(Informations.FlgStornoqtaval);
				}
			}
		}
		
		[WellFormedNumber(1, 0)]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public decimal IndAggdocorigine 
		{ 
			get
			{
				return this._indAggdocorigine;
			}
			set
			{
				if ((object.Equals(value, this._indAggdocorigine) == false))
				{
					this.OnPropertyChanging(Informations.IndAggdocorigine);
					this._indAggdocorigine = value;
					this.OnPropertyChanged(Informations.IndAggdocorigine);
				}
			}
		}
		
		/// <summary>
		/// Null and 0 are distinct here: moving from null to 0 raises both notifications, because
		/// object.Equals(null, 0) is false.
		/// </summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<byte> IndQtaordres 
		{ 
			get
			{
				return this._indQtaordres;
			}
			set
			{
				if ((object.Equals(value, this._indQtaordres) == false))
				{
					this.OnPropertyChanging(Informations.IndQtaordres);
					this._indQtaordres = value;
					this.OnPropertyChanged(Informations.IndQtaordres);
				}
			}
		}
		
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public byte IndStipodoc 
		{ 
			get
			{
				return this._indStipodoc;
			}
			set
			{
				if ((object.Equals(value, this._indStipodoc) == false))
				{
					this.OnPropertyChanging(Informations.IndStipodoc);
					this._indStipodoc = value;
					this.OnPropertyChanged(Informations.IndStipodoc);
				}
			}
		}
		
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public byte IndTipodoc 
		{ 
			get
			{
				return this._indTipodoc;
			}
			set
			{
				if ((object.Equals(value, this._indTipodoc) == false))
				{
					this.OnPropertyChanging(Informations.IndTipodoc);
					this._indTipodoc = value;
					this.OnPropertyChanged(Informations.IndTipodoc);
				}
			}
		}
		
		/// <summary>
		/// String comparison is ordinal and case-sensitive, and null differs from the empty string.
		/// Replacing null with "" therefore raises Changing and Changed.
		/// </summary>
		[MaxTextLength(480)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Notensdoc 
		{ 
			get
			{
				return this._notensdoc;
			}
			set
			{
				if ((object.Equals(value, this._notensdoc) == false))
				{
					this.OnPropertyChanging(Informations.Notensdoc);
					this._notensdoc = value;
					this.OnPropertyChanged(Informations.Notensdoc);
				}
			}
		}
		
		[MaxTextLength(480)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Notevsdoc 
		{ 
			get
			{
				return this._notevsdoc;
			}
			set
			{
				if ((object.Equals(value, this._notevsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Notevsdoc);
					this._notevsdoc = value;
					this.OnPropertyChanged(Informations.Notevsdoc);
				}
			}
		}
		
		[WellFormedNumber(7, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Numnsdoc 
		{ 
			get
			{
				return this._numnsdoc;
			}
			set
			{
				if ((object.Equals(value, this._numnsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Numnsdoc);
					this._numnsdoc = value;
					this.OnPropertyChanged(Informations.Numnsdoc);
				}
			}
		}
		
		/// <summary>
		/// Second parent-derived key part, read from the parent's "NumReg". The string cast accepts
		/// a null from the parent, which then flows into Equals and GetHashCode as null.
		/// </summary>
		[Mandatory()]
		[MaxTextLength(12)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal string NumregCo99 
		{ 
			get
			{
				if ((this.Parent != null))
				{
					string _localVarValue = ((string)(this.Parent.GetPropertyValue("NumReg")));
					return ((string)(_localVarValue));
				}
				return this._numregCo99;
			}
			private set
			{
				// Same rule as DittaCg18: events and key update only when detached and the value
				// differs.
				if ((((object.Equals(value, this._numregCo99) == false) 
							&& (this.Parent == null))))
				{
					this.OnPropertyChanging(Informations.NumregCo99);
					this._numregCo99 = value;
					// Assigning the field first stops the callback from the key's setter from
					// raising events a second time.
					this.CurrentKey.NumregCo99 = value;
					this.OnPropertyChanged(Informations.NumregCo99);
				}
				else
				{
					this._numregCo99 = value;
				}
			}
		}
		
		[MaxTextLength(12)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string NumregpadreCo99 
		{ 
			get
			{
				return this._numregpadreCo99;
			}
			set
			{
				if ((object.Equals(value, this._numregpadreCo99) == false))
				{
					this.OnPropertyChanging(Informations.NumregpadreCo99);
					this._numregpadreCo99 = value;
					this.OnPropertyChanged(Informations.NumregpadreCo99);
				}
			}
		}
		
		[MaxTextLength(12)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string NumregrifCo99 
		{ 
			get
			{
				return this._numregrifCo99;
			}
			set
			{
				if ((object.Equals(value, this._numregrifCo99) == false))
				{
					this.OnPropertyChanging(Informations.NumregrifCo99);
					this._numregrifCo99 = value;
					this.OnPropertyChanged(Informations.NumregrifCo99);
				}
			}
		}
		
		[MaxTextLength(30)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Numvsdoc 
		{ 
			get
			{
				return this._numvsdoc;
			}
			set
			{
				if ((object.Equals(value, this._numvsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Numvsdoc);
					this._numvsdoc = value;
					this.OnPropertyChanged(Informations.Numvsdoc);
				}
			}
		}
		
		[WellFormedNumber(6, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> ProgPdcDo65 
		{ 
			get
			{
				return this._progPdcDo65;
			}
			set
			{
				if ((object.Equals(value, this._progPdcDo65) == false))
				{
					this.OnPropertyChanging(Informations.ProgPdcDo65);
					this._progPdcDo65 = value;
					this.OnPropertyChanged(Informations.ProgPdcDo65);
				}
			}
		}
		
		[WellFormedNumber(6, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> ProgPdcrifDo65 
		{ 
			get
			{
				return this._progPdcrifDo65;
			}
			set
			{
				if ((object.Equals(value, this._progPdcrifDo65) == false))
				{
					this.OnPropertyChanging(Informations.ProgPdcrifDo65);
					this._progPdcrifDo65 = value;
					this.OnPropertyChanged(Informations.ProgPdcrifDo65);
				}
			}
		}
		
		/// <summary>
		/// The only key part that is public and never taken from Parent. Its setter does not touch
		/// CurrentKey; a bound key reads it back through its owner instead.
		/// </summary>
		[Mandatory()]
		[WellFormedNumber(6, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public decimal ProgRif 
		{ 
			get
			{
				return this._progRif;
			}
			set
			{
				if ((object.Equals(value, this._progRif) == false))
				{
					this.OnPropertyChanging(Informations.ProgRif);
					this._progRif = value;
					this.OnPropertyChanged(Informations.ProgRif);
				}
			}
		}
		
		/// <summary>
		/// Third parent-derived key part. Note that the parent's property is read as "ProgrRiga",
		/// while this property and its column use ProgRiga.
		/// </summary>
		[WellFormedNumber(6, 0)]
		[Mandatory()]
		[System.Runtime.Serialization.DataMemberAttribute()]
		internal decimal ProgRiga 
		{ 
			get
			{
				if ((this.Parent != null))
				{
					decimal _localVarValue = ((decimal)(this.Parent.GetPropertyValue("ProgrRiga")));
					return ((decimal)(_localVarValue));
				}
				return this._progRiga;
			}
			private set
			{
				// Same guard as the other derived key parts: events and key update only while
				// detached.
				if ((((object.Equals(value, this._progRiga) == false) 
							&& (this.Parent == null))))
				{
					this.OnPropertyChanging(Informations.ProgRiga);
					this._progRiga = value;
					// The field is written before this line so that the key's callback into this
					// setter is silent.
					this.CurrentKey.ProgRiga = value;
					this.OnPropertyChanged(Informations.ProgRiga);
				}
				else
				{
					// Silent store, used while attached; it keeps the value for after detaching.
					this._progRiga = value;
				}
			}
		}
		
		[WellFormedNumber(6, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> ProgRigapadreDo30 
		{ 
			get
			{
				return this._progRigapadreDo30;
			}
			set
			{
				if ((object.Equals(value, this._progRigapadreDo30) == false))
				{
					this.OnPropertyChanging(Informations.ProgRigapadreDo30);
					this._progRigapadreDo30 = value;
					this.OnPropertyChanged(Informations.ProgRigapadreDo30);
				}
			}
		}
		
		[WellFormedNumber(6, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> ProgRigarifDo30 
		{ 
			get
			{
				return this._progRigarifDo30;
			}
			set
			{
				if ((object.Equals(value, this._progRigarifDo30) == false))
				{
					this.OnPropertyChanging(Informations.ProgRigarifDo30);
					this._progRigarifDo30 = value;
					this.OnPropertyChanged(Informations.ProgRigarifDo30);
				}
			}
		}
		
		[WellFormedNumber(14, 3)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Qta1mov 
		{ 
			get
			{
				return this._qta1mov;
			}
			set
			{
				if ((object.Equals(value, this._qta1mov) == false))
				{
					this.OnPropertyChanging(Informations.Qta1mov);
					this._qta1mov = value;
					this.OnPropertyChanged(Informations.Qta1mov);
				}
			}
		}
		
		[WellFormedNumber(14, 3)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Qta2mov 
		{ 
			get
			{
				return this._qta2mov;
			}
			set
			{
				if ((object.Equals(value, this._qta2mov) == false))
				{
					this.OnPropertyChanging(Informations.Qta2mov);
					this._qta2mov = value;
					this.OnPropertyChanged(Informations.Qta2mov);
				}
			}
		}
		
		[MaxTextLength(72)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Rifnsdoc 
		{ 
			get
			{
				return this._rifnsdoc;
			}
			set
			{
				if ((object.Equals(value, this._rifnsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Rifnsdoc);
					this._rifnsdoc = value;
					this.OnPropertyChanged(Informations.Rifnsdoc);
				}
			}
		}
		
		[MaxTextLength(144)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Rifvsdoc 
		{ 
			get
			{
				return this._rifvsdoc;
			}
			set
			{
				if ((object.Equals(value, this._rifvsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Rifvsdoc);
					this._rifvsdoc = value;
					this.OnPropertyChanged(Informations.Rifvsdoc);
				}
			}
		}
		
		[WellFormedNumber(5, 0)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Seqfase 
		{ 
			get
			{
				return this._seqfase;
			}
			set
			{
				if ((object.Equals(value, this._seqfase) == false))
				{
					this.OnPropertyChanging(Informations.Seqfase);
					this._seqfase = value;
					this.OnPropertyChanged(Informations.Seqfase);
				}
			}
		}
		
		[MaxTextLength(2)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public string Seznsdoc 
		{ 
			get
			{
				return this._seznsdoc;
			}
			set
			{
				if ((object.Equals(value, this._seznsdoc) == false))
				{
					this.OnPropertyChanging(Informations.Seznsdoc);
					this._seznsdoc = value;
					this.OnPropertyChanged(Informations.Seznsdoc);
				}
			}
		}
		
		[WellFormedNumber(15, 2)]
		[System.Runtime.Serialization.DataMemberAttribute()]
		public System.Nullable<decimal> Valoremov 
		{ 
			get
			{
				return this._valoremov;
			}
			set
			{
				if ((object.Equals(value, this._valoremov) == false))
				{
					this.OnPropertyChanging(Informations.Valoremov);
					this._valoremov = value;
					this.OnPropertyChanged(Informations.Valoremov);
				}
			}
		}
		
		/// <summary>
		/// Exposes the base key with its concrete type. Keys made by either CreateKey overload
		/// below have that type. Any other key type would throw InvalidCastException here.
		/// </summary>
		public DocumentoCorpoRiferimentoMGKey CurrentKey 
		{ 
			get
			{
				return ((DocumentoCorpoRiferimentoMGKey)(((IEntityWithKey)(this)).CurrentKey));
			}
		}
		
		/// <summary>
		/// The getter uses "as", so a parent entity of another type reads as null, and the derived
		/// key parts then fall back to their fields.
		/// </summary>
		[System.Runtime.Serialization.DataMemberAttribute()]
		public DocumentoCorpoMG Parent 
		{ 
			get
			{
				return (((IEntity)(this)).ParentEntity as DocumentoCorpoMG);
			}
			internal set
			{
				// Compares against the current parent entity. Re-assigning the same parent raises
				// nothing and copies nothing.
				if ((object.Equals(value, ((IEntity)(this)).ParentEntity) == false))
				{
					this.OnPropertyChanging(Informations.Parent);
					((IEntity)(this)).ParentEntity = value;
					// ParentEntity is set before this block, so the three private setters see a
					// non-null Parent and store silently. For example, attaching a parent with
					// Ditta 1 makes DittaCg18 read 1 and also saves 1 in the field. After a later
					// detach (null), the fields keep these copied values and the getters return
					// them.
					if ((value != null))
					{
						this.DittaCg18 = ((decimal)(this.Parent.GetPropertyValue("Ditta")));
						this.NumregCo99 = ((string)(this.Parent.GetPropertyValue("NumReg")));
						this.ProgRiga = ((decimal)(this.Parent.GetPropertyValue("ProgrRiga")));
					}
					this.OnPropertyChanged(Informations.Parent);
				}
			}
		}
		
		/// <summary>
		/// Checks run in order: the base test, then the four key parts, then the base hook for
		/// added items, then the optional extension. The first failing check returns false.
		/// </summary>
		public override bool Equals(object obj)
		{
			if ((base.Equals(obj) == false))
			{
				return false;
			}
			// This cast is reached only after base.Equals has accepted obj.
			DocumentoCorpoRiferimentoMG _other = ((DocumentoCorpoRiferimentoMG)(obj));
			// The comparison goes through the getters. Two attached entities therefore compare the
			// values of their parents, not their own fields.
			if (((object.Equals(this.DittaCg18, _other.DittaCg18) == false) 
						|| ((object.Equals(this.NumregCo99, _other.NumregCo99) == false) 
						|| ((object.Equals(this.ProgRif, _other.ProgRif) == false) 
						|| (object.Equals(this.ProgRiga, _other.ProgRiga) == false)))))
			{
				return false;
			}
			// A base-class hook applied after the key parts match. Its result can still make equal
			// keys unequal.
			if ((this.CustomEqualityEvaluationForAddedItems(_other) == false))
			{
				return false;
			}
			// An entity that also implements ICanExtendEntityEquals has the last word; otherwise
			// matching keys mean equal.
			ICanExtendEntityEquals<DocumentoCorpoRiferimentoMG> _extMe = (this as ICanExtendEntityEquals<DocumentoCorpoRiferimentoMG>);
			if ((_extMe == null))
			{
				return true;
			}
			return _extMe.ExtendEquals(_other);
		}
		
		/// <summary>
		/// XOR of the four key hashes, with a null NumregCo99 contributing 0. Equal decimals hash
		/// alike, so ProgRif 3 and ProgRiga 3 cancel to 0. The hash follows the current values,
		/// including those read through Parent, so it can change when a parent is attached.
		/// </summary>
		public override int GetHashCode()
		{
			int _result = (this.DittaCg18.GetHashCode() 
						^ ((this.NumregCo99 != null) 
						? this.NumregCo99.GetHashCode() 
						: 0) 
						^ ((this.ProgRif.GetHashCode() 
						^ this.ProgRiga.GetHashCode())));
			// The extension's hash is XORed in only when the extension exists, matching the extra
			// check made in Equals.
			ICanExtendEntityEquals<DocumentoCorpoRiferimentoMG> _extMe = (this as ICanExtendEntityEquals<DocumentoCorpoRiferimentoMG>);
			if ((_extMe == null))
			{
				return _result;
			}
			return (_result ^ _extMe.ExtendGetHashCode());
		}
		
		/// <summary>
		/// Casting to object tests for null by reference without calling this operator again. null
		/// == null is true, and null against a non-null entity is false. A non-null left side
		/// delegates to Equals.
		/// </summary>
		public static bool operator ==(DocumentoCorpoRiferimentoMG obj, DocumentoCorpoRiferimentoMG other)
		{
			if (((object)(obj) != null))
			{
				return obj.Equals(other);
			}
			else
			{
				return ((object)(other) == null);
			}
		}
		
		/// <summary>
		/// Defined as the negation of ==, so both operators always agree, including on nulls.
		/// </summary>
		public static bool operator !=(DocumentoCorpoRiferimentoMG obj, DocumentoCorpoRiferimentoMG other)
		{
			return (obj == other) == false;
		}
		
		/// <summary>
		/// Returns an unbound key whose parts come only from its own fields.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new DocumentoCorpoRiferimentoMGKey();
		}
		
		/// <summary>
		/// Passes the entity to BaseKey's constructor. The cast requires currentEntity to be a
		/// DocumentoCorpoRiferimentoMG.
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new DocumentoCorpoRiferimentoMGKey(((DocumentoCorpoRiferimentoMG)(currentEntity)));
		}
		
		/// <summary>
		/// Typed key made of DittaCg18, NumregCo99, ProgRif and ProgRiga. When bound to an owner
		/// entity, it reads and writes through that owner; otherwise it uses its own fields.
		/// </summary>
		[System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
		public class DocumentoCorpoRiferimentoMGKey : BaseKey
		{
			/// <summary>
			/// Local values, read only while EntityOwner is null, but always written by the
			/// setters.
			/// </summary>
			private decimal _dittaCg18;
			private string _numregCo99;
			private decimal _progRif;
			private decimal _progRiga;
			
			public DocumentoCorpoRiferimentoMGKey()
			{
			}
			
			public DocumentoCorpoRiferimentoMGKey(DocumentoCorpoRiferimentoMG currentEntity) : 
					base(currentEntity)
			{
			}
			
			[System.Runtime.Serialization.DataMemberAttribute()]
			public decimal DittaCg18 
			{ 
				get
				{
					// A bound key reports the owner's value, which may in turn come from the
					// owner's Parent.
					if ((this.EntityOwner != null))
					{
						return ((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).DittaCg18;
					}
					return this._dittaCg18;
				}
				// Being nested, the key may call the owner's private setter. Example on a detached
				// owner: setting 7 stores 7 here and calls the owner's setter. The owner raises
				// events, stores 7 and sets CurrentKey.DittaCg18 = 7, which re-enters here and
				// calls the owner again. The owner now sees an equal value and stores silently.
				set
				{
					this._dittaCg18 = value;
					if ((this.EntityOwner != null))
					{
						((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).DittaCg18 = value;
					}
				}
			}
			
			/// <summary>
			/// Same read-through and write-through as DittaCg18. On an attached owner, the owner
			/// keeps the write only as its silent snapshot, because reads still come from Parent.
			/// </summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public string NumregCo99 
			{ 
				get
				{
					if ((this.EntityOwner != null))
					{
						return ((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).NumregCo99;
					}
					return this._numregCo99;
				}
				set
				{
					this._numregCo99 = value;
					if ((this.EntityOwner != null))
					{
						((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).NumregCo99 = value;
					}
				}
			}
			
			/// <summary>
			/// Writes go to the owner's public ProgRif setter. That setter does not call back into
			/// the key, so there is no round trip.
			/// </summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public decimal ProgRif 
			{ 
				get
				{
					if ((this.EntityOwner != null))
					{
						return ((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).ProgRif;
					}
					return this._progRif;
				}
				set
				{
					this._progRif = value;
					if ((this.EntityOwner != null))
					{
						((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).ProgRif = value;
					}
				}
			}
			
			/// <summary>
			/// Same pattern as DittaCg18. While the owner is attached, reads return the parent's
			/// "ProgrRiga" value, not the value just written.
			/// </summary>
			[System.Runtime.Serialization.DataMemberAttribute()]
			public decimal ProgRiga 
			{ 
				get
				{
					if ((this.EntityOwner != null))
					{
						return ((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).ProgRiga;
					}
					return this._progRiga;
				}
				set
				{
					this._progRiga = value;
					if ((this.EntityOwner != null))
					{
						((DocumentoCorpoRiferimentoMG)(this.EntityOwner)).ProgRiga = value;
					}
				}
			}
		}
	}
}
