/*
 * Defines an entity for one row of the DO36_DOCCORPOEST table, holding numbered text, date, flag
 * and numeric fields, with serialization attributes, validation attributes and change
 * notifications on every setter. The key has four parts: DittaCg18, NumregCo99, Prog and ProgRiga.
 * Three of them (DittaCg18, NumregCo99, ProgRiga) are read from the parent DocumentoCorpoMG while
 * one is attached, and from local fields otherwise. The nested DocumentoCorpoEstesoMGKey reads and
 * writes those same values through its owning entity, so the entity and its key stay in step. Two
 * constant classes list the table's column names and the entity's property names.
 */
using System;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// Class represents a DocumentoCorpoEsteso entity.
	/// </summary>
	[MetadataType(typeof(DocumentoCorpoEstesoMG_Validations))]
	[DataContract(IsReference = true)]
	public class DocumentoCorpoEstesoMG : BaseEntity, IEntityWithTypedKey<DocumentoCorpoEstesoMG.DocumentoCorpoEstesoMGKey>
	{
		/// <summary>
		/// Backing fields for the twelve text properties; the setters do not check length, the
		/// MaxTextLength attribute on each property (144 or 72) states the limit.
		/// </summary>
		private String _alfst1;
		private String _alfst10;
		private String _alfst11;
		private String _alfst12;
		private String _alfst2;
		private String _alfst3;
		private String _alfst4;
		private String _alfst5;
		private String _alfst6;
		private String _alfst7;
		private String _alfst8;
		private String _alfst9;
		private DateTime? _datast1;
		private DateTime? _datast2;
		private DateTime? _datast3;
		private DateTime? _datast4;
		private DateTime? _datast5;
		private DateTime? _datast6;
		/// <summary>
		/// Key part used only while Parent is null; while attached, the getter reads the parent
		/// instead and this field just keeps the last copied value.
		/// </summary>
		private Decimal _dittaCg18;
		private Decimal? _flgSt1;
		private Decimal? _flgSt2;
		private Decimal? _flgSt3;
		private Decimal? _flgSt4;
		private Decimal? _idmediaCg99;
		private Decimal? _indSt1;
		private Decimal? _indSt2;
		/// <summary>
		/// Key part with the same rule as _dittaCg18: it is read only while the entity has no
		/// parent.
		/// </summary>
		private String _numregCo99;
		private Decimal? _numst1;
		private Decimal? _numst10;
		private Decimal? _numst11;
		private Decimal? _numst12;
		private Decimal? _numst2;
		private Decimal? _numst3;
		private Decimal? _numst4;
		private Decimal? _numst5;
		private Decimal? _numst6;
		private Decimal? _numst7;
		private Decimal? _numst8;
		private Decimal? _numst9;
		/// <summary>
		/// Key part owned by this entity itself; unlike the other three, it is never copied from
		/// the parent.
		/// </summary>
		private Decimal _prog;
		/// <summary>
		/// Key part with the same parent-or-field rule as _dittaCg18, mirrored from the parent's
		/// "ProgrRiga" value.
		/// </summary>
		private Decimal _progRiga;
		
		/// <summary>
		/// Defines class static constructor. This ensures the attributes to support <see cref="DataAnnotations"/> validations are set.
		/// </summary>
		static DocumentoCorpoEstesoMG()
		{
			// Registers a metadata provider so TypeDescriptor-based validation sees the attributes
			// declared on DocumentoCorpoEstesoMG_Validations as if they were on this class; the
			// static constructor runs once, before the type is first used.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(
					typeof(DocumentoCorpoEstesoMG),
					typeof(DocumentoCorpoEstesoMG_Validations)), 
					typeof(DocumentoCorpoEstesoMG));
		}
		
		public DocumentoCorpoEstesoMG()
		{
			// New instances start with Prog at 1 rather than 0; the field is set directly, so no
			// change events fire during construction.
			_prog = 1;
		}
		
		#region models
		#region Alfst1

		/// <summary>
		/// Every plain property below follows this pattern: the setter compares with object.Equals
		/// and raises OnPropertyChanging, stores, then raises OnPropertyChanged, only on a real
		/// change, so assigning the current value (including null to null) does nothing.
		/// </summary>
		[DataMember()]
		
		[MaxTextLength(144)]
		public String Alfst1 
		{
			get 
			{
				return _alfst1;
			}
			set 
			{
				if (!object.Equals(value, _alfst1)) 
				{
					OnPropertyChanging("Alfst1");
					_alfst1 = value;
					OnPropertyChanged("Alfst1");
				}
			}
		}
		#endregion
		#region Alfst10

		/// <summary>
		/// Alfst5 to Alfst12 carry a 72-character limit, while Alfst1 to Alfst4 carry 144.
		/// </summary>
		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst10 
		{
			get 
			{
				return _alfst10;
			}
			set 
			{
				if (!object.Equals(value, _alfst10)) 
				{
					OnPropertyChanging("Alfst10");
					_alfst10 = value;
					OnPropertyChanged("Alfst10");
				}
			}
		}
		#endregion
		#region Alfst11

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst11 
		{
			get 
			{
				return _alfst11;
			}
			set 
			{
				if (!object.Equals(value, _alfst11)) 
				{
					OnPropertyChanging("Alfst11");
					_alfst11 = value;
					OnPropertyChanged("Alfst11");
				}
			}
		}
		#endregion
		#region Alfst12

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst12 
		{
			get 
			{
				return _alfst12;
			}
			set 
			{
				if (!object.Equals(value, _alfst12)) 
				{
					OnPropertyChanging("Alfst12");
					_alfst12 = value;
					OnPropertyChanged("Alfst12");
				}
			}
		}
		#endregion
		#region Alfst2

		[DataMember()]
		
		[MaxTextLength(144)]
		public String Alfst2 
		{
			get 
			{
				return _alfst2;
			}
			set 
			{
				if (!object.Equals(value, _alfst2)) 
				{
					OnPropertyChanging("Alfst2");
					_alfst2 = value;
					OnPropertyChanged("Alfst2");
				}
			}
		}
		#endregion
		#region Alfst3

		[DataMember()]
		
		[MaxTextLength(144)]
		public String Alfst3 
		{
			get 
			{
				return _alfst3;
			}
			set 
			{
				if (!object.Equals(value, _alfst3)) 
				{
					OnPropertyChanging("Alfst3");
					_alfst3 = value;
					OnPropertyChanged("Alfst3");
				}
			}
		}
		#endregion
		#region Alfst4

		[DataMember()]
		
		[MaxTextLength(144)]
		public String Alfst4 
		{
			get 
			{
				return _alfst4;
			}
			set 
			{
				if (!object.Equals(value, _alfst4)) 
				{
					OnPropertyChanging("Alfst4");
					_alfst4 = value;
					OnPropertyChanged("Alfst4");
				}
			}
		}
		#endregion
		#region Alfst5

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst5 
		{
			get 
			{
				return _alfst5;
			}
			set 
			{
				if (!object.Equals(value, _alfst5)) 
				{
					OnPropertyChanging("Alfst5");
					_alfst5 = value;
					OnPropertyChanged("Alfst5");
				}
			}
		}
		#endregion
		#region Alfst6

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst6 
		{
			get 
			{
				return _alfst6;
			}
			set 
			{
				if (!object.Equals(value, _alfst6)) 
				{
					OnPropertyChanging("Alfst6");
					_alfst6 = value;
					OnPropertyChanged("Alfst6");
				}
			}
		}
		#endregion
		#region Alfst7

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst7 
		{
			get 
			{
				return _alfst7;
			}
			set 
			{
				if (!object.Equals(value, _alfst7)) 
				{
					OnPropertyChanging("Alfst7");
					_alfst7 = value;
					OnPropertyChanged("Alfst7");
				}
			}
		}
		#endregion
		#region Alfst8

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst8 
		{
			get 
			{
				return _alfst8;
			}
			set 
			{
				if (!object.Equals(value, _alfst8)) 
				{
					OnPropertyChanging("Alfst8");
					_alfst8 = value;
					OnPropertyChanged("Alfst8");
				}
			}
		}
		#endregion
		#region Alfst9

		[DataMember()]
		
		[MaxTextLength(72)]
		public String Alfst9 
		{
			get 
			{
				return _alfst9;
			}
			set 
			{
				if (!object.Equals(value, _alfst9)) 
				{
					OnPropertyChanging("Alfst9");
					_alfst9 = value;
					OnPropertyChanged("Alfst9");
				}
			}
		}
		#endregion
		#region Datast1

		/// <summary>
		/// Nullable date; object.Equals treats two nulls as equal, so clearing an already empty
		/// date raises no events.
		/// </summary>
		[DataMember()]
		public DateTime? Datast1 
		{
			get 
			{
				return _datast1;
			}
			set 
			{
				if (!object.Equals(value, _datast1)) 
				{
					OnPropertyChanging("Datast1");
					_datast1 = value;
					OnPropertyChanged("Datast1");
				}
			}
		}
		#endregion
		#region Datast2

		[DataMember()]
		public DateTime? Datast2 
		{
			get 
			{
				return _datast2;
			}
			set 
			{
				if (!object.Equals(value, _datast2)) 
				{
					OnPropertyChanging("Datast2");
					_datast2 = value;
					OnPropertyChanged("Datast2");
				}
			}
		}
		#endregion
		#region Datast3

		[DataMember()]
		public DateTime? Datast3 
		{
			get 
			{
				return _datast3;
			}
			set 
			{
				if (!object.Equals(value, _datast3)) 
				{
					OnPropertyChanging("Datast3");
					_datast3 = value;
					OnPropertyChanged("Datast3");
				}
			}
		}
		#endregion
		#region Datast4

		[DataMember()]
		public DateTime? Datast4 
		{
			get 
			{
				return _datast4;
			}
			set 
			{
				if (!object.Equals(value, _datast4)) 
				{
					OnPropertyChanging("Datast4");
					_datast4 = value;
					OnPropertyChanged("Datast4");
				}
			}
		}
		#endregion
		#region Datast5

		[DataMember()]
		public DateTime? Datast5 
		{
			get 
			{
				return _datast5;
			}
			set 
			{
				if (!object.Equals(value, _datast5)) 
				{
					OnPropertyChanging("Datast5");
					_datast5 = value;
					OnPropertyChanged("Datast5");
				}
			}
		}
		#endregion
		#region Datast6

		[DataMember()]
		public DateTime? Datast6 
		{
			get 
			{
				return _datast6;
			}
			set 
			{
				if (!object.Equals(value, _datast6)) 
				{
					OnPropertyChanging("Datast6");
					_datast6 = value;
					OnPropertyChanged("Datast6");
				}
			}
		}
		#endregion
		#region DittaCg18

		/// <summary>
		/// Internal key part with a private setter, so outside code cannot change it. While a
		/// parent is attached, the getter returns the parent's "Ditta" value, which must be a boxed
		/// decimal or the unboxing cast throws.
		/// </summary>
		[DataMember()]
		[WellFormedNumberAttribute(5, 0)]
		[Mandatory()]
		internal Decimal DittaCg18 
		{
			get 
			{
				if (Parent != null)
				{
					return (decimal)Parent.GetPropertyValue("Ditta");
				}
				return _dittaCg18;
			}
			private set 
			{
				if (!object.Equals(value, _dittaCg18))
				{
					// Detached case. The field is written before CurrentKey, so when the key's
					// setter forwards the value back to this property, object.Equals already sees
					// it as unchanged and the call stops there, with no second round of events.
					// CurrentKey must be non-null here.
					if(Parent == null)
					{
						OnPropertyChanging("DittaCg18");
						_dittaCg18 = value;
						this.CurrentKey.DittaCg18 = value;
						OnPropertyChanged("DittaCg18");
					}
					else
					{ 
						// in this case the inverse propery is: Ditta.
						_dittaCg18 = value;
					}
				}
			}
		}
		#endregion
		#region FlgSt1

		/// <summary>
		/// Nullable flag value checked by the Flag validation attribute; null is allowed because no
		/// Mandatory attribute is present.
		/// </summary>
		[DataMember()]
		
		[Flag()]
		public Decimal? FlgSt1 
		{
			get 
			{
				return _flgSt1;
			}
			set 
			{
				if (!object.Equals(value, _flgSt1)) 
				{
					OnPropertyChanging("FlgSt1");
					_flgSt1 = value;
					OnPropertyChanged("FlgSt1");
				}
			}
		}
		#endregion
		#region FlgSt2

		[DataMember()]
		
		[Flag()]
		public Decimal? FlgSt2 
		{
			get 
			{
				return _flgSt2;
			}
			set 
			{
				if (!object.Equals(value, _flgSt2)) 
				{
					OnPropertyChanging("FlgSt2");
					_flgSt2 = value;
					OnPropertyChanged("FlgSt2");
				}
			}
		}
		#endregion
		#region FlgSt3

		[DataMember()]
		
		[Flag()]
		public Decimal? FlgSt3 
		{
			get 
			{
				return _flgSt3;
			}
			set 
			{
				if (!object.Equals(value, _flgSt3)) 
				{
					OnPropertyChanging("FlgSt3");
					_flgSt3 = value;
					OnPropertyChanged("FlgSt3");
				}
			}
		}
		#endregion
		#region FlgSt4

		[DataMember()]
		
		[Flag()]
		public Decimal? FlgSt4 
		{
			get 
			{
				return _flgSt4;
			}
			set 
			{
				if (!object.Equals(value, _flgSt4)) 
				{
					OnPropertyChanging("FlgSt4");
					_flgSt4 = value;
					OnPropertyChanged("FlgSt4");
				}
			}
		}
		#endregion
		#region IdmediaCg99

		/// <summary>
		/// Nullable whole number validated by WellFormedNumberAttribute with arguments 12 and 0;
		/// the setter itself performs no range check.
		/// </summary>
		[DataMember()]
		
		[WellFormedNumberAttribute(12, 0)]
		public Decimal? IdmediaCg99 
		{
			get 
			{
				return _idmediaCg99;
			}
			set 
			{
				if (!object.Equals(value, _idmediaCg99)) 
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		#endregion
		#region IndSt1

		/// <summary>
		/// IndSt1 and IndSt2 use the arguments 2 and 0; any check happens only where the validation
		/// attributes are evaluated, not in the setter.
		/// </summary>
		[DataMember()]
		
		[WellFormedNumberAttribute(2, 0)]
		public Decimal? IndSt1 
		{
			get 
			{
				return _indSt1;
			}
			set 
			{
				if (!object.Equals(value, _indSt1)) 
				{
					OnPropertyChanging("IndSt1");
					_indSt1 = value;
					OnPropertyChanged("IndSt1");
				}
			}
		}
		#endregion
		#region IndSt2

		[DataMember()]
		
		[WellFormedNumberAttribute(2, 0)]
		public Decimal? IndSt2 
		{
			get 
			{
				return _indSt2;
			}
			set 
			{
				if (!object.Equals(value, _indSt2)) 
				{
					OnPropertyChanging("IndSt2");
					_indSt2 = value;
					OnPropertyChanged("IndSt2");
				}
			}
		}
		#endregion
		#region NumregCo99

		/// <summary>
		/// Same parent-or-field rule as DittaCg18, reading the parent's "NumReg". The cast to
		/// string lets a null value through, but any non-string value throws.
		/// </summary>
		[DataMember()]
		[Mandatory()]
		[MaxTextLength(12)]
		internal String NumregCo99 
		{
			get 
			{
				if (Parent != null)
				{
					return (string)Parent.GetPropertyValue("NumReg");
				}
				return _numregCo99;
			}
			private set 
			{
				if (!object.Equals(value, _numregCo99))
				{
					if(Parent == null)
					{
						OnPropertyChanging("NumregCo99");
						_numregCo99 = value;
						this.CurrentKey.NumregCo99 = value;
						OnPropertyChanged("NumregCo99");
					}
					else
					{ 
						// in this case the inverse propery is: NumReg.
						_numregCo99 = value;
					}
				}
			}
		}
		#endregion
		#region Numst1

		/// <summary>
		/// The twelve Numst properties use WellFormedNumberAttribute(17, 6), the only fields here
		/// with a nonzero second argument.
		/// </summary>
		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst1 
		{
			get 
			{
				return _numst1;
			}
			set 
			{
				if (!object.Equals(value, _numst1)) 
				{
					OnPropertyChanging("Numst1");
					_numst1 = value;
					OnPropertyChanged("Numst1");
				}
			}
		}
		#endregion
		#region Numst10

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst10 
		{
			get 
			{
				return _numst10;
			}
			set 
			{
				if (!object.Equals(value, _numst10)) 
				{
					OnPropertyChanging("Numst10");
					_numst10 = value;
					OnPropertyChanged("Numst10");
				}
			}
		}
		#endregion
		#region Numst11

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst11 
		{
			get 
			{
				return _numst11;
			}
			set 
			{
				if (!object.Equals(value, _numst11)) 
				{
					OnPropertyChanging("Numst11");
					_numst11 = value;
					OnPropertyChanged("Numst11");
				}
			}
		}
		#endregion
		#region Numst12

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst12 
		{
			get 
			{
				return _numst12;
			}
			set 
			{
				if (!object.Equals(value, _numst12)) 
				{
					OnPropertyChanging("Numst12");
					_numst12 = value;
					OnPropertyChanged("Numst12");
				}
			}
		}
		#endregion
		#region Numst2

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst2 
		{
			get 
			{
				return _numst2;
			}
			set 
			{
				if (!object.Equals(value, _numst2)) 
				{
					OnPropertyChanging("Numst2");
					_numst2 = value;
					OnPropertyChanged("Numst2");
				}
			}
		}
		#endregion
		#region Numst3

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst3 
		{
			get 
			{
				return _numst3;
			}
			set 
			{
				if (!object.Equals(value, _numst3)) 
				{
					OnPropertyChanging("Numst3");
					_numst3 = value;
					OnPropertyChanged("Numst3");
				}
			}
		}
		#endregion
		#region Numst4

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst4 
		{
			get 
			{
				return _numst4;
			}
			set 
			{
				if (!object.Equals(value, _numst4)) 
				{
					OnPropertyChanging("Numst4");
					_numst4 = value;
					OnPropertyChanged("Numst4");
				}
			}
		}
		#endregion
		#region Numst5

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst5 
		{
			get 
			{
				return _numst5;
			}
			set 
			{
				if (!object.Equals(value, _numst5)) 
				{
					OnPropertyChanging("Numst5");
					_numst5 = value;
					OnPropertyChanged("Numst5");
				}
			}
		}
		#endregion
		#region Numst6

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst6 
		{
			get 
			{
				return _numst6;
			}
			set 
			{
				if (!object.Equals(value, _numst6)) 
				{
					OnPropertyChanging("Numst6");
					_numst6 = value;
					OnPropertyChanged("Numst6");
				}
			}
		}
		#endregion
		#region Numst7

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst7 
		{
			get 
			{
				return _numst7;
			}
			set 
			{
				if (!object.Equals(value, _numst7)) 
				{
					OnPropertyChanging("Numst7");
					_numst7 = value;
					OnPropertyChanged("Numst7");
				}
			}
		}
		#endregion
		#region Numst8

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst8 
		{
			get 
			{
				return _numst8;
			}
			set 
			{
				if (!object.Equals(value, _numst8)) 
				{
					OnPropertyChanging("Numst8");
					_numst8 = value;
					OnPropertyChanged("Numst8");
				}
			}
		}
		#endregion
		#region Numst9

		[DataMember()]
		
		[WellFormedNumberAttribute(17, 6)]
		public Decimal? Numst9 
		{
			get 
			{
				return _numst9;
			}
			set 
			{
				if (!object.Equals(value, _numst9)) 
				{
					OnPropertyChanging("Numst9");
					_numst9 = value;
					OnPropertyChanged("Numst9");
				}
			}
		}
		#endregion
		#region Prog

		/// <summary>
		/// Public key part. The setter does not touch CurrentKey, because the key's Prog getter
		/// reads this property whenever the key has an owner. Changing it still changes Equals and
		/// GetHashCode results.
		/// </summary>
		[DataMember()]
		
		[WellFormedNumberAttribute(6, 0)]
		[Mandatory()]
		public Decimal Prog 
		{
			get 
			{
				return _prog;
			}
			set 
			{
				if (!object.Equals(value, _prog)) 
				{
					OnPropertyChanging("Prog");
					_prog = value;
					OnPropertyChanged("Prog");
				}
			}
		}
		#endregion
		#region ProgRiga

		/// <summary>
		/// Same parent-or-field rule as DittaCg18. Note that the parent property read is
		/// "ProgrRiga", a different name from this property.
		/// </summary>
		[Mandatory()]
		[DataMember()]
		[WellFormedNumberAttribute(6, 0)]
		internal Decimal ProgRiga 
		{
			get 
			{
				if (Parent != null)
				{
					return (decimal)Parent.GetPropertyValue("ProgrRiga");
				}
				return _progRiga;
			}
			private set 
			{
				if (!object.Equals(value, _progRiga))
				{
					if(Parent == null)
					{
						OnPropertyChanging("ProgRiga");
						_progRiga = value;
						this.CurrentKey.ProgRiga = value;
						OnPropertyChanged("ProgRiga");
					}
					else
					{ 
						// in this case the inverse propery is: ProgrRiga.
						_progRiga = value;
					}
				}
			}
		}
		#endregion
		#endregion
		
		/// <summary>
		/// Typed view of the key kept by the base entity; the direct cast throws if the stored key
		/// is of any other type.
		/// </summary>
		public DocumentoCorpoEstesoMGKey CurrentKey
		{
			get { return (DocumentoCorpoEstesoMGKey)(this as IEntityWithKey).CurrentKey; }
		}

		#region Navigation properties
		/// <summary>
		/// Gets or sets the parent for this instance of <see cref="DocumentoCorpoEstesoMG"/> entity.
		/// </summary>
		[DataMember()]
		public DocumentoCorpoMG Parent
		{
			// The "as" cast yields null both when there is no parent and when the stored parent
			// entity is not a DocumentoCorpoMG, so the three mirrored key parts then fall back to
			// their fields.
			get {return (this as IEntity).ParentEntity as DocumentoCorpoMG; }
			internal set
			{
				if (!object.Equals(value, (this as IEntity).ParentEntity))
				{
					// The parent is stored before the values are copied. The private setters of
					// the three key parts therefore see Parent as non-null and take their else
					// branch, updating only the field, with no events and no key write. For
					// example, a parent with Ditta 5 leaves _dittaCg18 at 5, and after Parent is
					// later set to null, DittaCg18 still returns 5.
					OnPropertyChanging("Parent");
								(this as IEntity).ParentEntity = value;
					if(value != null)
					{
						DittaCg18 = (decimal)Parent.GetPropertyValue("Ditta");
						NumregCo99 = (string)Parent.GetPropertyValue("NumReg");
						ProgRiga = (decimal)Parent.GetPropertyValue("ProgrRiga");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
		#endregion


		#region Equals & HashCode
		/// <summary>
		/// Returns a value that indicates whether this entity instance is equal to a
		/// specified object.
		/// </summary>
		/// <param name="obj">An object to compare to this instance.</param>
		/// <returns>
		///   <c>true</c> if obj and this entity instance are the same type and represent the same value;
		///   otherwise, <c>false</c>.
		/// </returns>
		public override bool Equals(object obj)
		{
			// The direct cast below throws InvalidCastException if base.Equals accepts an object
			// that is not a DocumentoCorpoEstesoMG.
			if (!(base.Equals(obj)))
			{
				return false;
			}
			DocumentoCorpoEstesoMG other = (DocumentoCorpoEstesoMG)obj;
			// Key parts are compared through their properties, so for attached entities the
			// parents' current values are what count.
			if (!object.Equals(DittaCg18, other.DittaCg18))
				return false;
			if (!object.Equals(NumregCo99, other.NumregCo99))
				return false;
			if (!object.Equals(Prog, other.Prog))
				return false;
			if (!object.Equals(ProgRiga, other.ProgRiga))
				return false;
			// Even with all four key parts equal, this extra check can still make the entities
			// unequal.
			if (!CustomEqualityEvaluationForAddedItems(other))
				return false;

			// If a subclass implements ICanExtendEntityEquals, its ExtendEquals result becomes the
			// final answer once the key checks have passed.
			var customEqualityComparer = this as ICanExtendEntityEquals<DocumentoCorpoEstesoMG>;
			if (customEqualityComparer != null)
				return customEqualityComparer.ExtendEquals(other);

			return true;
		}

		/// <summary>
		/// Returns the hash code for this instance.
		/// </summary>
		/// <returns>A 32-bit signed integer that is the hash code for this instance.</returns>
		public override int GetHashCode()
		{
			int hash;
			// The hash combines by XOR the same four key parts that Equals compares, with a null
			// NumregCo99 adding 0. Because these values follow the parent, reattaching or editing
			// the key while the instance sits in a hash-based collection leaves it under a stale
			// hash.
			var tmp = DittaCg18;
			hash = tmp.GetHashCode() ^ (NumregCo99 == null ? 0 : NumregCo99.GetHashCode()) ^ Prog.GetHashCode() ^ ProgRiga.GetHashCode() ;
			// Mixes in the extension hash, matching the ExtendEquals step in Equals, so equal
			// entities keep equal hashes.
			var customEqualityComparer = this as ICanExtendEntityEquals<DocumentoCorpoEstesoMG>;
			if (customEqualityComparer != null)
				return hash ^ customEqualityComparer.ExtendGetHashCode();

			return hash;
		}

		/// <summary>
		/// Indicates whether the values of two specified <see cref="DocumentoCorpoEstesoMG"/> objects are equal.
		/// </summary>
		/// <param name="obj">The dinamic object.</param>
		/// <param name="other">The other dinamic object.</param>
		/// <returns><c>true</c> if entities are the same; <c>false</c> otherwise.</returns>
		public static bool operator ==(DocumentoCorpoEstesoMG obj, DocumentoCorpoEstesoMG other)
		{
			// Casting to object avoids calling this operator recursively: two nulls are equal, and
			// null against non-null is unequal without calling Equals.
			if (((object)obj) != null)
				return obj.Equals(other);
			else
				return ((object)other) == null;
		}

		/// <summary>
		/// Indicates whether the values of two specified <see cref="DocumentoCorpoEstesoMG"/> objects are not equal.
		/// </summary>
		/// <param name="obj">The dinamic object.</param>
		/// <param name="other">The other dinamic object.</param>
		/// <returns><c>true</c> if entities are not the same; <c>false</c> otherwise.</returns>
		public static bool operator !=(DocumentoCorpoEstesoMG obj, DocumentoCorpoEstesoMG other)
		{
			// Defined through == so the two operators can never disagree.
			return !(obj == other);
		}
		#endregion

		#region key factory
		/// <summary>
		/// Creates a new null key for the class <see cref="DocumentoCorpoEstesoMG"/>.
		/// </summary>
		/// <returns>A <see cref="IEntityKey"/> instance.</returns>
		public override IEntityKey CreateKey()
		{
			// Returns a key with no owner, so its getters return its own fields, all at default
			// values (0 and null).
			return new DocumentoCorpoEstesoMGKey();
		}

		/// <summary>
		/// Creates a new key for the class <see cref="DocumentoCorpoEstesoMG"/> with its values set according to the entity instance passed in.
		/// </summary>
		/// <param name="currentEntity">The DocumentoCorpoEsteso current entity.</param>
		/// <returns>A <see cref="IEntityKey"/> instance.</returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Passes the entity to the base key; the direct cast throws for any entity that is not
			// a DocumentoCorpoEstesoMG.
			return new DocumentoCorpoEstesoMGKey((DocumentoCorpoEstesoMG)currentEntity);
		}
		#endregion

		#region SubClass: DocumentoCorpoEstesoMGKey
		/// <summary>
		/// Class represents the key for <see cref="DocumentoCorpoEstesoMG"/> entity.
		/// </summary>
		[DataContract(IsReference = true)]
		public class DocumentoCorpoEstesoMGKey : BaseKey
		{
			/// <summary>
			/// Values the key returns only while it has no EntityOwner; once owned, every getter
			/// reads the owner's properties instead.
			/// </summary>
			private Decimal _dittaCg18;
			private String _numregCo99;
			private Decimal _prog;
			private Decimal _progRiga;
			public DocumentoCorpoEstesoMGKey()
			{
			}

			public DocumentoCorpoEstesoMGKey(DocumentoCorpoEstesoMG currentEntity) : base(currentEntity)
			{
			}

			/// <summary>
			/// The setter stores the value locally and then forwards it to the owner's private
			/// setter, which is reachable because this class is nested. For an attached owner, that
			/// setter only updates its field, so the parent's value still wins on reads.
			/// </summary>
			[DataMember]
			public Decimal DittaCg18 
			{
				get 
				{
					if(EntityOwner != null)
					{
						return ((DocumentoCorpoEstesoMG)EntityOwner).DittaCg18;
					}
					else
						return _dittaCg18;
				}
				set
				{
					_dittaCg18 = value;
					if(EntityOwner != null)
					{
						((DocumentoCorpoEstesoMG)EntityOwner).DittaCg18 = value;
					}
				}
			}
			[DataMember]
			public String NumregCo99 
			{
				get 
				{
					if(EntityOwner != null)
					{
						return ((DocumentoCorpoEstesoMG)EntityOwner).NumregCo99;
					}
					else
						return _numregCo99;
				}
				set
				{
					_numregCo99 = value;
					if(EntityOwner != null)
					{
						((DocumentoCorpoEstesoMG)EntityOwner).NumregCo99 = value;
					}
				}
			}
			/// <summary>
			/// Forwarding to the owner's public Prog setter raises the owner's change events when
			/// the value differs.
			/// </summary>
			[DataMember]
			public Decimal Prog 
			{
				get 
				{
					if(EntityOwner != null)
					{
						return ((DocumentoCorpoEstesoMG)EntityOwner).Prog;
					}
					else
						return _prog;
				}
				set
				{
					_prog = value;
					if(EntityOwner != null)
					{
						((DocumentoCorpoEstesoMG)EntityOwner).Prog = value;
					}
				}
			}
			/// <summary>
			/// The getter goes through the owner, so for an attached owner it returns the parent's
			/// "ProgrRiga" value rather than the field.
			/// </summary>
			[DataMember]
			public Decimal ProgRiga 
			{
				get 
				{
					if(EntityOwner != null)
					{
						return ((DocumentoCorpoEstesoMG)EntityOwner).ProgRiga;
					}
					else
						return _progRiga;
				}
				set
				{
					_progRiga = value;
					if(EntityOwner != null)
					{
						((DocumentoCorpoEstesoMG)EntityOwner).ProgRiga = value;
					}
				}
			}
		}
		#endregion

		#region database
		/// <summary>
		/// Contains the database informations, used to generate the data mapper to the database of this instance of <see cref="DocumentoCorpoEstesoMG"/>.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Column names for the data mapper; each one shares the table's DO36 prefix and maps
			/// to the property of the same constant name.
			/// </summary>
			public const string TableName = "DO36_DOCCORPOEST";
			public const string Alfst1 = "DO36_ALFST1";
			public const string Alfst10 = "DO36_ALFST10";
			public const string Alfst11 = "DO36_ALFST11";
			public const string Alfst12 = "DO36_ALFST12";
			public const string Alfst2 = "DO36_ALFST2";
			public const string Alfst3 = "DO36_ALFST3";
			public const string Alfst4 = "DO36_ALFST4";
			public const string Alfst5 = "DO36_ALFST5";
			public const string Alfst6 = "DO36_ALFST6";
			public const string Alfst7 = "DO36_ALFST7";
			public const string Alfst8 = "DO36_ALFST8";
			public const string Alfst9 = "DO36_ALFST9";
			public const string Datast1 = "DO36_DATAST1";
			public const string Datast2 = "DO36_DATAST2";
			public const string Datast3 = "DO36_DATAST3";
			public const string Datast4 = "DO36_DATAST4";
			public const string Datast5 = "DO36_DATAST5";
			public const string Datast6 = "DO36_DATAST6";
			public const string DittaCg18 = "DO36_DITTA_CG18";
			public const string FlgSt1 = "DO36_FLGST1";
			public const string FlgSt2 = "DO36_FLGST2";
			public const string FlgSt3 = "DO36_FLGST3";
			public const string FlgSt4 = "DO36_FLGST4";
			public const string IdmediaCg99 = "DO36_IDMEDIA_CG99";
			public const string IndSt1 = "DO36_INDST1";
			public const string IndSt2 = "DO36_INDST2";
			public const string NumregCo99 = "DO36_NUMREG_CO99";
			public const string Numst1 = "DO36_NUMST1";
			public const string Numst10 = "DO36_NUMST10";
			public const string Numst11 = "DO36_NUMST11";
			public const string Numst12 = "DO36_NUMST12";
			public const string Numst2 = "DO36_NUMST2";
			public const string Numst3 = "DO36_NUMST3";
			public const string Numst4 = "DO36_NUMST4";
			public const string Numst5 = "DO36_NUMST5";
			public const string Numst6 = "DO36_NUMST6";
			public const string Numst7 = "DO36_NUMST7";
			public const string Numst8 = "DO36_NUMST8";
			public const string Numst9 = "DO36_NUMST9";
			public const string Prog = "DO36_PROG";
			public const string ProgRiga = "DO36_PROGRIGA";
		}
		#endregion

		#region metadata
		/// <summary>
		/// Contains the informations of <see cref="DocumentoCorpoEstesoMG"/>.
		/// </summary>
		public static class Informations
		{
			/// <summary>
			/// Property-name strings matching those passed to OnPropertyChanging and
			/// OnPropertyChanged, plus the entity and entity-set names and the Parent navigation
			/// property.
			/// </summary>
			public const string EntityName = "DocumentoCorpoEstesoMG";
			public const string EntitySetName = "DocumentoCorpoEstesoMGSet";
			public const string Alfst1 = "Alfst1";
			public const string Alfst10 = "Alfst10";
			public const string Alfst11 = "Alfst11";
			public const string Alfst12 = "Alfst12";
			public const string Alfst2 = "Alfst2";
			public const string Alfst3 = "Alfst3";
			public const string Alfst4 = "Alfst4";
			public const string Alfst5 = "Alfst5";
			public const string Alfst6 = "Alfst6";
			public const string Alfst7 = "Alfst7";
			public const string Alfst8 = "Alfst8";
			public const string Alfst9 = "Alfst9";
			public const string Datast1 = "Datast1";
			public const string Datast2 = "Datast2";
			public const string Datast3 = "Datast3";
			public const string Datast4 = "Datast4";
			public const string Datast5 = "Datast5";
			public const string Datast6 = "Datast6";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgSt1 = "FlgSt1";
			public const string FlgSt2 = "FlgSt2";
			public const string FlgSt3 = "FlgSt3";
			public const string FlgSt4 = "FlgSt4";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string IndSt1 = "IndSt1";
			public const string IndSt2 = "IndSt2";
			public const string NumregCo99 = "NumregCo99";
			public const string Numst1 = "Numst1";
			public const string Numst10 = "Numst10";
			public const string Numst11 = "Numst11";
			public const string Numst12 = "Numst12";
			public const string Numst2 = "Numst2";
			public const string Numst3 = "Numst3";
			public const string Numst4 = "Numst4";
			public const string Numst5 = "Numst5";
			public const string Numst6 = "Numst6";
			public const string Numst7 = "Numst7";
			public const string Numst8 = "Numst8";
			public const string Numst9 = "Numst9";
			public const string Prog = "Prog";
			public const string ProgRiga = "ProgRiga";
			public const string Parent = "Parent";
		}
		#endregion
	}
}
