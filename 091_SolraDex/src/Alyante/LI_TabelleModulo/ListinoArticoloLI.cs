/*
 * Holds one row of the LI10_LISTARTIC table as an entity object with change-notifying properties,
 * a nested typed key, and equality based on that key. Every property setter compares the new value
 * with the stored one and, only when they differ, raises OnPropertyChanging, assigns the field and
 * raises OnPropertyChanged. Ten of the properties form the key: Equals and GetHashCode use only
 * those ten, and ListinoArticoloLIKey exposes the same ten, reading and writing through the owning
 * entity once it has one. Assigning the ArticoloMG relation copies two of those key parts
 * (CodArtMg66 and OpzioneMg5e) from the related object, or clears them when the relation is set to
 * null. The static constructor registers a metadata provider so that TypeDescriptor lookups on
 * this type also see the attributes declared on ListinoArticoloLI_Validations.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante;

namespace SolraDex.Alyante.LI_TabelleModulo
{
	#region MetadataType authoring class
	
			/// <summary>
			/// Authoring class for ListinoArticoloLI
			/// </summary>
			internal class ListinoArticoloLI_Validations
			{
			}
	#endregion
	
	#region ListinoArticoloLI
	/// <summary>
	/// Entità ListinoArticoloLI. 
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(ListinoArticoloLI_Validations))]
	public class ListinoArticoloLI: BaseEntity, IEntityWithTypedKey<ListinoArticoloLI.ListinoArticoloLIKey>
	{
		#region Static Constructor
		/// <summary>
		/// Runs once, before the first use of the type. The provider is added with
		/// AddProviderTransparent, so TypeDescriptor calls on ListinoArticoloLI merge in attributes
		/// from ListinoArticoloLI_Validations. Reading the MetadataType attribute alone does not do
		/// this for TypeDescriptor-based consumers.
		/// </summary>
		static ListinoArticoloLI()
        {
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(
                new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(
                    typeof(ListinoArticoloLI), 
                    typeof(ListinoArticoloLI_Validations)),
                    	typeof(ListinoArticoloLI));
		}
		#endregion
		
		#region Costruttori
		
		/// <summary>
		/// Only three fields get explicit defaults here. Every other field keeps its type default:
		/// null for strings and nullable values, 0 for decimals and the byte flag.
		/// </summary>
		public ListinoArticoloLI()
		{
				// The default is 1753-01-01 00:00 with Kind Unspecified, the same on every machine
				// whatever its zone. Both validity dates are key parts, so this value takes part in
				// Equals and GetHashCode.
				this._datafineval = new DateTime(1753, 1, 1);
				this._datainizioval = new DateTime(1753, 1, 1);
				// DeposMg58 is a key part and starts as one space rather than null. A fresh entity
				// therefore hashes and compares on a real string for this part. CodArtMg66 and
				// OpzioneMg5e stay null until ArticoloMG or the key sets them.
				this._deposMg58 = " ";
		}
		#endregion
		#region Proprieta
		
		
		/// <summary>
		/// Proprietà Bvmbase.
		/// </summary>
		[DataMember]
		[WellFormedNumber(17, 6)]
		public System.Decimal? Bvmbase 
		{
			get { return this._bvmbase; }
			set {
				// object.Equals boxes both sides and compares them as decimal values, so two nulls
				// are equal and no events fire. Decimal equality ignores scale. For example, with
				// 1.0m stored, assigning 1.00m is a no-op, and the field keeps 1.0m with its
				// single decimal place.
				if (!object.Equals(value, this._bvmbase))
				{
					// Changing is raised before the assignment so handlers still read the old
					// value through the getter. Changed is raised after it, so handlers then read
					// the new one. Every setter in this class keeps this order.
					this.OnPropertyChanging("Bvmbase");
					this._bvmbase = value;
					this.OnPropertyChanged("Bvmbase");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Bvmmolt.
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 4)]
		public System.Decimal? Bvmmolt 
		{
			get { return this._bvmmolt; }
			set {
				if (!object.Equals(value, this._bvmmolt))
				{
					this.OnPropertyChanging("Bvmmolt");
					this._bvmmolt = value;
					this.OnPropertyChanged("Bvmmolt");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Bvmvar.
		/// </summary>
		[DataMember]
		[WellFormedNumber(17, 6)]
		public System.Decimal? Bvmvar 
		{
			get { return this._bvmvar; }
			set {
				if (!object.Equals(value, this._bvmvar))
				{
					this.OnPropertyChanging("Bvmvar");
					this._bvmvar = value;
					this.OnPropertyChanged("Bvmvar");
				}
			}
		}
		
		/// <summary>
		/// Proprietà CodArtMg66.
		/// </summary>
		[DataMember]
		[MaxTextLength(25)]
		[Mandatory]
		public System.String CodArtMg66 
		{
			get { return this._codArtMg66; }
			// The setter is internal, so code outside the assembly cannot assign it directly. It
			// is written by the ArticoloMG setter and by ListinoArticoloLIKey.CodArtMg66, whose
			// public setter forwards here.
			internal set {
				if (!object.Equals(value, this._codArtMg66))
				{
					this.OnPropertyChanging("CodArtMg66");
					this._codArtMg66 = value;
					this.OnPropertyChanged("CodArtMg66");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Datacreaz.
		/// </summary>
		[DataMember]
		public System.DateTime? Datacreaz 
		{
			get { return this._datacreaz; }
			set {
				if (!object.Equals(value, this._datacreaz))
				{
					this.OnPropertyChanging("Datacreaz");
					this._datacreaz = value;
					this.OnPropertyChanged("Datacreaz");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Datafineval.
		/// </summary>
		[DataMember]
		[Mandatory]
		public System.DateTime Datafineval 
		{
			get { return this._datafineval; }
			set {
				// DateTime equality compares ticks only and ignores Kind. Assigning the same
				// instant with a different Kind raises no events and leaves the stored Kind
				// unchanged. This property is part of the key, so a real change also changes
				// GetHashCode.
				if (!object.Equals(value, this._datafineval))
				{
					this.OnPropertyChanging("Datafineval");
					this._datafineval = value;
					this.OnPropertyChanged("Datafineval");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Datainizioval.
		/// </summary>
		[DataMember]
		[Mandatory]
		public System.DateTime Datainizioval 
		{
			get { return this._datainizioval; }
			set {
				// This is a key part like Datafineval. The setter does not compare it with
				// Datafineval, so any ordering between the two dates is left to callers or to
				// validation.
				if (!object.Equals(value, this._datainizioval))
				{
					this.OnPropertyChanging("Datainizioval");
					this._datainizioval = value;
					this.OnPropertyChanged("Datainizioval");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Datastlis.
		/// </summary>
		[DataMember]
		public System.DateTime? Datastlis 
		{
			get { return this._datastlis; }
			set {
				if (!object.Equals(value, this._datastlis))
				{
					this.OnPropertyChanging("Datastlis");
					this._datastlis = value;
					this.OnPropertyChanged("Datastlis");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Dataultagg.
		/// </summary>
		[DataMember]
		public System.DateTime? Dataultagg 
		{
			get { return this._dataultagg; }
			set {
				if (!object.Equals(value, this._dataultagg))
				{
					this.OnPropertyChanging("Dataultagg");
					this._dataultagg = value;
					this.OnPropertyChanged("Dataultagg");
				}
			}
		}
		
		/// <summary>
		/// Proprietà DeposMg58.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(2)]
		public System.String DeposMg58 
		{
			get { return this._deposMg58; }
			set {
				// Null is accepted here even though the constructor starts the value as " ".
				// GetHashCode maps a null DeposMg58 to 0 and Equals treats two nulls as equal.
				if (!object.Equals(value, this._deposMg58))
				{
					this.OnPropertyChanging("DeposMg58");
					this._deposMg58 = value;
					this.OnPropertyChanged("DeposMg58");
				}
			}
		}
		
		/// <summary>
		/// Proprietà DittaCg18.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public System.Decimal DittaCg18 
		{
			get { return this._dittaCg18; }
			set {
				// DittaCg18 is a key part. Changing it on an entity already stored in a hash-based
				// collection moves its hash, and the collection will no longer find it under the
				// new value.
				if (!object.Equals(value, this._dittaCg18))
				{
					this.OnPropertyChanging("DittaCg18");
					this._dittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgDaconf.
		/// </summary>
		[DataMember]
		[Mandatory]
		public System.Byte FlgDaconf 
		{
			get { return this._flgDaconf; }
			set {
				// FlgDaconf is a byte, while the other Flg* properties are decimals. Its default
				// is 0, and the same compare-then-notify rule applies.
				if (!object.Equals(value, this._flgDaconf))
				{
					this.OnPropertyChanging("FlgDaconf");
					this._flgDaconf = value;
					this.OnPropertyChanged("FlgDaconf");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgList.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgList 
		{
			get { return this._flgList; }
			set {
				if (!object.Equals(value, this._flgList))
				{
					this.OnPropertyChanging("FlgList");
					this._flgList = value;
					this.OnPropertyChanged("FlgList");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgPerson.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgPerson 
		{
			get { return this._flgPerson; }
			set {
				if (!object.Equals(value, this._flgPerson))
				{
					this.OnPropertyChanging("FlgPerson");
					this._flgPerson = value;
					this.OnPropertyChanged("FlgPerson");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgProvv.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgProvv 
		{
			get { return this._flgProvv; }
			set {
				if (!object.Equals(value, this._flgProvv))
				{
					this.OnPropertyChanging("FlgProvv");
					this._flgProvv = value;
					this.OnPropertyChanged("FlgProvv");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgUsodecor.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgUsodecor 
		{
			get { return this._flgUsodecor; }
			set {
				if (!object.Equals(value, this._flgUsodecor))
				{
					this.OnPropertyChanging("FlgUsodecor");
					this._flgUsodecor = value;
					this.OnPropertyChanged("FlgUsodecor");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgVariato.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgVariato 
		{
			get { return this._flgVariato; }
			set {
				if (!object.Equals(value, this._flgVariato))
				{
					this.OnPropertyChanging("FlgVariato");
					this._flgVariato = value;
					this.OnPropertyChanged("FlgVariato");
				}
			}
		}
		
		/// <summary>
		/// Proprietà FlgVendacq.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public System.Decimal FlgVendacq 
		{
			get { return this._flgVendacq; }
			set {
				if (!object.Equals(value, this._flgVendacq))
				{
					this.OnPropertyChanging("FlgVendacq");
					this._flgVendacq = value;
					this.OnPropertyChanged("FlgVendacq");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IdmediaCg99.
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public System.Decimal? IdmediaCg99 
		{
			get { return this._idmediaCg99; }
			set {
				if (!object.Equals(value, this._idmediaCg99))
				{
					this.OnPropertyChanging("IdmediaCg99");
					this._idmediaCg99 = value;
					this.OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IndArrot.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public System.Decimal IndArrot 
		{
			get { return this._indArrot; }
			set {
				if (!object.Equals(value, this._indArrot))
				{
					this.OnPropertyChanging("IndArrot");
					this._indArrot = value;
					this.OnPropertyChanged("IndArrot");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IndRicalpr.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public System.Decimal IndRicalpr 
		{
			get { return this._indRicalpr; }
			set {
				if (!object.Equals(value, this._indRicalpr))
				{
					this.OnPropertyChanging("IndRicalpr");
					this._indRicalpr = value;
					this.OnPropertyChanged("IndRicalpr");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IndTipolis.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public System.Decimal IndTipolis 
		{
			get { return this._indTipolis; }
			set {
				if (!object.Equals(value, this._indTipolis))
				{
					this.OnPropertyChanging("IndTipolis");
					this._indTipolis = value;
					this.OnPropertyChanged("IndTipolis");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IndTipovar.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public System.Decimal IndTipovar 
		{
			get { return this._indTipovar; }
			set {
				if (!object.Equals(value, this._indTipovar))
				{
					this.OnPropertyChanging("IndTipovar");
					this._indTipovar = value;
					this.OnPropertyChanged("IndTipovar");
				}
			}
		}
		
		/// <summary>
		/// Proprietà IndUm.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public System.Decimal IndUm 
		{
			get { return this._indUm; }
			set {
				if (!object.Equals(value, this._indUm))
				{
					this.OnPropertyChanging("IndUm");
					this._indUm = value;
					this.OnPropertyChanged("IndUm");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Lastchange.
		/// </summary>
		[DataMember]
		public System.DateTime? Lastchange 
		{
			get { return this._lastchange; }
			set {
				if (!object.Equals(value, this._lastchange))
				{
					this.OnPropertyChanging("Lastchange");
					this._lastchange = value;
					this.OnPropertyChanged("Lastchange");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Liberoval.
		/// </summary>
		[DataMember]
		[WellFormedNumber(17, 6)]
		public System.Decimal? Liberoval 
		{
			get { return this._liberoval; }
			set {
				if (!object.Equals(value, this._liberoval))
				{
					this.OnPropertyChanging("Liberoval");
					this._liberoval = value;
					this.OnPropertyChanged("Liberoval");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Mag1per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Mag1per 
		{
			get { return this._mag1per; }
			set {
				if (!object.Equals(value, this._mag1per))
				{
					this.OnPropertyChanging("Mag1per");
					this._mag1per = value;
					this.OnPropertyChanged("Mag1per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Mag2per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Mag2per 
		{
			get { return this._mag2per; }
			set {
				if (!object.Equals(value, this._mag2per))
				{
					this.OnPropertyChanging("Mag2per");
					this._mag2per = value;
					this.OnPropertyChanged("Mag2per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Magimp.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 6)]
		public System.Decimal Magimp 
		{
			get { return this._magimp; }
			set {
				if (!object.Equals(value, this._magimp))
				{
					this.OnPropertyChanging("Magimp");
					this._magimp = value;
					this.OnPropertyChanged("Magimp");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Note.
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public System.String Note 
		{
			get { return this._note; }
			set {
				// object.Equals on strings is ordinal and treats null and the empty string as
				// different. Going from null to "" or back raises both events.
				if (!object.Equals(value, this._note))
				{
					this.OnPropertyChanging("Note");
					this._note = value;
					this.OnPropertyChanged("Note");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Numlist.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(3, 0)]
		public System.Decimal Numlist 
		{
			get { return this._numlist; }
			set {
				if (!object.Equals(value, this._numlist))
				{
					this.OnPropertyChanging("Numlist");
					this._numlist = value;
					this.OnPropertyChanged("Numlist");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Numpagst.
		/// </summary>
		[DataMember]
		[WellFormedNumber(5, 0)]
		public System.Decimal? Numpagst 
		{
			get { return this._numpagst; }
			set {
				if (!object.Equals(value, this._numpagst))
				{
					this.OnPropertyChanging("Numpagst");
					this._numpagst = value;
					this.OnPropertyChanged("Numpagst");
				}
			}
		}
		
		/// <summary>
		/// Proprietà OpzioneMg5e.
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(20)]
		public System.String OpzioneMg5e 
		{
			get { return this._opzioneMg5e; }
			// This setter is internal like CodArtMg66's. Outside the assembly the value changes
			// through ArticoloMG or through ListinoArticoloLIKey.OpzioneMg5e.
			internal set {
				if (!object.Equals(value, this._opzioneMg5e))
				{
					this.OnPropertyChanging("OpzioneMg5e");
					this._opzioneMg5e = value;
					this.OnPropertyChanged("OpzioneMg5e");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Perricdelta.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(7, 3)]
		public System.Decimal Perricdelta 
		{
			get { return this._perricdelta; }
			set {
				if (!object.Equals(value, this._perricdelta))
				{
					this.OnPropertyChanging("Perricdelta");
					this._perricdelta = value;
					this.OnPropertyChanged("Perricdelta");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Prezzo.
		/// </summary>
		[DataMember]
		[WellFormedNumber(17, 6)]
		public System.Decimal? Prezzo 
		{
			get { return this._prezzo; }
			set {
				// The value may be null, which differs from 0 under object.Equals. Moving from
				// null to 0m raises both events, while 5m to 5.00m raises none.
				if (!object.Equals(value, this._prezzo))
				{
					this.OnPropertyChanging("Prezzo");
					this._prezzo = value;
					this.OnPropertyChanged("Prezzo");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Provimp.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 6)]
		public System.Decimal Provimp 
		{
			get { return this._provimp; }
			set {
				if (!object.Equals(value, this._provimp))
				{
					this.OnPropertyChanging("Provimp");
					this._provimp = value;
					this.OnPropertyChanged("Provimp");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Provper.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Provper 
		{
			get { return this._provper; }
			set {
				if (!object.Equals(value, this._provper))
				{
					this.OnPropertyChanging("Provper");
					this._provper = value;
					this.OnPropertyChanged("Provper");
				}
			}
		}
		
		/// <summary>
		/// Proprietà ProvvscPa10.
		/// </summary>
		[DataMember]
		[MaxTextLength(20)]
		public System.String ProvvscPa10 
		{
			get { return this._provvscPa10; }
			set {
				if (!object.Equals(value, this._provvscPa10))
				{
					this.OnPropertyChanging("ProvvscPa10");
					this._provvscPa10 = value;
					this.OnPropertyChanged("ProvvscPa10");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc1per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc1per 
		{
			get { return this._sc1per; }
			set {
				if (!object.Equals(value, this._sc1per))
				{
					this.OnPropertyChanging("Sc1per");
					this._sc1per = value;
					this.OnPropertyChanged("Sc1per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc2per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc2per 
		{
			get { return this._sc2per; }
			set {
				if (!object.Equals(value, this._sc2per))
				{
					this.OnPropertyChanging("Sc2per");
					this._sc2per = value;
					this.OnPropertyChanged("Sc2per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc3per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc3per 
		{
			get { return this._sc3per; }
			set {
				if (!object.Equals(value, this._sc3per))
				{
					this.OnPropertyChanging("Sc3per");
					this._sc3per = value;
					this.OnPropertyChanged("Sc3per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc4per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc4per 
		{
			get { return this._sc4per; }
			set {
				if (!object.Equals(value, this._sc4per))
				{
					this.OnPropertyChanging("Sc4per");
					this._sc4per = value;
					this.OnPropertyChanged("Sc4per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc5per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc5per 
		{
			get { return this._sc5per; }
			set {
				if (!object.Equals(value, this._sc5per))
				{
					this.OnPropertyChanging("Sc5per");
					this._sc5per = value;
					this.OnPropertyChanged("Sc5per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Sc6per.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(6, 3)]
		public System.Decimal Sc6per 
		{
			get { return this._sc6per; }
			set {
				if (!object.Equals(value, this._sc6per))
				{
					this.OnPropertyChanging("Sc6per");
					this._sc6per = value;
					this.OnPropertyChanged("Sc6per");
				}
			}
		}
		
		/// <summary>
		/// Proprietà ScaglMg02.
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public System.Decimal? ScaglMg02 
		{
			get { return this._scaglMg02; }
			set {
				// Nullable, unlike the Sc1per..Sc6per fields. Null and 0 are distinct values here
				// and switching between them fires the events.
				if (!object.Equals(value, this._scaglMg02))
				{
					this.OnPropertyChanging("ScaglMg02");
					this._scaglMg02 = value;
					this.OnPropertyChanged("ScaglMg02");
				}
			}
		}
		
		/// <summary>
		/// Proprietà Scimp.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(14, 6)]
		public System.Decimal Scimp 
		{
			get { return this._scimp; }
			set {
				if (!object.Equals(value, this._scimp))
				{
					this.OnPropertyChanging("Scimp");
					this._scimp = value;
					this.OnPropertyChanged("Scimp");
				}
			}
		}
		#endregion

		#region Chiavi

		/// <summary>
		/// Hides the base CurrentKey with a typed view of the key returned through IEntityWithKey.
		/// The explicit cast passes a null key through as null and throws InvalidCastException if
		/// the key object is of any other type. Keys made by the CreateKey overrides below satisfy
		/// it.
		/// </summary>
		new public ListinoArticoloLI.ListinoArticoloLIKey CurrentKey
		{ 
		    get { return (ListinoArticoloLI.ListinoArticoloLIKey) ((IEntityWithKey)this).CurrentKey; }
		}

		#endregion
		#region Relazioni Esterne
		
		/// <summary>
		/// Proprietà ArticoloMG.
		/// </summary>
		[DataMember]
		[Mandatory]
		[ExternalRelation]
		public SolraDex.Alyante.MG_TabelleModulo.ArticoloMG ArticoloMG 
		{
			get { return this._articoloMG; }
			set {
				// Comparison uses object.Equals on the related entity, so a different instance
				// with the same key may also count as unchanged, depending on ArticoloMG's own
				// Equals.
				if (!object.Equals(value, this._articoloMG))
				{
					// The two key-part setters below raise their own Changing/Changed pairs. Those
					// pairs nest inside this outer ArticoloMG pair.
					this.OnPropertyChanging("ArticoloMG");
					this._articoloMG = value;

					// update of local properties
					if (this.ArticoloMG != null)
					{
						// Values are read by property name string from the related entity.
						// "CodiceArticoloMG" maps to CodArtMg66, while OpzioneMg5e keeps its name.
						// Each cast to String throws InvalidCastException if the returned value is
						// a non-null object of another type.
						this.CodArtMg66 = (System.String)this.ArticoloMG.GetPropertyValue("CodiceArticoloMG");
						this.OpzioneMg5e = (System.String)this.ArticoloMG.GetPropertyValue("OpzioneMg5e");
					}
					else
					{
						// Clearing the relation also nulls both key parts, so Equals and
						// GetHashCode then see null for CodArtMg66 and OpzioneMg5e.
						this.CodArtMg66 = null;
						this.OpzioneMg5e = null;
					}
					this.OnPropertyChanged("ArticoloMG");
				}
			}
		}

		/// <summary>
		/// Caricamento di ArticoloMG tramite PK
		/// </summary>
		public void SetExternal_ArticoloMG_FromKey(SolraDex.Alyante.MG_TabelleModulo.ArticoloMG.ArticoloMGKey externalKey)
		{
			// The relation name passed to LoadExternal is the same string as
			// Informations.ArticoloMG and as the property name used in change notifications.
			this.LoadExternal("ArticoloMG", externalKey); // Carica il ArticoloMG attraverso la sua chiave.
		}
		#endregion
		#region Equals & GetHashCode
		/// <summary>
		/// Controlla che due oggetti di tipo ListinoArticoloLI siano uguali.
		/// </summary>
		public override bool Equals(Object obj)
		{
			// The cast on the next line relies on base.Equals returning false for null and for
			// objects of other types. If base.Equals returned true for a different type, the cast
			// would throw InvalidCastException.
			if (!base.Equals(obj))
			{
				return false;
			}
			var other = (ListinoArticoloLI) obj;
			// Only the ten key fields are compared. Two entities with the same key but, say,
			// Prezzo 10 and 12 are still Equal. Comparison stops at the first differing field.
			if (!Object.Equals(this.CodArtMg66, other.CodArtMg66)) return false;
			if (!Object.Equals(this.Datafineval, other.Datafineval)) return false;
			if (!Object.Equals(this.Datainizioval, other.Datainizioval)) return false;
			if (!Object.Equals(this.DeposMg58, other.DeposMg58)) return false;
			if (!Object.Equals(this.DittaCg18, other.DittaCg18)) return false;
			if (!Object.Equals(this.FlgUsodecor, other.FlgUsodecor)) return false;
			if (!Object.Equals(this.FlgVendacq, other.FlgVendacq)) return false;
			if (!Object.Equals(this.IndTipolis, other.IndTipolis)) return false;
			if (!Object.Equals(this.Numlist, other.Numlist)) return false;
			if (!Object.Equals(this.OpzioneMg5e, other.OpzioneMg5e)) return false;
			// After the key fields match, the base class gets a further say through
			// CustomEqualityEvaluationForAddedItems before any extension is consulted.
			if (!this.CustomEqualityEvaluationForAddedItems(other)) return false;

			// A subclass that implements ICanExtendEntityEquals can add its own equality
			// condition. Without it, passing the key checks is enough.
			var extensible = this as ICanExtendEntityEquals<ListinoArticoloLI>;

			return extensible == null ? true : extensible.ExtendEquals(other);
		}
		
		public override int GetHashCode()
		{
			// XOR of the same ten key fields that Equals compares, with null strings contributing
			// 0. Entities that are Equal therefore share a hash, because Equals can only add
			// conditions on top of these fields.
			var hash = 
				(this.CodArtMg66 != null ? this.CodArtMg66.GetHashCode() : 0)
				^ this.Datafineval.GetHashCode()
				^ this.Datainizioval.GetHashCode()
				^ (this.DeposMg58 != null ? this.DeposMg58.GetHashCode() : 0)
				^ this.DittaCg18.GetHashCode()
				^ this.FlgUsodecor.GetHashCode()
				^ this.FlgVendacq.GetHashCode()
				^ this.IndTipolis.GetHashCode()
				^ this.Numlist.GetHashCode()
				^ (this.OpzioneMg5e != null ? this.OpzioneMg5e.GetHashCode() : 0);

			// Mirrors the extension hook in Equals, so an entity that extends equality also folds
			// its extra state into the hash.
			var extensible = this as ICanExtendEntityEquals<ListinoArticoloLI>;

			// The extension's hash is XORed onto the key hash rather than replacing it. Equal keys
			// with equal extension hashes still collide as intended.
			return extensible == null ? hash : hash ^ extensible.ExtendGetHashCode();
		}
		
		/// <summary>
		/// Casting to Object forces a reference null check. Comparing obj != null directly would
		/// call this same operator again and recurse. A null left side equals only a null right
		/// side, and any other pair goes to Equals.
		/// </summary>
		public static bool operator ==(ListinoArticoloLI obj, ListinoArticoloLI other) 
		{
			if ((Object) obj != null)
			{
				return obj.Equals(other);
			}
			return (Object) other == null;
		}

		/// <summary>
		/// C# requires == and != to be declared together. Defining one as the negation of the other
		/// keeps them from disagreeing.
		/// </summary>
		public static bool operator !=(ListinoArticoloLI obj, ListinoArticoloLI other) 
		{
			return !(obj == other);
		}
		#endregion
		#region IEntityKeyFactory
		/// <summary>
		/// Produces a detached key whose fields start at type defaults until assigned.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new ListinoArticoloLIKey();
		}
		
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Passes the entity to the BaseKey constructor. The cast throws InvalidCastException
			// if an entity of another type is supplied.
			return new ListinoArticoloLIKey((ListinoArticoloLI)currentEntity);
		}
		#endregion
		
		#region ListinoArticoloLIKey
		/// <summary>
		/// ListinoArticoloLI primary key.
		/// </summary>
		[DataContract(IsReference=true)]
		public class ListinoArticoloLIKey : BaseKey
		{
			#region Keys
			#region _codArtMg66
				/// <summary>
				/// Backing value used only while the key has no EntityOwner. Once an owner is set,
				/// reads go to the entity instead.
				/// </summary>
				private System.String _codArtMg66;
			// Chiave primaria per CodArtMg66
			[DataMember]
			public System.String CodArtMg66
			{
				// With an owner the getter reads the entity's live property, so a value set on the
				// entity later shows up here. The private field may be older than what the getter
				// returns.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).CodArtMg66 : this._codArtMg66); }
				// Writes both the local field and, when attached, the owner's internal setter,
				// which raises the owner's change events. This public setter is the route to
				// change CodArtMg66 from outside the assembly. It does not touch the owner's
				// ArticoloMG reference.
				set { this._codArtMg66 = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).CodArtMg66 = value; } }
			}
			#endregion
			#region _datafineval
				private System.DateTime _datafineval;
			// Chiave primaria per Datafineval
			[DataMember]
			public System.DateTime Datafineval
			{
				// A detached key keeps its own default, DateTime.MinValue (0001-01-01), while a
				// new entity defaults Datafineval to 1753-01-01. An unset detached key therefore
				// does not match a fresh entity on this part.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).Datafineval : this._datafineval); }
				set { this._datafineval = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).Datafineval = value; } }
			}
			#endregion
			#region _datainizioval
				private System.DateTime _datainizioval;
			// Chiave primaria per Datainizioval
			[DataMember]
			public System.DateTime Datainizioval
			{
				// Same owner-first read as the other key parts. A detached key defaults to
				// 0001-01-01, not the entity's 1753-01-01.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).Datainizioval : this._datainizioval); }
				set { this._datainizioval = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).Datainizioval = value; } }
			}
			#endregion
			#region _deposMg58
				private System.String _deposMg58;
			// Chiave primaria per DeposMg58
			[DataMember]
			public System.String DeposMg58
			{
				// A detached key's default is null, whereas a new entity's DeposMg58 is " ". The
				// two do not compare equal on this part until one of them is set.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).DeposMg58 : this._deposMg58); }
				set { this._deposMg58 = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).DeposMg58 = value; } }
			}
			#endregion
			#region _dittaCg18
				private System.Decimal _dittaCg18;
			// Chiave primaria per DittaCg18
			[DataMember]
			public System.Decimal DittaCg18
			{
				// Decimal key part. The detached default is 0, the same as an unassigned entity
				// field.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).DittaCg18 : this._dittaCg18); }
				set { this._dittaCg18 = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).DittaCg18 = value; } }
			}
			#endregion
			#region _flgUsodecor
				private System.Decimal _flgUsodecor;
			// Chiave primaria per FlgUsodecor
			[DataMember]
			public System.Decimal FlgUsodecor
			{
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).FlgUsodecor : this._flgUsodecor); }
				set { this._flgUsodecor = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).FlgUsodecor = value; } }
			}
			#endregion
			#region _flgVendacq
				private System.Decimal _flgVendacq;
			// Chiave primaria per FlgVendacq
			[DataMember]
			public System.Decimal FlgVendacq
			{
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).FlgVendacq : this._flgVendacq); }
				set { this._flgVendacq = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).FlgVendacq = value; } }
			}
			#endregion
			#region _indTipolis
				private System.Decimal _indTipolis;
			// Chiave primaria per IndTipolis
			[DataMember]
			public System.Decimal IndTipolis
			{
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).IndTipolis : this._indTipolis); }
				set { this._indTipolis = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).IndTipolis = value; } }
			}
			#endregion
			#region _numlist
				private System.Decimal _numlist;
			// Chiave primaria per Numlist
			[DataMember]
			public System.Decimal Numlist
			{
				// Setting the key's Numlist while attached changes the entity's Numlist and thus
				// its hash code.
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).Numlist : this._numlist); }
				set { this._numlist = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).Numlist = value; } }
			}
			#endregion
			#region _opzioneMg5e
				private System.String _opzioneMg5e;
			// Chiave primaria per OpzioneMg5e
			[DataMember]
			public System.String OpzioneMg5e
			{
				get { return (this.EntityOwner != null ? ((ListinoArticoloLI)this.EntityOwner).OpzioneMg5e : this._opzioneMg5e); }
				// Forwards to the owner's internal OpzioneMg5e setter. As with CodArtMg66, the
				// related ArticoloMG is left as it was, so the two can differ afterwards.
				set { this._opzioneMg5e = value; if (this.EntityOwner != null) { ((ListinoArticoloLI)this.EntityOwner).OpzioneMg5e = value; } }
			}
			#endregion
			#endregion
			#region Costruttori
			/// <summary>
			/// Detached key with null strings, 0 decimals and DateTime.MinValue dates, the same
			/// state CreateKey() returns.
			/// </summary>
			public ListinoArticoloLIKey()
			 : base()
			{
			}
			
			/// <summary>
			/// Key bound to an existing entity through the BaseKey constructor.
			/// </summary>
			public ListinoArticoloLIKey(ListinoArticoloLI currentEntity) : base(currentEntity){}
			#endregion
		}
		#endregion
		#region MetaData

		#region DatabaseInformations
		/// <summary>
		/// Physical names: TableName for the table and one column constant per scalar property,
		/// each named after its property. The new modifier hides a base member of the same name.
		/// There is no column entry for the ArticoloMG relation, whose values live in the
		/// LI10_CODART_MG66 and LI10_OPZIONE_MG5E columns.
		/// </summary>
		new public static class DatabaseInformations
		{
			/// <summary>
			/// The LI10_ prefix is shared by every column constant below. A renamed column needs
			/// only its string changed here.
			/// </summary>
			public const string TableName = "LI10_LISTARTIC";
			public const string Bvmbase = "LI10_BVMBASE";
			public const string Bvmmolt = "LI10_BVMMOLT";
			public const string Bvmvar = "LI10_BVMVAR";
			public const string CodArtMg66 = "LI10_CODART_MG66";
			public const string Datacreaz = "LI10_DATACREAZ";
			public const string Datafineval = "LI10_DATAFINEVAL";
			public const string Datainizioval = "LI10_DATAINIZIOVAL";
			public const string Datastlis = "LI10_DATASTLIS";
			public const string Dataultagg = "LI10_DATAULTAGG";
			public const string DeposMg58 = "LI10_DEPOS_MG58";
			public const string DittaCg18 = "LI10_DITTA_CG18";
			public const string FlgDaconf = "LI10_FLGDACONF";
			public const string FlgList = "LI10_FLGLIST";
			public const string FlgPerson = "LI10_FLGPERSON";
			public const string FlgProvv = "LI10_FLGPROVV";
			public const string FlgUsodecor = "LI10_FLGUSODECOR";
			public const string FlgVariato = "LI10_FLGVARIATO";
			public const string FlgVendacq = "LI10_FLGVENDACQ";
			public const string IdmediaCg99 = "LI10_IDMEDIA_CG99";
			public const string IndArrot = "LI10_INDARROT";
			public const string IndRicalpr = "LI10_INDRICALPR";
			public const string IndTipolis = "LI10_INDTIPOLIS";
			public const string IndTipovar = "LI10_INDTIPOVAR";
			public const string IndUm = "LI10_INDUM";
			public const string Lastchange = "LI10_LASTCHANGE";
			public const string Liberoval = "LI10_LIBEROVAL";
			public const string Mag1per = "LI10_MAG1PER";
			public const string Mag2per = "LI10_MAG2PER";
			public const string Magimp = "LI10_MAGIMP";
			public const string Note = "LI10_NOTE";
			public const string Numlist = "LI10_NUMLIST";
			public const string Numpagst = "LI10_NUMPAGST";
			public const string OpzioneMg5e = "LI10_OPZIONE_MG5E";
			public const string Perricdelta = "LI10_PERRICDELTA";
			public const string Prezzo = "LI10_PREZZO";
			public const string Provimp = "LI10_PROVIMP";
			public const string Provper = "LI10_PROVPER";
			public const string ProvvscPa10 = "LI10_PROVVSC_PA10";
			public const string Sc1per = "LI10_SC1PER";
			public const string Sc2per = "LI10_SC2PER";
			public const string Sc3per = "LI10_SC3PER";
			public const string Sc4per = "LI10_SC4PER";
			public const string Sc5per = "LI10_SC5PER";
			public const string Sc6per = "LI10_SC6PER";
			public const string ScaglMg02 = "LI10_SCAGL_MG02";
			public const string Scimp = "LI10_SCIMP";
		}
		#endregion

		#region Informations
		/// <summary>
		/// Logical names matching the property names exactly, the same strings passed to
		/// OnPropertyChanging, OnPropertyChanged and LoadExternal. Unlike DatabaseInformations,
		/// this also lists the ArticoloMG relation and the entity set name.
		/// </summary>
		new public static class Informations
		{
			/// <summary>
			/// EntityName equals the class name, and EntitySetName appends "Set" to it.
			/// </summary>
			public const string EntityName = "ListinoArticoloLI";
			public const string EntitySetName = "ListinoArticoloLISet";
			public const string Bvmbase = "Bvmbase";
			public const string Bvmmolt = "Bvmmolt";
			public const string Bvmvar = "Bvmvar";
			public const string CodArtMg66 = "CodArtMg66";
			public const string Datacreaz = "Datacreaz";
			public const string Datafineval = "Datafineval";
			public const string Datainizioval = "Datainizioval";
			public const string Datastlis = "Datastlis";
			public const string Dataultagg = "Dataultagg";
			public const string DeposMg58 = "DeposMg58";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgDaconf = "FlgDaconf";
			public const string FlgList = "FlgList";
			public const string FlgPerson = "FlgPerson";
			public const string FlgProvv = "FlgProvv";
			public const string FlgUsodecor = "FlgUsodecor";
			public const string FlgVariato = "FlgVariato";
			public const string FlgVendacq = "FlgVendacq";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndArrot = "IndArrot";
			public const string IndRicalpr = "IndRicalpr";
			public const string IndTipolis = "IndTipolis";
			public const string IndTipovar = "IndTipovar";
			public const string IndUm = "IndUm";
			public const string Lastchange = "Lastchange";
			public const string Liberoval = "Liberoval";
			public const string Mag1per = "Mag1per";
			public const string Mag2per = "Mag2per";
			public const string Magimp = "Magimp";
			public const string Note = "Note";
			public const string Numlist = "Numlist";
			public const string Numpagst = "Numpagst";
			public const string OpzioneMg5e = "OpzioneMg5e";
			public const string Perricdelta = "Perricdelta";
			public const string Prezzo = "Prezzo";
			public const string Provimp = "Provimp";
			public const string Provper = "Provper";
			public const string ProvvscPa10 = "ProvvscPa10";
			public const string Sc1per = "Sc1per";
			public const string Sc2per = "Sc2per";
			public const string Sc3per = "Sc3per";
			public const string Sc4per = "Sc4per";
			public const string Sc5per = "Sc5per";
			public const string Sc6per = "Sc6per";
			public const string ScaglMg02 = "ScaglMg02";
			public const string Scimp = "Scimp";
			/// <summary>
			/// This relation name must stay equal to the literal used in
			/// SetExternal_ArticoloMG_FromKey and in the relation's change notifications.
			/// </summary>
			public const string ArticoloMG = "ArticoloMG";
		}
		#endregion

		#endregion
		#region Variabili Private
		/// <summary>
		/// Nullable fields start as null. Non-nullable decimals and the byte start at 0 unless the
		/// constructor sets them, so those properties never read as null even when never assigned.
		/// </summary>
		private System.Decimal? _bvmbase;
		private System.Decimal? _bvmmolt;
		private System.Decimal? _bvmvar;
		private System.String _codArtMg66;
		private System.DateTime? _datacreaz;
		/// <summary>
		/// Together with _datainizioval, this field is set to 1753-01-01 by the constructor rather
		/// than DateTime.MinValue.
		/// </summary>
		private System.DateTime _datafineval;
		private System.DateTime _datainizioval;
		private System.DateTime? _datastlis;
		private System.DateTime? _dataultagg;
		/// <summary>
		/// Starts as " " from the constructor, while _codArtMg66 and _opzioneMg5e start null.
		/// </summary>
		private System.String _deposMg58;
		private System.Decimal _dittaCg18;
		private System.Byte _flgDaconf;
		private System.Decimal _flgList;
		private System.Decimal _flgPerson;
		private System.Decimal _flgProvv;
		private System.Decimal _flgUsodecor;
		private System.Decimal _flgVariato;
		private System.Decimal _flgVendacq;
		private System.Decimal? _idmediaCg99;
		private System.Decimal _indArrot;
		private System.Decimal _indRicalpr;
		private System.Decimal _indTipolis;
		private System.Decimal _indTipovar;
		private System.Decimal _indUm;
		private System.DateTime? _lastchange;
		private System.Decimal? _liberoval;
		private System.Decimal _mag1per;
		private System.Decimal _mag2per;
		private System.Decimal _magimp;
		private System.String _note;
		private System.Decimal _numlist;
		private System.Decimal? _numpagst;
		private System.String _opzioneMg5e;
		private System.Decimal _perricdelta;
		private System.Decimal? _prezzo;
		private System.Decimal _provimp;
		private System.Decimal _provper;
		private System.String _provvscPa10;
		private System.Decimal _sc1per;
		private System.Decimal _sc2per;
		private System.Decimal _sc3per;
		private System.Decimal _sc4per;
		private System.Decimal _sc5per;
		private System.Decimal _sc6per;
		private System.Decimal? _scaglMg02;
		private System.Decimal _scimp;
		#region _articoloMG
			/// <summary>
			/// Holds the related article set through ArticoloMG. Writing CodArtMg66 or OpzioneMg5e
			/// through the key leaves this reference unchanged, so it may no longer match those two
			/// fields.
			/// </summary>
			private SolraDex.Alyante.MG_TabelleModulo.ArticoloMG _articoloMG;
		#endregion
		#endregion
	}
	
	#endregion
}
