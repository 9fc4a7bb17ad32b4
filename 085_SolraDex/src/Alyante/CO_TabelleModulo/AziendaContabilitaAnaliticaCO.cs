using System;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;


namespace SolraDex.Alyante.CO_TabelleModulo {
	#region entity **AziendaContabilitaAnaliticaCO**

	/// <summary>
	/// There are no comments for Alyante.CO55.Models.AziendaContabilitaAnaliticaCO, Alyante.Main in the schema.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(AziendaContabilitaAnaliticaCO_Validations))]
	public partial class AziendaContabilitaAnaliticaCO : BaseEntity, IAziendaContabilitaAnaliticaContract, IEntityWithTypedKey<AziendaContabilitaAnaliticaCO.AziendaContabilitaAnaliticaCOKey> 
	{
		#region Costructors

		/// <summary>
		/// Runs once per AppDomain, before the first instance is built or any static member is
		/// used. Code that reads attributes through TypeDescriptor (DataAnnotations validation,
		/// data binding, property grids) does not follow [MetadataType] on its own in .NET
		/// Framework. Without this provider, the rules declared on
		/// AziendaContabilitaAnaliticaCO_Validations would not be seen by that code, and only the
		/// attributes placed directly on these properties would count.
		/// </summary>
		static AziendaContabilitaAnaliticaCO()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(
					typeof(AziendaContabilitaAnaliticaCO),
					typeof(AziendaContabilitaAnaliticaCO_Validations)), typeof(AziendaContabilitaAnaliticaCO));
		}

		/// <summary>
		/// By the time this runs, the static constructor has already registered the metadata
		/// provider for this type.
		/// </summary>
		public AziendaContabilitaAnaliticaCO() : base() { }

		#endregion

		#region Class "AziendaContabilitaAnaliticaCOKey"
		
		/// <summary>
		/// AziendaContabilitaAnaliticaCOKey is the class that identifies By-Key the instances of "AziendaContabilitaAnaliticaCO" type entity
		/// </summary>
		[DataContract(IsReference=true)]
		public class AziendaContabilitaAnaliticaCOKey : BaseKey
		{
			/// <summary>
			/// Key with no owner: DittaCg18 lives in this key's own field until an owner is set.
			/// </summary>
			public AziendaContabilitaAnaliticaCOKey() : base() { }

			public AziendaContabilitaAnaliticaCOKey(AziendaContabilitaAnaliticaCO currentEntity) : base(currentEntity) { }
			
			/// <summary>
			/// Holds the value only for a key without an EntityOwner. Once an owner is set, the
			/// getter ignores it.
			/// </summary>
			private Decimal _dittaCg18;
			/// <summary>
			/// There are no comments for DittaCg18 in the schema.
			/// </summary>
			[DataMember]
			public Decimal DittaCg18 
			{
				// A key that has an owner never answers from its own copy. It reads the owner,
				// which in turn reads the parent when one is attached.
				get
				{
					if (EntityOwner != null)
					{
						return ((AziendaContabilitaAnaliticaCO)EntityOwner).DittaCg18;
					}
					else
						return this._dittaCg18;
				}
				set 
				{
					this._dittaCg18 = value;
					// The write-back goes through the entity's private setter. That setter assigns
					// CurrentKey.DittaCg18 and so re-enters this setter once. The loop ends
					// because the entity stores its field before updating the key. The local field
					// is assigned first, so a key with no owner still keeps the value.
					if (EntityOwner != null)
					{
						((AziendaContabilitaAnaliticaCO)EntityOwner).DittaCg18  = value;
					}
				}
			}
		}
		#endregion


		#region Parent Properties
		
		
		/// <summary>
		/// Backing value used only while Parent is null. Otherwise it holds the last value written,
		/// which after a Parent assignment is the parent's Ditta. The setter is private, so only
		/// this class and its nested key can change it.
		/// </summary>
		private Decimal _dittaCg18;
		/// <summary>
		/// There are no comments for DittaCg18 in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]  
		internal Decimal DittaCg18  
		{
			get
			{
				// While a parent is attached, it is the only source of the value. The stored field
				// and the key's own field are ignored, so the company code cannot drift from
				// AziendaCO's Ditta. The cast throws if GetPropertyValue returns anything but a
				// boxed Decimal. The property is looked up by the name "Ditta", so renaming it on
				// AziendaCO is not caught by the compiler.
				if (Parent != null)
					return (Decimal) Parent.GetPropertyValue("Ditta");
				else
					return this._dittaCg18;
			}
			private set
			{
				// Events and key sync happen only for a record without a parent. With a parent
				// attached, the getter ignores the field and returns the parent's Ditta, so a
				// change here would not be visible and is only kept as the fallback.
				if (!object.Equals(value, this._dittaCg18) &&
						Parent == null)
				{
					this.OnPropertyChanging("DittaCg18");
					// The field must be written before the key is updated. When the key is bound
					// to this entity, its setter writes the value back through this property. That
					// re-entry stops only because _dittaCg18 already equals value, so the else
					// branch is taken. With these two lines swapped, the setter and the key would
					// call each other without end.
					this._dittaCg18 = value;
					this.CurrentKey.DittaCg18 = value;
					this.OnPropertyChanged("DittaCg18");
				}
				else
				{
					// This branch is taken when a parent is attached, and also when the value is
					// unchanged. The second case is what ends the key write-back loop. Neither
					// case raises events or touches CurrentKey.
					this._dittaCg18 = value;
				}
			}
		}
		#endregion

		#region CodicePDC and CodiceVdS Properties
		
		/// <summary>
		/// There are no comments for CodicePDC in the schema.
		/// </summary>
		public Decimal CodicePDC 
		{
			// Read-only alias of CodPdcPc01, with no field and no [DataMember], so it is not
			// serialized on its own. The CodPdcPc01 setter raises its events under the name
			// "CodPdcPc01" only.
			get { return this.CodPdcPc01; }
		}
		
		/// <summary>
		/// There are no comments for CodiceVdS in the schema.
		/// </summary>
		public Nullable<Decimal> CodiceVdS 
		{
			// Read-only alias of CodVdsPc01. It is null whenever that value is null, and its
			// events are raised under "CodVdsPc01" only.
			get { return this.CodVdsPc01; }
		}
		#endregion
		
		#region Properties		
		
		private String _causaleclCi03;
		/// <summary>
		/// There are no comments for CausaleclCi03 in the schema.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public String CausaleclCi03 
		{
			get { return this._causaleclCi03; }
			set
			{
				// Setter pattern shared by every property below. Assigning a value equal to the
				// current one is a no-op with no events. Otherwise Changing is raised before the
				// field changes and Changed after, so Changing handlers still read the old value.
				// object.Equals on strings is ordinal and case-sensitive, so "ab" to "AB" counts
				// as a change, as does null to any text.
				if( !object.Equals(value, this._causaleclCi03) )
				{
					this.OnPropertyChanging("CausaleclCi03");
					this._causaleclCi03 = value;
					this.OnPropertyChanged("CausaleclCi03");
				}
			}
		}
		
		private String _cauversorepsCi03;
		/// <summary>
		/// There are no comments for CauversorepsCi03 in the schema.
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public String CauversorepsCi03 
		{
			get { return this._cauversorepsCi03; }
			set
			{
				if( !object.Equals(value, this._cauversorepsCi03) )
				{
					this.OnPropertyChanging("CauversorepsCi03");
					this._cauversorepsCi03 = value;
					this.OnPropertyChanged("CauversorepsCi03");
				}
			}
		}
		
		private Decimal _codPdcPc01;
		/// <summary>
		/// There are no comments for CodPdcPc01 in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(3, 0)]  
		public Decimal CodPdcPc01 
		{
			get { return this._codPdcPc01; }
			set
			{
				// A new instance holds 0 here. Assigning 0 to a fresh instance therefore raises no
				// events, and neither does any repeated assignment of the current value.
				if( !object.Equals(value, this._codPdcPc01) )
				{
					this.OnPropertyChanging("CodPdcPc01");
					this._codPdcPc01 = value;
					this.OnPropertyChanged("CodPdcPc01");
				}
			}
		}
		
		private String _codSchedaautoCi28;
		/// <summary>
		/// There are no comments for CodSchedaautoCi28 in the schema.
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public String CodSchedaautoCi28 
		{
			get { return this._codSchedaautoCi28; }
			set
			{
				if( !object.Equals(value, this._codSchedaautoCi28) )
				{
					this.OnPropertyChanging("CodSchedaautoCi28");
					this._codSchedaautoCi28 = value;
					this.OnPropertyChanged("CodSchedaautoCi28");
				}
			}
		}
		
		private Nullable<Decimal> _codVdsPc01;
		/// <summary>
		/// There are no comments for CodVdsPc01 in the schema.
		/// </summary>
		[DataMember]
		[WellFormedNumber(3, 0)]  
		public Nullable<Decimal> CodVdsPc01 
		{
			get { return this._codVdsPc01; }
			set
			{
				// For nullable values, null equals null, so assigning null again raises nothing. A
				// change from null to 0 or from 0 to null does raise events.
				if( !object.Equals(value, this._codVdsPc01) )
				{
					this.OnPropertyChanging("CodVdsPc01");
					this._codVdsPc01 = value;
					this.OnPropertyChanged("CodVdsPc01");
				}
			}
		}
		
		private Nullable<Byte> _configfifo;
		/// <summary>
		/// There are no comments for Configfifo in the schema.
		/// </summary>
		[DataMember]
		public Nullable<Byte> Configfifo 
		{
			get { return this._configfifo; }
			set
			{
				// A Byte? holds 0 to 255 or null by type alone, with no WellFormedNumber rule
				// attached here.
				if( !object.Equals(value, this._configfifo) )
				{
					this.OnPropertyChanging("Configfifo");
					this._configfifo = value;
					this.OnPropertyChanged("Configfifo");
				}
			}
		}
		
		private String _contoclPc03;
		/// <summary>
		/// There are no comments for ContoclPc03 in the schema.
		/// </summary>
		[DataMember]
		[MaxTextLength(15)]
		public String ContoclPc03 
		{
			get { return this._contoclPc03; }
			set
			{
				if( !object.Equals(value, this._contoclPc03) )
				{
					this.OnPropertyChanging("ContoclPc03");
					this._contoclPc03 = value;
					this.OnPropertyChanged("ContoclPc03");
				}
			}
		}
		
		private Nullable<DateTime> _datainisez;
		/// <summary>
		/// There are no comments for Datainisez in the schema.
		/// </summary>
		[DataMember]
		public Nullable<DateTime> Datainisez 
		{
			get { return this._datainisez; }
			set
			{
				// DateTime equality compares ticks only and ignores Kind. Assigning the same ticks
				// with a different Kind raises no events and keeps the old value, Kind included.
				if( !object.Equals(value, this._datainisez) )
				{
					this.OnPropertyChanging("Datainisez");
					this._datainisez = value;
					this.OnPropertyChanged("Datainisez");
				}
			}
		}
		
		
		private Decimal _flgAttcogeps;
		/// <summary>
		/// There are no comments for FlgAttcogeps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgAttcogeps 
		{
			get { return this._flgAttcogeps; }
			set
			{
				if( !object.Equals(value, this._flgAttcogeps) )
				{
					this.OnPropertyChanging("FlgAttcogeps");
					this._flgAttcogeps = value;
					this.OnPropertyChanged("FlgAttcogeps");
				}
			}
		}
		
		private Decimal _flgAttcommps;
		/// <summary>
		/// There are no comments for FlgAttcommps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgAttcommps 
		{
			get { return this._flgAttcommps; }
			set
			{
				if( !object.Equals(value, this._flgAttcommps) )
				{
					this.OnPropertyChanging("FlgAttcommps");
					this._flgAttcommps = value;
					this.OnPropertyChanged("FlgAttcommps");
				}
			}
		}
		
		private Decimal _flgAttversoreps;
		/// <summary>
		/// There are no comments for FlgAttversoreps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgAttversoreps 
		{
			get { return this._flgAttversoreps; }
			set
			{
				if( !object.Equals(value, this._flgAttversoreps) )
				{
					this.OnPropertyChanging("FlgAttversoreps");
					this._flgAttversoreps = value;
					this.OnPropertyChanged("FlgAttversoreps");
				}
			}
		}
		
		private Decimal _flgBloccoregrib;
		/// <summary>
		/// There are no comments for FlgBloccoregrib in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgBloccoregrib 
		{
			get { return this._flgBloccoregrib; }
			set
			{
				if( !object.Equals(value, this._flgBloccoregrib) )
				{
					this.OnPropertyChanging("FlgBloccoregrib");
					this._flgBloccoregrib = value;
					this.OnPropertyChanged("FlgBloccoregrib");
				}
			}
		}
		
		private Decimal _flgCorartps;
		/// <summary>
		/// There are no comments for FlgCorartps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorartps 
		{
			get { return this._flgCorartps; }
			set
			{
				if( !object.Equals(value, this._flgCorartps) )
				{
					this.OnPropertyChanging("FlgCorartps");
					this._flgCorartps = value;
					this.OnPropertyChanged("FlgCorartps");
				}
			}
		}
		
		private Decimal _flgCorfamps;
		/// <summary>
		/// There are no comments for FlgCorfamps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorfamps 
		{
			get { return this._flgCorfamps; }
			set
			{
				if( !object.Equals(value, this._flgCorfamps) )
				{
					this.OnPropertyChanging("FlgCorfamps");
					this._flgCorfamps = value;
					this.OnPropertyChanged("FlgCorfamps");
				}
			}
		}
		
		private Decimal _flgCorgrstat1ps;
		/// <summary>
		/// There are no comments for FlgCorgrstat1ps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorgrstat1ps 
		{
			get { return this._flgCorgrstat1ps; }
			set
			{
				if( !object.Equals(value, this._flgCorgrstat1ps) )
				{
					this.OnPropertyChanging("FlgCorgrstat1ps");
					this._flgCorgrstat1ps = value;
					this.OnPropertyChanged("FlgCorgrstat1ps");
				}
			}
		}
		
		private Decimal _flgCorgrstat2ps;
		/// <summary>
		/// There are no comments for FlgCorgrstat2ps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorgrstat2ps 
		{
			get { return this._flgCorgrstat2ps; }
			set
			{
				if( !object.Equals(value, this._flgCorgrstat2ps) )
				{
					this.OnPropertyChanging("FlgCorgrstat2ps");
					this._flgCorgrstat2ps = value;
					this.OnPropertyChanged("FlgCorgrstat2ps");
				}
			}
		}
		
		private Decimal _flgCorgrstat3ps;
		/// <summary>
		/// There are no comments for FlgCorgrstat3ps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorgrstat3ps 
		{
			get { return this._flgCorgrstat3ps; }
			set
			{
				if( !object.Equals(value, this._flgCorgrstat3ps) )
				{
					this.OnPropertyChanging("FlgCorgrstat3ps");
					this._flgCorgrstat3ps = value;
					this.OnPropertyChanged("FlgCorgrstat3ps");
				}
			}
		}
		
		private Decimal _flgCorgrstat4ps;
		/// <summary>
		/// There are no comments for FlgCorgrstat4ps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorgrstat4ps 
		{
			get { return this._flgCorgrstat4ps; }
			set
			{
				if( !object.Equals(value, this._flgCorgrstat4ps) )
				{
					this.OnPropertyChanging("FlgCorgrstat4ps");
					this._flgCorgrstat4ps = value;
					this.OnPropertyChanged("FlgCorgrstat4ps");
				}
			}
		}
		
		private Decimal _flgCorgrups;
		/// <summary>
		/// There are no comments for FlgCorgrups in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorgrups 
		{
			get { return this._flgCorgrups; }
			set
			{
				if( !object.Equals(value, this._flgCorgrups) )
				{
					this.OnPropertyChanging("FlgCorgrups");
					this._flgCorgrups = value;
					this.OnPropertyChanged("FlgCorgrups");
				}
			}
		}
		
		private Decimal _flgCorsfamps;
		/// <summary>
		/// There are no comments for FlgCorsfamps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorsfamps 
		{
			get { return this._flgCorsfamps; }
			set
			{
				if( !object.Equals(value, this._flgCorsfamps) )
				{
					this.OnPropertyChanging("FlgCorsfamps");
					this._flgCorsfamps = value;
					this.OnPropertyChanged("FlgCorsfamps");
				}
			}
		}
		
		private Decimal _flgCorsgrups;
		/// <summary>
		/// There are no comments for FlgCorsgrups in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgCorsgrups 
		{
			get { return this._flgCorsgrups; }
			set
			{
				if( !object.Equals(value, this._flgCorsgrups) )
				{
					this.OnPropertyChanging("FlgCorsgrups");
					this._flgCorsgrups = value;
					this.OnPropertyChanged("FlgCorsgrups");
				}
			}
		}
		
		private Decimal _flgMemcaucoinps;
		/// <summary>
		/// There are no comments for FlgMemcaucoinps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgMemcaucoinps 
		{
			get { return this._flgMemcaucoinps; }
			set
			{
				if( !object.Equals(value, this._flgMemcaucoinps) )
				{
					this.OnPropertyChanging("FlgMemcaucoinps");
					this._flgMemcaucoinps = value;
					this.OnPropertyChanged("FlgMemcaucoinps");
				}
			}
		}
		
		private Decimal _flgMemcliforps;
		/// <summary>
		/// There are no comments for FlgMemcliforps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgMemcliforps 
		{
			get { return this._flgMemcliforps; }
			set
			{
				if( !object.Equals(value, this._flgMemcliforps) )
				{
					this.OnPropertyChanging("FlgMemcliforps");
					this._flgMemcliforps = value;
					this.OnPropertyChanged("FlgMemcliforps");
				}
			}
		}
		
		private Decimal _flgMemcontops;
		/// <summary>
		/// There are no comments for FlgMemcontops in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgMemcontops 
		{
			get { return this._flgMemcontops; }
			set
			{
				if( !object.Equals(value, this._flgMemcontops) )
				{
					this.OnPropertyChanging("FlgMemcontops");
					this._flgMemcontops = value;
					this.OnPropertyChanged("FlgMemcontops");
				}
			}
		}
		
		private Decimal _flgMemsedeps;
		/// <summary>
		/// There are no comments for FlgMemsedeps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgMemsedeps 
		{
			get { return this._flgMemsedeps; }
			set
			{
				if( !object.Equals(value, this._flgMemsedeps) )
				{
					this.OnPropertyChanging("FlgMemsedeps");
					this._flgMemsedeps = value;
					this.OnPropertyChanged("FlgMemsedeps");
				}
			}
		}
		
		private Decimal _flgMemsezps;
		/// <summary>
		/// There are no comments for FlgMemsezps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgMemsezps 
		{
			get { return this._flgMemsezps; }
			set
			{
				if( !object.Equals(value, this._flgMemsezps) )
				{
					this.OnPropertyChanging("FlgMemsezps");
					this._flgMemsezps = value;
					this.OnPropertyChanged("FlgMemsezps");
				}
			}
		}
		
		private Decimal _flgNoregcontinoatt;
		/// <summary>
		/// There are no comments for FlgNoregcontinoatt in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgNoregcontinoatt 
		{
			get { return this._flgNoregcontinoatt; }
			set
			{
				if( !object.Equals(value, this._flgNoregcontinoatt) )
				{
					this.OnPropertyChanging("FlgNoregcontinoatt");
					this._flgNoregcontinoatt = value;
					this.OnPropertyChanged("FlgNoregcontinoatt");
				}
			}
		}
		
		private Decimal _flgParcosman;
		/// <summary>
		/// There are no comments for FlgParcosman in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgParcosman 
		{
			get { return this._flgParcosman; }
			set
			{
				if( !object.Equals(value, this._flgParcosman) )
				{
					this.OnPropertyChanging("FlgParcosman");
					this._flgParcosman = value;
					this.OnPropertyChanged("FlgParcosman");
				}
			}
		}
		
		private Byte _flgSchedaauto;
		/// <summary>
		/// There are no comments for FlgSchedaauto in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		public Byte FlgSchedaauto 
		{
			get { return this._flgSchedaauto; }
			set
			{
				// Unlike the other Flg properties this is a Byte, not a Decimal, and has no
				// WellFormedNumber rule. Its range of 0 to 255 comes from the type alone, and a
				// new instance holds 0.
				if( !object.Equals(value, this._flgSchedaauto) )
				{
					this.OnPropertyChanging("FlgSchedaauto");
					this._flgSchedaauto = value;
					this.OnPropertyChanged("FlgSchedaauto");
				}
			}
		}
		
		private Decimal _flgSegnoquadra;
		/// <summary>
		/// There are no comments for FlgSegnoquadra in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgSegnoquadra 
		{
			get { return this._flgSegnoquadra; }
			set
			{
				if( !object.Equals(value, this._flgSegnoquadra) )
				{
					this.OnPropertyChanging("FlgSegnoquadra");
					this._flgSegnoquadra = value;
					this.OnPropertyChanged("FlgSegnoquadra");
				}
			}
		}
		
		private Decimal _flgSez;
		/// <summary>
		/// There are no comments for FlgSez in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgSez 
		{
			get { return this._flgSez; }
			set
			{
				if( !object.Equals(value, this._flgSez) )
				{
					this.OnPropertyChanging("FlgSez");
					this._flgSez = value;
					this.OnPropertyChanged("FlgSez");
				}
			}
		}
		
		private Decimal _flgSoloeconomici;
		/// <summary>
		/// There are no comments for FlgSoloeconomici in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal FlgSoloeconomici 
		{
			get { return this._flgSoloeconomici; }
			set
			{
				if( !object.Equals(value, this._flgSoloeconomici) )
				{
					this.OnPropertyChanging("FlgSoloeconomici");
					this._flgSoloeconomici = value;
					this.OnPropertyChanged("FlgSoloeconomici");
				}
			}
		}
		
		private Decimal _indCcommcdcps;
		/// <summary>
		/// There are no comments for IndCcommcdcps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndCcommcdcps 
		{
			get { return this._indCcommcdcps; }
			set
			{
				if( !object.Equals(value, this._indCcommcdcps) )
				{
					this.OnPropertyChanging("IndCcommcdcps");
					this._indCcommcdcps = value;
					this.OnPropertyChanged("IndCcommcdcps");
				}
			}
		}
		
		private Decimal _indCcommvdsps;
		/// <summary>
		/// There are no comments for IndCcommvdsps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndCcommvdsps 
		{
			get { return this._indCcommvdsps; }
			set
			{
				if( !object.Equals(value, this._indCcommvdsps) )
				{
					this.OnPropertyChanging("IndCcommvdsps");
					this._indCcommvdsps = value;
					this.OnPropertyChanged("IndCcommvdsps");
				}
			}
		}
		
		private Nullable<Decimal> _indCorrcogecoin;
		/// <summary>
		/// There are no comments for IndCorrcogecoin in the schema.
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]  
		public Nullable<Decimal> IndCorrcogecoin 
		{
			get { return this._indCorrcogecoin; }
			set
			{
				if( !object.Equals(value, this._indCorrcogecoin) )
				{
					this.OnPropertyChanging("IndCorrcogecoin");
					this._indCorrcogecoin = value;
					this.OnPropertyChanged("IndCorrcogecoin");
				}
			}
		}
		
		private Decimal _indDupldatiagg;
		/// <summary>
		/// There are no comments for IndDupldatiagg in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndDupldatiagg 
		{
			get { return this._indDupldatiagg; }
			set
			{
				if( !object.Equals(value, this._indDupldatiagg) )
				{
					this.OnPropertyChanging("IndDupldatiagg");
					this._indDupldatiagg = value;
					this.OnPropertyChanged("IndDupldatiagg");
				}
			}
		}
		
		private Decimal _indGestdatacomp;
		/// <summary>
		/// There are no comments for IndGestdatacomp in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndGestdatacomp 
		{
			get { return this._indGestdatacomp; }
			set
			{
				if( !object.Equals(value, this._indGestdatacomp) )
				{
					this.OnPropertyChanging("IndGestdatacomp");
					this._indGestdatacomp = value;
					this.OnPropertyChanged("IndGestdatacomp");
				}
			}
		}
		
		private Decimal _indGestivaagric;
		/// <summary>
		/// There are no comments for IndGestivaagric in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndGestivaagric 
		{
			get { return this._indGestivaagric; }
			set
			{
				if( !object.Equals(value, this._indGestivaagric) )
				{
					this.OnPropertyChanging("IndGestivaagric");
					this._indGestivaagric = value;
					this.OnPropertyChanged("IndGestivaagric");
				}
			}
		}
		
		private Decimal _indGestivand;
		/// <summary>
		/// There are no comments for IndGestivand in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndGestivand 
		{
			get { return this._indGestivand; }
			set
			{
				if( !object.Equals(value, this._indGestivand) )
				{
					this.OnPropertyChanging("IndGestivand");
					this._indGestivand = value;
					this.OnPropertyChanged("IndGestivand");
				}
			}
		}
		
		private Decimal _indGestprorata;
		/// <summary>
		/// There are no comments for IndGestprorata in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndGestprorata 
		{
			get { return this._indGestprorata; }
			set
			{
				if( !object.Equals(value, this._indGestprorata) )
				{
					this.OnPropertyChanging("IndGestprorata");
					this._indGestprorata = value;
					this.OnPropertyChanged("IndGestprorata");
				}
			}
		}
		
		private Decimal _indGestprovv;
		/// <summary>
		/// There are no comments for IndGestprovv in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]  
		public Decimal IndGestprovv 
		{
			get { return this._indGestprovv; }
			set
			{
				if( !object.Equals(value, this._indGestprovv) )
				{
					this.OnPropertyChanging("IndGestprovv");
					this._indGestprovv = value;
					this.OnPropertyChanged("IndGestprovv");
				}
			}
		}
		
		private Decimal _indInsccommps;
		/// <summary>
		/// There are no comments for IndInsccommps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndInsccommps 
		{
			get { return this._indInsccommps; }
			set
			{
				if( !object.Equals(value, this._indInsccommps) )
				{
					this.OnPropertyChanging("IndInsccommps");
					this._indInsccommps = value;
					this.OnPropertyChanged("IndInsccommps");
				}
			}
		}
		
		private Decimal _indMemcorrps;
		/// <summary>
		/// There are no comments for IndMemcorrps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndMemcorrps 
		{
			get { return this._indMemcorrps; }
			set
			{
				if( !object.Equals(value, this._indMemcorrps) )
				{
					this.OnPropertyChanging("IndMemcorrps");
					this._indMemcorrps = value;
					this.OnPropertyChanged("IndMemcorrps");
				}
			}
		}
		
		private Decimal _indModpnps;
		/// <summary>
		/// There are no comments for IndModpnps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndModpnps 
		{
			get { return this._indModpnps; }
			set
			{
				if( !object.Equals(value, this._indModpnps) )
				{
					this.OnPropertyChanging("IndModpnps");
					this._indModpnps = value;
					this.OnPropertyChanged("IndModpnps");
				}
			}
		}
		
		private Nullable<Decimal> _indPriorita;
		/// <summary>
		/// There are no comments for IndPriorita in the schema.
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]  
		public Nullable<Decimal> IndPriorita 
		{
			get { return this._indPriorita; }
			set
			{
				if( !object.Equals(value, this._indPriorita) )
				{
					this.OnPropertyChanging("IndPriorita");
					this._indPriorita = value;
					this.OnPropertyChanged("IndPriorita");
				}
			}
		}
		
		private Decimal _indQuantval;
		/// <summary>
		/// There are no comments for IndQuantval in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndQuantval 
		{
			get { return this._indQuantval; }
			set
			{
				if( !object.Equals(value, this._indQuantval) )
				{
					this.OnPropertyChanging("IndQuantval");
					this._indQuantval = value;
					this.OnPropertyChanged("IndQuantval");
				}
			}
		}
		
		private Decimal _indSbilancio;
		/// <summary>
		/// There are no comments for IndSbilancio in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndSbilancio 
		{
			get { return this._indSbilancio; }
			set
			{
				if( !object.Equals(value, this._indSbilancio) )
				{
					this.OnPropertyChanging("IndSbilancio");
					this._indSbilancio = value;
					this.OnPropertyChanged("IndSbilancio");
				}
			}
		}
		
		private Decimal _indSbilanciops;
		/// <summary>
		/// There are no comments for IndSbilanciops in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndSbilanciops 
		{
			get { return this._indSbilanciops; }
			set
			{
				if( !object.Equals(value, this._indSbilanciops) )
				{
					this.OnPropertyChanging("IndSbilanciops");
					this._indSbilanciops = value;
					this.OnPropertyChanged("IndSbilanciops");
				}
			}
		}
		
		private Decimal _indSquadrcoge;
		/// <summary>
		/// There are no comments for IndSquadrcoge in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndSquadrcoge 
		{
			get { return this._indSquadrcoge; }
			set
			{
				if( !object.Equals(value, this._indSquadrcoge) )
				{
					this.OnPropertyChanging("IndSquadrcoge");
					this._indSquadrcoge = value;
					this.OnPropertyChanged("IndSquadrcoge");
				}
			}
		}
		
		private Decimal _indSquadrcogeps;
		/// <summary>
		/// There are no comments for IndSquadrcogeps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndSquadrcogeps 
		{
			get { return this._indSquadrcogeps; }
			set
			{
				if( !object.Equals(value, this._indSquadrcogeps) )
				{
					this.OnPropertyChanging("IndSquadrcogeps");
					this._indSquadrcogeps = value;
					this.OnPropertyChanged("IndSquadrcogeps");
				}
			}
		}
		
		private Decimal _indSquadrnocoge;
		/// <summary>
		/// There are no comments for IndSquadrnocoge in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndSquadrnocoge 
		{
			get { return this._indSquadrnocoge; }
			set
			{
				if( !object.Equals(value, this._indSquadrnocoge) )
				{
					this.OnPropertyChanging("IndSquadrnocoge");
					this._indSquadrnocoge = value;
					this.OnPropertyChanged("IndSquadrnocoge");
				}
			}
		}
		
		private Decimal _indTipocoin;
		/// <summary>
		/// There are no comments for IndTipocoin in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndTipocoin 
		{
			get { return this._indTipocoin; }
			set
			{
				if( !object.Equals(value, this._indTipocoin) )
				{
					this.OnPropertyChanging("IndTipocoin");
					this._indTipocoin = value;
					this.OnPropertyChanged("IndTipocoin");
				}
			}
		}
		
		private Decimal _indVarccommps;
		/// <summary>
		/// There are no comments for IndVarccommps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndVarccommps 
		{
			get { return this._indVarccommps; }
			set
			{
				if( !object.Equals(value, this._indVarccommps) )
				{
					this.OnPropertyChanging("IndVarccommps");
					this._indVarccommps = value;
					this.OnPropertyChanged("IndVarccommps");
				}
			}
		}
		
		private Decimal _indVarcorrps;
		/// <summary>
		/// There are no comments for IndVarcorrps in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]  
		public Decimal IndVarcorrps 
		{
			get { return this._indVarcorrps; }
			set
			{
				if( !object.Equals(value, this._indVarcorrps) )
				{
					this.OnPropertyChanging("IndVarcorrps");
					this._indVarcorrps = value;
					this.OnPropertyChanged("IndVarcorrps");
				}
			}
		}

		#endregion

		#region IEntityWithTypedKey<AziendaContabilitaAnaliticaCOKey> Members

        /// <summary>
        /// Typed view that hides the base CurrentKey. The cast holds as long as the key came from
        /// the CreateKey overrides below. A key of any other type would make it throw
        /// InvalidCastException.
        /// </summary>
        public new AziendaContabilitaAnaliticaCOKey CurrentKey
        {
            get
            {
                return (AziendaContabilitaAnaliticaCOKey)((IEntityWithKey)this).CurrentKey;
            }
        }

		/// <summary>
		/// There are no comments for Parent in the schema.
		/// </summary>
		[DataMember]
		public SolraDex.Alyante.CO_TabelleModulo.AziendaCO Parent 
		{
			// Returns null both when no parent is set and when ParentEntity holds something other
			// than an AziendaCO. In either case DittaCg18 falls back to its stored value.
			get { return ((IEntity)this).ParentEntity as SolraDex.Alyante.CO_TabelleModulo.AziendaCO; }
			internal set 
			{
				// Assigning a parent equal to the current one does nothing: no events, and Ditta
				// is not read again.
				if( !object.Equals(value, ((IEntity)this).ParentEntity) )
				{
					// Changing fires before ParentEntity is replaced, and Changed fires after the
					// company code has been copied. A Changed handler therefore already sees the
					// new parent and its Ditta. Listeners on "DittaCg18" get no event when a
					// parent is attached or swapped, even though the getter's result can change.
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					
					// On detach (value null) the stored company code is left as it was, so the
					// record keeps the last parent's value.
					if (value != null)
					{
						// This runs after ParentEntity has been assigned, so Parent is non-null
						// here and the DittaCg18 setter takes its silent branch. It only stores a
						// snapshot of the parent's Ditta in _dittaCg18. It raises no DittaCg18
						// events and leaves CurrentKey untouched. The getter falls back to that
						// snapshot once the parent is removed. For example, attach a parent whose
						// Ditta is 12, then set Parent to null, and DittaCg18 still reads 12.
						this.DittaCg18  = (Decimal) this.Parent.GetPropertyValue("Ditta");
					}
					
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion


		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey()
		{
			// Builds a key with no owner: its DittaCg18 is its own field and stays 0 until set.
			return new AziendaContabilitaAnaliticaCOKey();
		}
		
		/// <summary>
		/// Builds a key bound to currentEntity, so its DittaCg18 reads and writes through that
		/// entity. The cast throws InvalidCastException for any other entity type, while a null
		/// currentEntity passes it.
		/// </summary>
		public override SolraDex.AlyCE.DomainModel.IEntityKey CreateKey(SolraDex.AlyCE.DomainModel.IEntity currentEntity)
		{
			return new AziendaContabilitaAnaliticaCOKey((AziendaContabilitaAnaliticaCO)currentEntity);
		}

		/// <summary>
		/// Equals method override.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;

			// Relies on base.Equals having rejected null and objects of other types before this
			// point.
			AziendaContabilitaAnaliticaCO cmp = (AziendaContabilitaAnaliticaCO)obj;			
			// Identity is the company code alone. None of the settings properties are compared, so
			// two records for the same company with different flags are equal unless ExtendEquals
			// says otherwise. object.Equals on boxed decimals compares numerically, so 12m and
			// 12.0m match.
			if (!object.Equals(this.DittaCg18, cmp.DittaCg18))
				return false;

			// This check runs only for records that already share the company code.
			if (!this.CustomEqualityEvaluationForAddedItems(cmp))
				return false;

			// Further comparison is opt-in: another part of this partial class may implement
			// ICanExtendEntityEquals. When none does, a matching company code and a passing
			// added-items check decide.
			ICanExtendEntityEquals<AziendaContabilitaAnaliticaCO> extendEquals = this as ICanExtendEntityEquals<AziendaContabilitaAnaliticaCO>;
			if (extendEquals == null)
				return true;

			// ExtendEquals receives an instance already known to share the company code.
			return extendEquals.ExtendEquals(cmp);
		}

		/// <summary>
		/// Gets the hash code for this instance.
		/// </summary>
		public override int GetHashCode()
		{
			// Must agree with Equals, so it hashes the same DittaCg18. Decimal hashing ignores
			// trailing zeros, so 12m and 12.0m hash alike. DittaCg18 follows the parent's Ditta,
			// so attaching or switching the parent can change the hash. An instance changed that
			// way while stored in a HashSet or used as a Dictionary key can no longer be found
			// there.
			int hc = this.DittaCg18.GetHashCode();

			ICanExtendEntityEquals<AziendaContabilitaAnaliticaCO> extendEquals = this as ICanExtendEntityEquals<AziendaContabilitaAnaliticaCO>;
			if (extendEquals == null)
				return hc;

			// Equal instances still hash equally only if ExtendGetHashCode agrees with
			// ExtendEquals. XOR adds nothing to that guarantee.
			return hc ^ extendEquals.ExtendGetHashCode();
		}

		/// <summary>
		/// Operator== override.
		/// </summary>
		public static bool operator ==(AziendaContabilitaAnaliticaCO obj, AziendaContabilitaAnaliticaCO other)
		{
			// The (object) casts compare references and keep this operator from calling itself.
			// Two nulls are equal. Null on the left with an instance on the right is unequal
			// without calling Equals. An instance on the left always delegates to Equals, even
			// when other is null.
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		/// <summary>
		/// Operator!= override.
		/// </summary>
		public static bool operator !=(AziendaContabilitaAnaliticaCO obj, AziendaContabilitaAnaliticaCO other)
		{
			// Defined as the exact negation of ==, so the two operators always agree.
			return !(obj == other);
		}
	}
	#endregion

	#region Informations about the entity

	partial class AziendaContabilitaAnaliticaCO
	{
		/// <summary>
		/// There are no comments for DatabaseInformations.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// There are no comments for DatabaseInformations.TableName in the schema.
			/// </summary>
			public const string TableName = @"CG90_ANADITTACOIN";

			/// <summary>
			/// There are no comments for DatabaseInformations.CausaleclCi03 in the schema.
			/// </summary>
			public const string CausaleclCi03 = @"CG90_CAUSALECL_CI03";

			/// <summary>
			/// There are no comments for DatabaseInformations.CauversorepsCi03 in the schema.
			/// </summary>
			public const string CauversorepsCi03 = @"CG90_CAUVERSOREPS_CI03";

			/// <summary>
			/// There are no comments for DatabaseInformations.CodPdcPc01 in the schema.
			/// </summary>
			public const string CodPdcPc01 = @"CG90_CODPDC_PC01";

			/// <summary>
			/// There are no comments for DatabaseInformations.CodSchedaautoCi28 in the schema.
			/// </summary>
			public const string CodSchedaautoCi28 = @"CG90_CODSCHEDAAUTO_CI28";

			/// <summary>
			/// There are no comments for DatabaseInformations.CodVdsPc01 in the schema.
			/// </summary>
			public const string CodVdsPc01 = @"CG90_CODVDS_PC01";

			/// <summary>
			/// There are no comments for DatabaseInformations.Configfifo in the schema.
			/// </summary>
			public const string Configfifo = @"CG90_CONFIGFIFO";

			/// <summary>
			/// There are no comments for DatabaseInformations.ContoclPc03 in the schema.
			/// </summary>
			public const string ContoclPc03 = @"CG90_CONTOCL_PC03";

			/// <summary>
			/// There are no comments for DatabaseInformations.Datainisez in the schema.
			/// </summary>
			public const string Datainisez = @"CG90_DATAINISEZ";

			/// <summary>
			/// There are no comments for DatabaseInformations.DittaCg18 in the schema.
			/// </summary>
			public const string DittaCg18 = @"CG90_DITTA_CG18";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgAttcogeps in the schema.
			/// </summary>
			public const string FlgAttcogeps = @"CG90_FLGATTCOGEPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgAttcommps in the schema.
			/// </summary>
			public const string FlgAttcommps = @"CG90_FLGATTCOMMPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgAttversoreps in the schema.
			/// </summary>
			public const string FlgAttversoreps = @"CG90_FLGATTVERSOREPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgBloccoregrib in the schema.
			/// </summary>
			public const string FlgBloccoregrib = @"CG90_FLGBLOCCOREGRIB";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorartps in the schema.
			/// </summary>
			public const string FlgCorartps = @"CG90_FLGCORARTPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorfamps in the schema.
			/// </summary>
			public const string FlgCorfamps = @"CG90_FLGCORFAMPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorgrstat1ps in the schema.
			/// </summary>
			public const string FlgCorgrstat1ps = @"CG90_FLGCORGRSTAT1PS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorgrstat2ps in the schema.
			/// </summary>
			public const string FlgCorgrstat2ps = @"CG90_FLGCORGRSTAT2PS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorgrstat3ps in the schema.
			/// </summary>
			public const string FlgCorgrstat3ps = @"CG90_FLGCORGRSTAT3PS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorgrstat4ps in the schema.
			/// </summary>
			public const string FlgCorgrstat4ps = @"CG90_FLGCORGRSTAT4PS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorgrups in the schema.
			/// </summary>
			public const string FlgCorgrups = @"CG90_FLGCORGRUPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorsfamps in the schema.
			/// </summary>
			public const string FlgCorsfamps = @"CG90_FLGCORSFAMPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgCorsgrups in the schema.
			/// </summary>
			public const string FlgCorsgrups = @"CG90_FLGCORSGRUPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgMemcaucoinps in the schema.
			/// </summary>
			public const string FlgMemcaucoinps = @"CG90_FLGMEMCAUCOINPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgMemcliforps in the schema.
			/// </summary>
			public const string FlgMemcliforps = @"CG90_FLGMEMCLIFORPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgMemcontops in the schema.
			/// </summary>
			public const string FlgMemcontops = @"CG90_FLGMEMCONTOPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgMemsedeps in the schema.
			/// </summary>
			public const string FlgMemsedeps = @"CG90_FLGMEMSEDEPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgMemsezps in the schema.
			/// </summary>
			public const string FlgMemsezps = @"CG90_FLGMEMSEZPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgNoregcontinoatt in the schema.
			/// </summary>
			public const string FlgNoregcontinoatt = @"CG90_FLGNOREGCONTINOATT";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgParcosman in the schema.
			/// </summary>
			public const string FlgParcosman = @"CG90_FLGPARCOSMAN";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgSchedaauto in the schema.
			/// </summary>
			public const string FlgSchedaauto = @"CG90_FLGSCHEDAAUTO";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgSegnoquadra in the schema.
			/// </summary>
			public const string FlgSegnoquadra = @"CG90_FLGSEGNOQUADRA";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgSez in the schema.
			/// </summary>
			public const string FlgSez = @"CG90_FLGSEZ";

			/// <summary>
			/// There are no comments for DatabaseInformations.FlgSoloeconomici in the schema.
			/// </summary>
			public const string FlgSoloeconomici = @"CG90_FLGSOLOECONOMICI";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndCcommcdcps in the schema.
			/// </summary>
			public const string IndCcommcdcps = @"CG90_INDCCOMMCDCPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndCcommvdsps in the schema.
			/// </summary>
			public const string IndCcommvdsps = @"CG90_INDCCOMMVDSPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndCorrcogecoin in the schema.
			/// </summary>
			public const string IndCorrcogecoin = @"CG90_INDCORRCOGECOIN";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndDupldatiagg in the schema.
			/// </summary>
			public const string IndDupldatiagg = @"CG90_INDDUPLDATIAGG";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndGestdatacomp in the schema.
			/// </summary>
			public const string IndGestdatacomp = @"CG90_INDGESTDATACOMP";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndGestivaagric in the schema.
			/// </summary>
			public const string IndGestivaagric = @"CG90_INDGESTIVAAGRIC";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndGestivand in the schema.
			/// </summary>
			public const string IndGestivand = @"CG90_INDGESTIVAND";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndGestprorata in the schema.
			/// </summary>
			public const string IndGestprorata = @"CG90_INDGESTPRORATA";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndGestprovv in the schema.
			/// </summary>
			public const string IndGestprovv = @"CG90_INDGESTPROVV";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndInsccommps in the schema.
			/// </summary>
			public const string IndInsccommps = @"CG90_INDINSCCOMMPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndMemcorrps in the schema.
			/// </summary>
			public const string IndMemcorrps = @"CG90_INDMEMCORRPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndModpnps in the schema.
			/// </summary>
			public const string IndModpnps = @"CG90_INDMODPNPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndPriorita in the schema.
			/// </summary>
			public const string IndPriorita = @"CG90_INDPRIORITA";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndQuantval in the schema.
			/// </summary>
			public const string IndQuantval = @"CG90_INDQUANTVAL";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndSbilancio in the schema.
			/// </summary>
			public const string IndSbilancio = @"CG90_INDSBILANCIO";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndSbilanciops in the schema.
			/// </summary>
			public const string IndSbilanciops = @"CG90_INDSBILANCIOPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndSquadrcoge in the schema.
			/// </summary>
			public const string IndSquadrcoge = @"CG90_INDSQUADRCOGE";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndSquadrcogeps in the schema.
			/// </summary>
			public const string IndSquadrcogeps = @"CG90_INDSQUADRCOGEPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndSquadrnocoge in the schema.
			/// </summary>
			public const string IndSquadrnocoge = @"CG90_INDSQUADRNOCOGE";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndTipocoin in the schema.
			/// </summary>
			public const string IndTipocoin = @"CG90_INDTIPOCOIN";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndVarccommps in the schema.
			/// </summary>
			public const string IndVarccommps = @"CG90_INDVARCCOMMPS";

			/// <summary>
			/// There are no comments for DatabaseInformations.IndVarcorrps in the schema.
			/// </summary>
			public const string IndVarcorrps = @"CG90_INDVARCORRPS";
		}

		/// <summary>
		/// There are no comments for Informations.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// There are no comments for Informations.EntityName in the schema.
			/// </summary>
			public const string EntityName = "AziendaContabilitaAnaliticaCO";
			/// <summary>
			/// There are no comments for Informations.EntitySetName in the schema.
			/// </summary>
			public const string EntitySetName = "AziendaContabilitaAnaliticaCOSet";
			
			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.CausaleclCi03 in the schema.
			/// </summary>
			public const string CausaleclCi03 = "CausaleclCi03";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.CauversorepsCi03 in the schema.
			/// </summary>
			public const string CauversorepsCi03 = "CauversorepsCi03";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.CodPdcPc01 in the schema.
			/// </summary>
			public const string CodPdcPc01 = "CodPdcPc01";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.CodSchedaautoCi28 in the schema.
			/// </summary>
			public const string CodSchedaautoCi28 = "CodSchedaautoCi28";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.CodVdsPc01 in the schema.
			/// </summary>
			public const string CodVdsPc01 = "CodVdsPc01";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.Configfifo in the schema.
			/// </summary>
			public const string Configfifo = "Configfifo";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.ContoclPc03 in the schema.
			/// </summary>
			public const string ContoclPc03 = "ContoclPc03";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.Datainisez in the schema.
			/// </summary>
			public const string Datainisez = "Datainisez";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.DittaCg18 in the schema.
			/// </summary>
			public const string DittaCg18 = "DittaCg18";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgAttcogeps in the schema.
			/// </summary>
			public const string FlgAttcogeps = "FlgAttcogeps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgAttcommps in the schema.
			/// </summary>
			public const string FlgAttcommps = "FlgAttcommps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgAttversoreps in the schema.
			/// </summary>
			public const string FlgAttversoreps = "FlgAttversoreps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgBloccoregrib in the schema.
			/// </summary>
			public const string FlgBloccoregrib = "FlgBloccoregrib";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorartps in the schema.
			/// </summary>
			public const string FlgCorartps = "FlgCorartps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorfamps in the schema.
			/// </summary>
			public const string FlgCorfamps = "FlgCorfamps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorgrstat1ps in the schema.
			/// </summary>
			public const string FlgCorgrstat1ps = "FlgCorgrstat1ps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorgrstat2ps in the schema.
			/// </summary>
			public const string FlgCorgrstat2ps = "FlgCorgrstat2ps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorgrstat3ps in the schema.
			/// </summary>
			public const string FlgCorgrstat3ps = "FlgCorgrstat3ps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorgrstat4ps in the schema.
			/// </summary>
			public const string FlgCorgrstat4ps = "FlgCorgrstat4ps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorgrups in the schema.
			/// </summary>
			public const string FlgCorgrups = "FlgCorgrups";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorsfamps in the schema.
			/// </summary>
			public const string FlgCorsfamps = "FlgCorsfamps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgCorsgrups in the schema.
			/// </summary>
			public const string FlgCorsgrups = "FlgCorsgrups";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgMemcaucoinps in the schema.
			/// </summary>
			public const string FlgMemcaucoinps = "FlgMemcaucoinps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgMemcliforps in the schema.
			/// </summary>
			public const string FlgMemcliforps = "FlgMemcliforps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgMemcontops in the schema.
			/// </summary>
			public const string FlgMemcontops = "FlgMemcontops";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgMemsedeps in the schema.
			/// </summary>
			public const string FlgMemsedeps = "FlgMemsedeps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgMemsezps in the schema.
			/// </summary>
			public const string FlgMemsezps = "FlgMemsezps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgNoregcontinoatt in the schema.
			/// </summary>
			public const string FlgNoregcontinoatt = "FlgNoregcontinoatt";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgParcosman in the schema.
			/// </summary>
			public const string FlgParcosman = "FlgParcosman";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgSchedaauto in the schema.
			/// </summary>
			public const string FlgSchedaauto = "FlgSchedaauto";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgSegnoquadra in the schema.
			/// </summary>
			public const string FlgSegnoquadra = "FlgSegnoquadra";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgSez in the schema.
			/// </summary>
			public const string FlgSez = "FlgSez";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.FlgSoloeconomici in the schema.
			/// </summary>
			public const string FlgSoloeconomici = "FlgSoloeconomici";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndCcommcdcps in the schema.
			/// </summary>
			public const string IndCcommcdcps = "IndCcommcdcps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndCcommvdsps in the schema.
			/// </summary>
			public const string IndCcommvdsps = "IndCcommvdsps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndCorrcogecoin in the schema.
			/// </summary>
			public const string IndCorrcogecoin = "IndCorrcogecoin";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndDupldatiagg in the schema.
			/// </summary>
			public const string IndDupldatiagg = "IndDupldatiagg";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndGestdatacomp in the schema.
			/// </summary>
			public const string IndGestdatacomp = "IndGestdatacomp";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndGestivaagric in the schema.
			/// </summary>
			public const string IndGestivaagric = "IndGestivaagric";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndGestivand in the schema.
			/// </summary>
			public const string IndGestivand = "IndGestivand";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndGestprorata in the schema.
			/// </summary>
			public const string IndGestprorata = "IndGestprorata";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndGestprovv in the schema.
			/// </summary>
			public const string IndGestprovv = "IndGestprovv";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndInsccommps in the schema.
			/// </summary>
			public const string IndInsccommps = "IndInsccommps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndMemcorrps in the schema.
			/// </summary>
			public const string IndMemcorrps = "IndMemcorrps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndModpnps in the schema.
			/// </summary>
			public const string IndModpnps = "IndModpnps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndPriorita in the schema.
			/// </summary>
			public const string IndPriorita = "IndPriorita";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndQuantval in the schema.
			/// </summary>
			public const string IndQuantval = "IndQuantval";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndSbilancio in the schema.
			/// </summary>
			public const string IndSbilancio = "IndSbilancio";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndSbilanciops in the schema.
			/// </summary>
			public const string IndSbilanciops = "IndSbilanciops";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndSquadrcoge in the schema.
			/// </summary>
			public const string IndSquadrcoge = "IndSquadrcoge";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndSquadrcogeps in the schema.
			/// </summary>
			public const string IndSquadrcogeps = "IndSquadrcogeps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndSquadrnocoge in the schema.
			/// </summary>
			public const string IndSquadrnocoge = "IndSquadrnocoge";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndTipocoin in the schema.
			/// </summary>
			public const string IndTipocoin = "IndTipocoin";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndVarccommps in the schema.
			/// </summary>
			public const string IndVarccommps = "IndVarccommps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.IndVarcorrps in the schema.
			/// </summary>
			public const string IndVarcorrps = "IndVarcorrps";

			/// <summary>
			/// There are no comments for AziendaContabilitaAnaliticaCO.Parent in the schema.
			/// </summary>
			public const string Parent = "Parent";
		}
	}
	#endregion
}
