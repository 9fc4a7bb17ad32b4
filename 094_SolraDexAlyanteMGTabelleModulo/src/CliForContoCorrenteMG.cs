/*
 * Holds one bank-account record of a customer/supplier. Every setter raises change notifications,
 * and the static constructor attaches the validation metadata class so these attributes are found
 * through TypeDescriptor. The key is CliforCg44, DittaCg18, TipocfCg44 and ProgR. The first three
 * are copied from whichever parent entity is set, and while the parent is a
 * CliForClassificazioniMG they are read live from it. The nested key class reads and writes
 * through its owning entity when it has one, and Equals and GetHashCode use only the key fields
 * plus optional extension hooks.
 */
using SolraDex.AlyCE.DomainModel;
using System;
using System.ComponentModel;
using Validations = SolraDex.AlyCE.DomainModel.Validations;
using  System . Runtime . Serialization ; using System . Collections . Generic ; using System . ComponentModel . DataAnnotations ; namespace SolraDex . Alyante . MG_TabelleModulo { [ DataContract ( IsReference = true ) ]
	[MetadataType(typeof(CliForContoCorrenteMG_Validations))]public class CliForContoCorrenteMG : BaseEntity, IEntityWithTypedKey<CliForContoCorrenteMG.CliForContoCorrenteMGKey>{static CliForContoCorrenteMG(){TypeDescriptor.AddProviderTransparent(new  System. ComponentModel. DataAnnotations. AssociatedMetadataTypeTypeDescriptionProvider(typeof(CliForContoCorrenteMG), typeof(CliForContoCorrenteMG_Validations)), typeof(CliForContoCorrenteMG));
}

		[DataMember ]
		[Validations. MaxTextLength ( 23 )]public string Bban { get { return this . _bban ;}
// Like every plain setter here, it raises OnPropertyChanging and OnPropertyChanged only when
// object.Equals reports a different value, so assigning the same value, or null over null, raises
// no events.
set { if ( ! object . Equals ( value , this . _bban )){OnPropertyChanging ( "Bban" ) ; this . _bban = value ; OnPropertyChanged ( "Bban" ) ;}}}private string _bban ;
		[DataMember ]
		[Validations. MaxTextLength ( 11 )]public string Bicbancaestera { get { return this . _bicbancaestera ;}
set { if ( ! object . Equals ( value , this . _bicbancaestera )){OnPropertyChanging ( "Bicbancaestera" ) ; this . _bicbancaestera = value ; OnPropertyChanged ( "Bicbancaestera" ) ;}}}private string _bicbancaestera ;
		/// <summary>
		/// The private setter means only this class writes Ccabi; the AgenziaCO setter fills it
		/// from the agency's CodiceBanca or clears it to null.
		/// </summary>
		[DataMember ]
		[Validations. WellFormedNumber ( 5, 0 )]internal decimal? Ccabi { get { return this . _ccabi ;}
private set { if ( ! object . Equals ( value , this . _ccabi )){OnPropertyChanging ( "Ccabi" ) ; this . _ccabi = value ; OnPropertyChanged ( "Ccabi" ) ;}}}private decimal? _ccabi ;
		[DataMember ]
		[Validations. MaxTextLength ( 20 )]public string Ccaddetto { get { return this . _ccaddetto ;}
set { if ( ! object . Equals ( value , this . _ccaddetto )){OnPropertyChanging ( "Ccaddetto" ) ; this . _ccaddetto = value ; OnPropertyChanged ( "Ccaddetto" ) ;}}}private string _ccaddetto ;
		/// <summary>
		/// Filled together with Ccabi by the AgenziaCO setter, from CodiceAgenziaCO.
		/// </summary>
		[DataMember ]
		[Validations. WellFormedNumber ( 5, 0 )]internal decimal? Cccab { get { return this . _cccab ;}
private set { if ( ! object . Equals ( value , this . _cccab )){OnPropertyChanging ( "Cccab" ) ; this . _cccab = value ; OnPropertyChanged ( "Cccab" ) ;}}}private decimal? _cccab ;
		[DataMember ]
		[Validations. MaxTextLength ( 20 )]public string Ccdesagenz { get { return this . _ccdesagenz ;}
set { if ( ! object . Equals ( value , this . _ccdesagenz )){OnPropertyChanging ( "Ccdesagenz" ) ; this . _ccdesagenz = value ; OnPropertyChanged ( "Ccdesagenz" ) ;}}}private string _ccdesagenz ;
		[DataMember ]
		[Validations. MaxTextLength ( 15 )]public string Ccforn { get { return this . _ccforn ;}
set { if ( ! object . Equals ( value , this . _ccforn )){OnPropertyChanging ( "Ccforn" ) ; this . _ccforn = value ; OnPropertyChanged ( "Ccforn" ) ;}}}private string _ccforn ;
		[DataMember ]
		[Validations. WellFormedNumber ( 6, 0 )]public decimal? Ccfornfactor { get { return this . _ccfornfactor ;}
set { if ( ! object . Equals ( value , this . _ccfornfactor )){OnPropertyChanging ( "Ccfornfactor" ) ; this . _ccfornfactor = value ; OnPropertyChanged ( "Ccfornfactor" ) ;}}}private decimal? _ccfornfactor ;
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 3, 0 )]public decimal Ccggval { get { return this . _ccggval ;}
set { if ( ! object . Equals ( value , this . _ccggval )){OnPropertyChanging ( "Ccggval" ) ; this . _ccggval = value ; OnPropertyChanged ( "Ccggval" ) ;}}}private decimal _ccggval ;
		/// <summary>
		/// While a CliForClassificazioniMG parent is set, each read fetches the parent's
		/// "CliforCg44" value and unboxes it as decimal, ignoring the local field; the unboxing
		/// throws if the parent returns anything other than a boxed decimal.
		/// </summary>
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 8, 0 )]internal decimal CliforCg44 { get { if ( this . ParentCliForClassificazioni != null ){decimal k_CliforCg44 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "CliforCg44" ) ;return ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "CliforCg44" ) ;}else{return this . _cliforCg44 ;}}
// With no classification parent and a new value, it notifies and also writes CurrentKey. If that
// key's owner is this entity, the key setter calls back here with a value that now equals the
// field, so the else branch just reassigns it and the recursion stops. With a classification
// parent, the else branch stores the value silently and leaves the key alone, since the getter
// reads the parent anyway.
private set { if ( ! object . Equals ( value , this . _cliforCg44 ) && this . ParentCliForClassificazioni == null ){OnPropertyChanging ( "CliforCg44" ) ; this . _cliforCg44 = value ; CurrentKey . CliforCg44 = value ; OnPropertyChanged ( "CliforCg44" ) ;}else{this . _cliforCg44 = value ;}}}private decimal _cliforCg44 ;
		/// <summary>
		/// Key field with the same parent-driven read and write rules as CliforCg44.
		/// </summary>
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 5, 0 )]internal decimal DittaCg18 { get { if ( this . ParentCliForClassificazioni != null ){decimal k_DittaCg18 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "DittaCg18" ) ;return ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "DittaCg18" ) ;}else{return this . _dittaCg18 ;}}
private set { if ( ! object . Equals ( value , this . _dittaCg18 ) && this . ParentCliForClassificazioni == null ){OnPropertyChanging ( "DittaCg18" ) ; this . _dittaCg18 = value ; CurrentKey . DittaCg18 = value ; OnPropertyChanged ( "DittaCg18" ) ;}else{this . _dittaCg18 = value ;}}}private decimal _dittaCg18 ;
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 1, 0 )]public decimal FlgPref { get { return this . _flgPref ;}
set { if ( ! object . Equals ( value , this . _flgPref )){OnPropertyChanging ( "FlgPref" ) ; this . _flgPref = value ; OnPropertyChanged ( "FlgPref" ) ;}}}private decimal _flgPref ;
		[DataMember ]
		[Validations. Mandatory ]
		public byte FlgPrefIncassi { get { return this . _flgPrefIncassi ;}
set { if ( ! object . Equals ( value , this . _flgPrefIncassi )){OnPropertyChanging ( "FlgPrefIncassi" ) ; this . _flgPrefIncassi = value ; OnPropertyChanged ( "FlgPrefIncassi" ) ;}}}private byte _flgPrefIncassi ;
		[DataMember ]
		[Validations. MaxTextLength ( 34 )]public string Iban { get { return this . _iban ;}
set { if ( ! object . Equals ( value , this . _iban )){OnPropertyChanging ( "Iban" ) ; this . _iban = value ; OnPropertyChanged ( "Iban" ) ;}}}private string _iban ;
		/// <summary>
		/// Not part of the key, so two records that differ only in Id still compare equal.
		/// </summary>
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 10, 0 )]public int Id { get { return this . _id ;}
internal set { if ( ! object . Equals ( value , this . _id )){OnPropertyChanging ( "Id" ) ; this . _id = value ; OnPropertyChanged ( "Id" ) ;}}}int _id ;
		[DataMember ]
		[Validations. MaxTextLength ( 10 )]public string Idbancaestera { get { return this . _idbancaestera ;}
set { if ( ! object . Equals ( value , this . _idbancaestera )){OnPropertyChanging ( "Idbancaestera" ) ; this . _idbancaestera = value ; OnPropertyChanged ( "Idbancaestera" ) ;}}}private string _idbancaestera ;
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 2, 0 )]public decimal IndTipoop { get { return this . _indTipoop ;}
set { if ( ! object . Equals ( value , this . _indTipoop )){OnPropertyChanging ( "IndTipoop" ) ; this . _indTipoop = value ; OnPropertyChanged ( "IndTipoop" ) ;}}}private decimal _indTipoop ;
		[DataMember ]
		[Validations. MaxTextLength ( 35 )]public string Locbancaestera { get { return this . _locbancaestera ;}
set { if ( ! object . Equals ( value , this . _locbancaestera )){OnPropertyChanging ( "Locbancaestera" ) ; this . _locbancaestera = value ; OnPropertyChanged ( "Locbancaestera" ) ;}}}private string _locbancaestera ;
		[DataMember ]
		[Validations. MaxTextLength ( 35 )]public string Nomebancaestera { get { return this . _nomebancaestera ;}
set { if ( ! object . Equals ( value , this . _nomebancaestera )){OnPropertyChanging ( "Nomebancaestera" ) ; this . _nomebancaestera = value ; OnPropertyChanged ( "Nomebancaestera" ) ;}}}private string _nomebancaestera ;
		/// <summary>
		/// Part of the key but never copied from a parent; the key class reads it back from its
		/// owner instead of the setter writing CurrentKey.
		/// </summary>
		[DataMember ]
		[Validations. Mandatory ]
		public byte ProgR { get { return this . _progR ;}
set { if ( ! object . Equals ( value , this . _progR )){OnPropertyChanging ( "ProgR" ) ; this . _progR = value ; OnPropertyChanged ( "ProgR" ) ;}}}private byte _progR ;
		[DataMember ]
		[Validations. WellFormedNumber ( 1, 0 )]public decimal? Tipobanca { get { return this . _tipobanca ;}
set { if ( ! object . Equals ( value , this . _tipobanca )){OnPropertyChanging ( "Tipobanca" ) ; this . _tipobanca = value ; OnPropertyChanged ( "Tipobanca" ) ;}}}private decimal? _tipobanca ;
		/// <summary>
		/// Same parent-driven rules as CliforCg44, reading the classification parent's
		/// "TipocfCg44".
		/// </summary>
		[DataMember ]
		[Validations. Mandatory ]
		[Validations. WellFormedNumber ( 1, 0 )]internal decimal TipocfCg44 { get { if ( this . ParentCliForClassificazioni != null ){decimal k_TipocfCg44 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "TipocfCg44" ) ;return ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "TipocfCg44" ) ;}else{return this . _tipocfCg44 ;}}
private set { if ( ! object . Equals ( value , this . _tipocfCg44 ) && this . ParentCliForClassificazioni == null ){OnPropertyChanging ( "TipocfCg44" ) ; this . _tipocfCg44 = value ; CurrentKey . TipocfCg44 = value ; OnPropertyChanged ( "TipocfCg44" ) ;}else{this . _tipocfCg44 = value ;}}}private decimal _tipocfCg44 ;
/// <summary>
/// Casts the untyped key kept by the base class; this throws if that key was not created by
/// CreateKey below.
/// </summary>
public CliForContoCorrenteMGKey CurrentKey { get { return ( CliForContoCorrenteMGKey ) ( ( IEntityWithKey ) this ) . CurrentKey ;}
}

// Relazioni dell'Entity CliForContoCorrenteMG

		[DataMember ]
		public ClienteFornitoreMG ParentClienteFornitore { get { return ( ( IEntity ) this ) . ParentEntity as ClienteFornitoreMG ;}
// Both parent properties share the single ParentEntity slot, so setting this parent makes
// ParentCliForClassificazioni return null, and the reverse. The source names differ from the
// targets: "CliFor" goes to CliforCg44 and "TipoCf" to TipocfCg44. With no classification parent
// left, those key setters take their notifying branch and update CurrentKey. Setting null keeps
// the key fields as they were.
internal set { if ( ! object . Equals ( value , ( ( IEntity ) this ) . ParentEntity )){OnPropertyChanging ( "ParentClienteFornitore" ) ; ( ( IEntity ) this ) . ParentEntity = value ;if ( value != null ){CliforCg44 = ( decimal ) ParentClienteFornitore . GetPropertyValue ( "CliFor" ) ;DittaCg18 = ( decimal ) ParentClienteFornitore . GetPropertyValue ( "DittaCg18" ) ;TipocfCg44 = ( decimal ) ParentClienteFornitore . GetPropertyValue ( "TipoCf" ) ;}OnPropertyChanged ( "ParentClienteFornitore" ) ;}}}
		[DataMember ]
		public CliForClassificazioniMG ParentCliForClassificazioni { get { return ( ( IEntity ) this ) . ParentEntity as CliForClassificazioniMG ;}
// After this assignment the classification parent is non-null, so the three key setters take their
// silent branch. The values still surface, because the getters now read straight from this parent.
internal set { if ( ! object . Equals ( value , ( ( IEntity ) this ) . ParentEntity )){OnPropertyChanging ( "ParentCliForClassificazioni" ) ; ( ( IEntity ) this ) . ParentEntity = value ;if ( value != null ){CliforCg44 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "CliforCg44" ) ;DittaCg18 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "DittaCg18" ) ;TipocfCg44 = ( decimal ) ParentCliForClassificazioni . GetPropertyValue ( "TipocfCg44" ) ;}OnPropertyChanged ( "ParentCliForClassificazioni" ) ;}}}

		/// <summary>
		/// Asserzione riferita alla banca (Agenzia) attribuita a favore del Creditore mediante la relazione (CFP->CliForContoCorrenteMG) tra il Cliente/Fornitore e un suo rapporto di conto corrente.
		/// </summary>
		[ExternalRelationAttribute]
		[DataMember]
		[Validations.Mandatory]
		public SolraDex.Alyante.CO_TabelleModulo.AgenziaCO AgenziaCO
		{
			// The agency itself lives only in this field; only its two codes are kept in Ccabi and
			// Cccab.
			get { return this._agenziaCO; }
			set 
			{
				if ((object.Equals(value, this._agenziaCO) == false))
				{
					this.OnPropertyChanging("AgenziaCO");
					this._agenziaCO = value;
					// Setting an agency derives the two codes. For example, an agency with
					// CodiceBanca 3069 and CodiceAgenziaCO 1600 gives Ccabi 3069 and Cccab 1600;
					// both casts throw if the agency returns a non-decimal value.
					if (value != null)
					{
						this.Ccabi = ((decimal)this._agenziaCO.GetPropertyValue("CodiceBanca"));
						this.Cccab = ((decimal)this._agenziaCO.GetPropertyValue("CodiceAgenziaCO"));
					}
					else
					{
						// Clearing the agency also clears both derived codes, so they never
						// describe an agency that is no longer set.
						this.Ccabi = default(decimal?);
						this.Cccab = default(decimal?);
					}
					this.OnPropertyChanged("AgenziaCO");
				}
			}
		}
		
		/// <summary>
		/// Passes the key to the base class under the name "AgenziaCO", the same name this property
		/// uses in its change events.
		/// </summary>
		public void SetExternal_AgenziaCO_FromKey(SolraDex.Alyante.CO_TabelleModulo.AgenziaCO.AgenziaCOKey externalKey)
		{
			base.LoadExternal("AgenziaCO", externalKey);
		}
		
		private SolraDex.Alyante.CO_TabelleModulo.AgenziaCO _agenziaCO;
		
		public override bool Equals(object obj)
		{
			// The direct cast below relies on base.Equals returning true only for objects of this
			// type; otherwise it would throw InvalidCastException.
			if (base.Equals(obj) == false) return false;
			
			CliForContoCorrenteMG castedObj = (CliForContoCorrenteMG)obj;
			
			// Only the four key fields are compared, so records with different Iban or Bban but
			// the same key are equal at this stage.
			if (object.Equals(this.CliforCg44, castedObj.CliforCg44) == false ||
				object.Equals(this.DittaCg18, castedObj.DittaCg18) == false ||
				object.Equals(this.ProgR, castedObj.ProgR) == false ||
				object.Equals(this.TipocfCg44, castedObj.TipocfCg44) == false )
			{
				return false;
			}

			// Aggiunte
			if (base.CustomEqualityEvaluationForAddedItems(castedObj) == false) return false;

			// An instance that also implements ICanExtendEntityEquals gets the final decision
			// through ExtendEquals. Without it, matching key fields are enough.
			ICanExtendEntityEquals<CliForContoCorrenteMG> extendedInstance = this as ICanExtendEntityEquals<CliForContoCorrenteMG>;
			if (extendedInstance == null) return true;
			return extendedInstance.ExtendEquals(castedObj);
		}
		
		public override int GetHashCode()
		{
			// XOR of the same four fields Equals compares, so equal records get equal hashes. For
			// example, with the other three fields equal, ProgR 1 and ProgR 2 contribute 1 and 2
			// and give different hashes.
			int baseHash = this.CliforCg44.GetHashCode()
 ^ this.DittaCg18.GetHashCode()
 ^ this.ProgR.GetHashCode()
 ^ this.TipocfCg44.GetHashCode()
;
			// The extension hash is mixed in only when the extension interface is present, which
			// mirrors Equals.
			ICanExtendEntityEquals<CliForContoCorrenteMG> extendedInstance = this as ICanExtendEntityEquals<CliForContoCorrenteMG>;
			if (extendedInstance == null) return baseHash;
			
			return baseHash ^ extendedInstance.ExtendGetHashCode();
		}
		
		public static bool operator ==(CliForContoCorrenteMG obj, CliForContoCorrenteMG other)
		{
			// The object casts avoid calling this operator again. Two nulls are equal, and a null
			// on the left equals only null.
			if ((object)obj == null) return (object)other == null;
			// A null on the right goes to Equals, which then depends on base.Equals(null).
			return obj.Equals(other);
		}
		public static bool operator !=(CliForContoCorrenteMG obj, CliForContoCorrenteMG other)
		{
			// Defined as the negation of == so the two operators always agree.
			return (obj == other) == false;
		}

		public override IEntityKey CreateKey()
		{
			// Builds a key with no entity passed, whose properties use its own fields.
			return new CliForContoCorrenteMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Passes the entity to the BaseKey constructor. The cast throws if the entity is of
			// another type.
			return new CliForContoCorrenteMGKey((CliForContoCorrenteMG)currentEntity);
		}

		[DataContract ( IsReference = true ) ]
		public class CliForContoCorrenteMGKey : BaseKey{public CliForContoCorrenteMGKey() {
}
/// <summary>
/// The key properties below read the EntityOwner set up by the base class, not the local fields,
/// whenever that owner is present.
/// </summary>
public CliForContoCorrenteMGKey(CliForContoCorrenteMG currentEntity) : base(currentEntity) { }
		/// <summary>
		/// As a nested type, the key can call the entity's private setters. A write always stores
		/// locally first, then pushes the value into the owner, whose setter then updates
		/// notifications and parent rules.
		/// </summary>
		[DataMember ]
		public  decimal CliforCg44 { get { if ( this . EntityOwner != null ){return ( ( CliForContoCorrenteMG ) this . EntityOwner ) . CliforCg44 ;}else return this . _cliforCg44 ;}
set { this . _cliforCg44 = value ;if ( this . EntityOwner != null ){( ( CliForContoCorrenteMG ) this . EntityOwner ) . CliforCg44 = value ;}}}
		[DataMember ]
		public  decimal DittaCg18 { get { if ( this . EntityOwner != null ){return ( ( CliForContoCorrenteMG ) this . EntityOwner ) . DittaCg18 ;}else return this . _dittaCg18 ;}
set { this . _dittaCg18 = value ;if ( this . EntityOwner != null ){( ( CliForContoCorrenteMG ) this . EntityOwner ) . DittaCg18 = value ;}}}
		/// <summary>
		/// ProgR follows the same owner-first reads and stored-then-pushed writes as the other key
		/// fields.
		/// </summary>
		[DataMember ]
		public  byte ProgR { get { if ( this . EntityOwner != null ){return ( ( CliForContoCorrenteMG ) this . EntityOwner ) . ProgR ;}else return this . _progR ;}
set { this . _progR = value ;if ( this . EntityOwner != null ){( ( CliForContoCorrenteMG ) this . EntityOwner ) . ProgR = value ;}}}
		[DataMember ]
		public  decimal TipocfCg44 { get { if ( this . EntityOwner != null ){return ( ( CliForContoCorrenteMG ) this . EntityOwner ) . TipocfCg44 ;}else return this . _tipocfCg44 ;}
set { this . _tipocfCg44 = value ;if ( this . EntityOwner != null ){( ( CliForContoCorrenteMG ) this . EntityOwner ) . TipocfCg44 = value ;}}}
/// <summary>
/// These fields are returned only while the key has no EntityOwner; they are always written on set.
/// </summary>
private decimal _cliforCg44 ;
private decimal _dittaCg18 ;
private byte _progR ;
private decimal _tipocfCg44 ;
}
/// <summary>
/// Maps each stored property to its column in table MG35_CLIFORCC. AgenziaCO has no column of its
/// own and is kept through Ccabi and Cccab.
/// </summary>
public static class DatabaseInformations {
public const string TableName = "MG35_CLIFORCC";
public const string Bban = "MG35_BBAN";
public const string Bicbancaestera = "MG35_BICBANCAESTERA";
public const string Ccabi = "MG35_CCABI";
public const string Ccaddetto = "MG35_CCADDETTO";
public const string Cccab = "MG35_CCCAB";
public const string Ccdesagenz = "MG35_CCDESAGENZ";
public const string Ccforn = "MG35_CCFORN";
public const string Ccfornfactor = "MG35_CCFORNFACTOR";
public const string Ccggval = "MG35_CCGGVAL";
public const string CliforCg44 = "MG35_CLIFOR_CG44";
public const string DittaCg18 = "MG35_DITTA_CG18";
public const string FlgPref = "MG35_FLGPREF";
public const string FlgPrefIncassi = "MG35_FLGPREF_INCASSI";
public const string Iban = "MG35_IBAN";
public const string Id = "MG35_ID";
public const string Idbancaestera = "MG35_IDBANCAESTERA";
public const string IndTipoop = "MG35_INDTIPOOP";
public const string Locbancaestera = "MG35_LOCBANCAESTERA";
public const string Nomebancaestera = "MG35_NOMEBANCAESTERA";
public const string ProgR = "MG35_PROGR";
public const string Tipobanca = "MG35_TIPOBANCA";
public const string TipocfCg44 = "MG35_TIPOCF_CG44";
}
/// <summary>
/// Names of the entity, its set, and each property and relation. These strings match the names
/// raised in the change events and passed to GetPropertyValue and LoadExternal.
/// </summary>
public static class Informations {
public const string EntityName = "CliForContoCorrenteMG";
public const string EntitySetName = "CliForContoCorrenteMGSet";
public const string Bban = "Bban";
public const string Bicbancaestera = "Bicbancaestera";
public const string Ccabi = "Ccabi";
public const string Ccaddetto = "Ccaddetto";
public const string Cccab = "Cccab";
public const string Ccdesagenz = "Ccdesagenz";
public const string Ccforn = "Ccforn";
public const string Ccfornfactor = "Ccfornfactor";
public const string Ccggval = "Ccggval";
public const string CliforCg44 = "CliforCg44";
public const string DittaCg18 = "DittaCg18";
public const string FlgPref = "FlgPref";
public const string FlgPrefIncassi = "FlgPrefIncassi";
public const string Iban = "Iban";
public const string Id = "Id";
public const string Idbancaestera = "Idbancaestera";
public const string IndTipoop = "IndTipoop";
public const string Locbancaestera = "Locbancaestera";
public const string Nomebancaestera = "Nomebancaestera";
public const string ProgR = "ProgR";
public const string Tipobanca = "Tipobanca";
public const string TipocfCg44 = "TipocfCg44";
public const string ParentClienteFornitore = "ParentClienteFornitore";
public const string ParentCliForClassificazioni = "ParentCliForClassificazioni";
public const string AgenziaCO = "AgenziaCO";
}
}
}
