/*
 * Defines an entity stored in table FW8E_MONATTIV whose identity is the single Int16 Idattmon.
 * Equality, the hash code and the nested key all go through that one value, while the other
 * columns are plain properties that raise change notifications. A static constructor registers the
 * companion validations type with TypeDescriptor, so attribute-based validation can read its
 * metadata. The entity owns an ArgomentoEventoGestionaleFWSet child collection, which is
 * registered with the base through AddChildrenCollection. Two constant classes give property names
 * and database column names for code that refers to members by string.
 */
namespace SolraDex.Alyante.FW_TabelleModulo
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using System.Diagnostics.CodeAnalysis;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	[MetadataType(typeof(EventoGestionaleFW_Validations))]
	[DataContract(IsReference = true)]
	public class EventoGestionaleFW : BaseEntity, IEntityWithTypedKey<EventoGestionaleFW.EventoGestionaleFWKey>
	{
		#region Construction

		/// <summary>
		/// Runs once per type before first use. AddProviderTransparent makes TypeDescriptor report
		/// the attributes declared on EventoGestionaleFW_Validations as if they were on this class.
		/// </summary>
		static EventoGestionaleFW()
		{
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(EventoGestionaleFW), typeof(EventoGestionaleFW_Validations)),
				typeof(EventoGestionaleFW));
		}

		public EventoGestionaleFW()
		{
			// Assigns through the internal setter rather than the field, so the new set is also
			// registered through AddChildrenCollection and change events are raised. The field is
			// still null here, so nothing is removed first.
			ArgomentiEventoGestionale = new ArgomentoEventoGestionaleFWSet(this);
		}

		#endregion
		#region Entity Properties

		private DateTime? _datains;
		[DataMember]
		public DateTime? Datains
		{
			get
			{
				return _datains;
			}
			set
			{
				// Each scalar setter in this class follows this pattern. An unchanged value raises
				// no events. Otherwise OnPropertyChanging fires before the field changes and
				// OnPropertyChanged fires after it, so listeners see the old state and then the
				// new one.
				if (!object.Equals(value, _datains))
				{
					this.OnPropertyChanging("Datains");
					_datains = value;
					this.OnPropertyChanged("Datains");
				}
			}
		}

		/// <summary>
		/// The Mandatory and MaxTextLength attributes on Descr, Oggetto and Messaggio are metadata
		/// for validators only; the setter stores any value it is given.
		/// </summary>
		private string _descr;
		[DataMember]
		[MaxTextLength(100)]
		[Mandatory]
		public string Descr
		{
			get
			{
				return _descr;
			}
			set
			{
				if (!object.Equals(value, _descr))
				{
					this.OnPropertyChanging("Descr");
					_descr = value;
					this.OnPropertyChanged("Descr");
				}
			}
		}

		/// <summary>
		/// FlgAdmin and FlgStdprs are marked as flags, but the setter accepts any byte.
		/// </summary>
		private Byte _flgAdmin;
		[DataMember]
		[Flag]
		[Mandatory]
		public Byte FlgAdmin
		{
			get
			{
				return _flgAdmin;
			}
			set
			{
				if (!object.Equals(value, _flgAdmin))
				{
					this.OnPropertyChanging("FlgAdmin");
					_flgAdmin = value;
					this.OnPropertyChanged("FlgAdmin");
				}
			}
		}

		private Byte _flgStdprs;
		[DataMember]
		[Flag]
		[Mandatory]
		public Byte FlgStdprs
		{
			get
			{
				return _flgStdprs;
			}
			set
			{
				if (!object.Equals(value, _flgStdprs))
				{
					this.OnPropertyChanging("FlgStdprs");
					_flgStdprs = value;
					this.OnPropertyChanged("FlgStdprs");
				}
			}
		}

		/// <summary>
		/// Idattmon is the entity's identity: Equals, GetHashCode and the key all use it. Changing
		/// it while the instance sits in a hash-based collection leaves the instance filed under
		/// its old hash.
		/// </summary>
		private Int16 _idattmon;
		[DataMember]
		[Mandatory]
		public Int16 Idattmon
		{
			get
			{
				return _idattmon;
			}
			set
			{
				if (!object.Equals(value, _idattmon))
				{
					this.OnPropertyChanging("Idattmon");
					_idattmon = value;
					this.OnPropertyChanged("Idattmon");
				}
			}
		}

		private Int16 _idraggrFw8d;
		[DataMember]
		[Mandatory]
		public Int16 IdraggrFw8d
		{
			get
			{
				return _idraggrFw8d;
			}
			set
			{
				if (!object.Equals(value, _idraggrFw8d))
				{
					this.OnPropertyChanging("IdraggrFw8d");
					_idraggrFw8d = value;
					this.OnPropertyChanged("IdraggrFw8d");
				}
			}
		}

		private string _messaggio;
		[DataMember]
		[MaxTextLength(1000)]
		[Mandatory]
		public string Messaggio
		{
			get
			{
				return _messaggio;
			}
			set
			{
				if (!object.Equals(value, _messaggio))
				{
					this.OnPropertyChanging("Messaggio");
					_messaggio = value;
					this.OnPropertyChanged("Messaggio");
				}
			}
		}

		private string _oggetto;
		[DataMember]
		[MaxTextLength(100)]
		[Mandatory]
		public string Oggetto
		{
			get
			{
				return _oggetto;
			}
			set
			{
				if (!object.Equals(value, _oggetto))
				{
					this.OnPropertyChanging("Oggetto");
					_oggetto = value;
					this.OnPropertyChanged("Oggetto");
				}
			}
		}

		private Int32 _progR;
		[DataMember]
		[WellFormedNumber(10, 0)]
		[Mandatory]
		public Int32 ProgR
		{
			get
			{
				return _progR;
			}
			set
			{
				if (!object.Equals(value, _progR))
				{
					this.OnPropertyChanging("ProgR");
					_progR = value;
					this.OnPropertyChanged("ProgR");
				}
			}
		}

		private string _testodescr;
		[DataMember]
		public string Testodescr
		{
			get
			{
				return _testodescr;
			}
			set
			{
				if (!object.Equals(value, _testodescr))
				{
					this.OnPropertyChanging("Testodescr");
					_testodescr = value;
					this.OnPropertyChanged("Testodescr");
				}
			}
		}

		private string _versione;
		[DataMember]
		[MaxTextLength(8)]
		public string Versione
		{
			get
			{
				return _versione;
			}
			set
			{
				if (!object.Equals(value, _versione))
				{
					this.OnPropertyChanging("Versione");
					_versione = value;
					this.OnPropertyChanged("Versione");
				}
			}
		}

		#endregion
		#region Entity Key

		/// <summary>
		/// Hides the base CurrentKey with the typed key. The cast matches CreateKey below, because
		/// both of its overloads return EventoGestionaleFWKey.
		/// </summary>
		public new EventoGestionaleFWKey CurrentKey
		{
			get { return (EventoGestionaleFWKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion
		#region Entity Associations

		private ArgomentoEventoGestionaleFWSet _argomentiEventoGestionale;
		[DataMember]
		[InternalMultipleRelation]
		public ArgomentoEventoGestionaleFWSet ArgomentiEventoGestionale
		{
			get
			{
				// Lazy creation covers an instance whose field is still null, such as one built by
				// DataContract deserialization, which does not run constructors. The new set is
				// registered with the base, as the setter does.
				if (_argomentiEventoGestionale == null)
				{
					_argomentiEventoGestionale = new ArgomentoEventoGestionaleFWSet(this);
					this.AddChildrenCollection(_argomentiEventoGestionale);
				}
				return _argomentiEventoGestionale;
			}
			internal set
			{
				// The previous set is unregistered before the swap, so the base does not keep
				// tracking a collection this entity no longer exposes.
				if (!object.Equals(value, _argomentiEventoGestionale))
				{
					this.OnPropertyChanging("ArgomentiEventoGestionale");
					if (_argomentiEventoGestionale != null)
					{
						this.RemoveChildrenCollection(_argomentiEventoGestionale);
					}
					_argomentiEventoGestionale = value;
					this.AddChildrenCollection(_argomentiEventoGestionale);
					this.OnPropertyChanged("ArgomentiEventoGestionale");
				}
			}
		}

		#endregion
		#region Instance Members

		/// <summary>
		/// Two instances are equal only when all of these hold: the base comparison passes, their
		/// Idattmon values match, CustomEqualityEvaluationForAddedItems accepts the pair, and any
		/// ICanExtendEntityEquals implementation agrees. Other columns are ignored, so two rows
		/// with Idattmon 5 and different Descr compare equal if the remaining checks pass.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			else
			{
				var other = (EventoGestionaleFW)obj;
				if (!object.Equals(this.Idattmon, other.Idattmon))
				{
					return false;
				}
				else if (!this.CustomEqualityEvaluationForAddedItems(other))
				{
					 return false;
				}
				else
				{
					var extender = this as ICanExtendEntityEquals<EventoGestionaleFW>;
					return extender == null ? true : extender.ExtendEquals(other);
				}
			}
		}

		public override int GetHashCode()
		{
			// Hashes only Idattmon, the same field Equals compares, and XORs in the extender's
			// hash when the type implements the extension interface.
			var result = this.Idattmon.GetHashCode();
			var extender = this as ICanExtendEntityEquals<EventoGestionaleFW>;
			return extender == null ? result : result ^ extender.ExtendGetHashCode();
		}

		public static bool operator ==(EventoGestionaleFW obj, EventoGestionaleFW other)
		{
			// Casting to object avoids calling this operator recursively. Two nulls compare equal
			// and null against an instance does not; otherwise Equals decides.
			return (object)obj != null ? obj.Equals(other) : (object)other == null;
		}

		public static bool operator !=(EventoGestionaleFW obj, EventoGestionaleFW other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			return new EventoGestionaleFWKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new EventoGestionaleFWKey((EventoGestionaleFW)currentEntity);
		}

		/// <summary>
		/// Typed key for this entity. While it has an owner, Idattmon is read from the owning
		/// entity and written through to it, so key and entity stay in step. Without an owner the
		/// key uses its own field.
		/// </summary>
		[DataContract(IsReference = true)]
		public class EventoGestionaleFWKey : BaseKey
		{
			private Int16 _idattmon;
			[DataMember]
			public Int16 Idattmon
			{
				get
				{
					return
                        this.EntityOwner != null
							? ((EventoGestionaleFW)this.EntityOwner).Idattmon
							: _idattmon;
				}
				set
				{
					// The local field is written even when an owner exists, so the key still holds
					// the value on a later read with no owner.
					_idattmon = value;
					if (this.EntityOwner != null)
					{
						((EventoGestionaleFW)this.EntityOwner).Idattmon = value;
					}
				}
			}

			#region Construction

			public EventoGestionaleFWKey()
				: base()
			{
			}

			public EventoGestionaleFWKey(EventoGestionaleFW currentEntity)
				: base(currentEntity)
			{
			}

			#endregion
		}

		#endregion
		#region Entity Informations

		/// <summary>
		/// Property names as strings, matching the public members above.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "EventoGestionaleFW";
			public const string EntitySetName = "EventoGestionaleFWSet";
			public const string Datains = "Datains";
			public const string Descr = "Descr";
			public const string FlgAdmin = "FlgAdmin";
			public const string FlgStdprs = "FlgStdprs";
			public const string Idattmon = "Idattmon";
			public const string IdraggrFw8d = "IdraggrFw8d";
			public const string Messaggio = "Messaggio";
			public const string Oggetto = "Oggetto";
			public const string ProgR = "ProgR";
			public const string Testodescr = "Testodescr";
			public const string Versione = "Versione";
			public const string ArgomentiEventoGestionale = "ArgomentiEventoGestionale";
		}

		/// <summary>
		/// Table and column names for the same properties. ArgomentiEventoGestionale has no column
		/// here.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "FW8E_MONATTIV";
			public const string Datains = "FW8E_DATAINS";
			public const string Descr = "FW8E_DESCR";
			public const string FlgAdmin = "FW8E_FLGADMIN";
			public const string FlgStdprs = "FW8E_FLGSTDPRS";
			public const string Idattmon = "FW8E_IDATTMON";
			public const string IdraggrFw8d = "FW8E_IDRAGGR_FW8D";
			public const string Messaggio = "FW8E_MESSAGGIO";
			public const string Oggetto = "FW8E_OGGETTO";
			public const string ProgR = "FW8E_PROGR";
			public const string Testodescr = "FW8E_TESTODESCR";
			public const string Versione = "FW8E_VERSIONE";
		}

		#endregion
	}
}
