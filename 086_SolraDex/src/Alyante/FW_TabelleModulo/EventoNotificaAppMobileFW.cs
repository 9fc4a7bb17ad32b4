/*
 * Defines a child entity of NotificaAppMobileFW stored in table FW7C_EVENTNOTIFY, whose identity
 * is the triple IdFw7b, IdFw8e and IndStdpers. IdFw7b mirrors the parent's Id: it is copied when
 * Parent is set and read live from the parent while one is attached. IdFw8e mirrors the Idattmon
 * of the referenced EventoGestionaleFW and is kept in step by the EventoGestionale setter. The
 * nested key reads and writes these values through the owning entity when one is set.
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

	[DataContract(IsReference = true)]
	[MetadataType(typeof(EventoNotificaAppMobileFW_Validations))]
	public class EventoNotificaAppMobileFW : BaseEntity, IEntityWithTypedKey<EventoNotificaAppMobileFW.EventoNotificaAppMobileFWKey>
	{
		#region Construction

		static EventoNotificaAppMobileFW()
		{
			TypeDescriptor.AddProviderTransparent(
				new AssociatedMetadataTypeTypeDescriptionProvider(typeof(EventoNotificaAppMobileFW), typeof(EventoNotificaAppMobileFW_Validations)),
				typeof(EventoNotificaAppMobileFW));
		}

		public EventoNotificaAppMobileFW()
		{
		}

		#endregion
		#region Entity Properties

		private int _idFw7b;
		[DataMember]
		[WellFormedNumber(10, 0)]
		[Mandatory]
		internal Int32 IdFw7b
		{
			get
			{
				// While a parent is attached, the parent's Id wins over the stored field. The
				// field only matters for a detached entity, or after Parent is cleared, when it
				// keeps the last copied value.
				if (Parent != null)
				{
					return (int)Parent.GetPropertyValue("Id");
				}
				return _idFw7b;
			}
			private set
			{
				// Raises events and updates the key only when the entity is detached and the value
				// changes. The field is assigned before CurrentKey.IdFw7b. If the key's owner is
				// this entity, the key writes back into this property, and that call then finds an
				// equal value and takes the else branch instead of recursing.
				if (!object.Equals(value, _idFw7b) && this.Parent == null)
				{
					this.OnPropertyChanging("IdFw7b");
					_idFw7b = value;
					this.CurrentKey.IdFw7b = value;
					this.OnPropertyChanged("IdFw7b");
				}
				else
				{
					// Reached when the value is unchanged or a parent is attached. The field is
					// stored without events, and while a parent is attached the getter ignores it
					// anyway.
					_idFw7b = value;
				}
			}
		}

		private Int16 _idFw8e;
		[DataMember]
		[Mandatory]
		public Int16 IdFw8e
		{
			get
			{
				return _idFw8e;
			}
			set
			{
				if (!object.Equals(value, _idFw8e))
				{
					this.OnPropertyChanging("IdFw8e");
					_idFw8e = value;
					this.OnPropertyChanged("IdFw8e");
				}
			}
		}

		private Byte _indStdpers;
		[DataMember]
		[Mandatory]
		public Byte IndStdpers
		{
			get
			{
				return _indStdpers;
			}
			set
			{
				if (!object.Equals(value, _indStdpers))
				{
					this.OnPropertyChanging("IndStdpers");
					_indStdpers = value;
					this.OnPropertyChanged("IndStdpers");
				}
			}
		}

		#endregion
		#region Entity Key

		public new EventoNotificaAppMobileFWKey CurrentKey
		{
			get { return (EventoNotificaAppMobileFWKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion
		#region Entity Parent

		[DataMember]
		public NotificaAppMobileFW Parent
		{
			// Returns null when the base parent is not a NotificaAppMobileFW.
			get { return ((IEntity)this).ParentEntity as NotificaAppMobileFW; }
			internal set
			{
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					this.OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					if(value != null)
					{
						// Copies the parent's Id. Because Parent is now set, the IdFw7b setter
						// takes its silent branch, so no IdFw7b change events fire. Clearing
						// Parent skips this step and leaves the last copied Id in the field.
						this.IdFw7b = (int)this.Parent.GetPropertyValue("Id");
					}
					this.OnPropertyChanged("Parent");
				}
			}
		}

		#endregion
		#region Entity Associations

		private EventoGestionaleFW _eventoGestionale;
		[DataMember]
		[ExternalRelation]
		[Mandatory]
		public EventoGestionaleFW EventoGestionale
		{
			get
			{
				return _eventoGestionale;
			}
			set
			{
				if (!object.Equals(value, _eventoGestionale))
				{
					this.OnPropertyChanging("EventoGestionale");
					_eventoGestionale = value;
					if(value != null)
					{
						// Keeps the foreign key in step with the association: assigning an event
						// whose Idattmon is 12 sets IdFw8e to 12, and null resets it to 0. The
						// cast unboxes the Int16 that GetPropertyValue returns for Idattmon.
						this.IdFw8e = (Int16)this.EventoGestionale.GetPropertyValue("Idattmon");
					}
					else
					{
						this.IdFw8e = 0;
					}
					this.OnPropertyChanged("EventoGestionale");
				}
			}
		}

		public void SetExternal_EventoGestionale_FromKey(EventoGestionaleFW.EventoGestionaleFWKey externalKey)
		{
			// The first argument must match the EventoGestionale property name, the same string as
			// Informations.EventoGestionale.
			this.LoadExternal("EventoGestionale", externalKey);
		}

		#endregion
		#region Instance Members

		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			else
			{
				var other = (EventoNotificaAppMobileFW)obj;
				// Compares only the three key columns, and the EventoGestionale reference is not
				// compared. IdFw7b comes from the parent when one is attached, so two entries
				// under a parent with Id 7, both with IdFw8e 3 and IndStdpers 0, compare equal if
				// the later checks pass.
				if (!object.Equals(this.IdFw7b, other.IdFw7b)
                    || !object.Equals(this.IdFw8e, other.IdFw8e)
                    || !object.Equals(this.IndStdpers, other.IndStdpers))
                {
					return false;
				}
				else if (!this.CustomEqualityEvaluationForAddedItems(other))
				{
					 return false;
				}
				else
				{
					var extender = this as ICanExtendEntityEquals<EventoNotificaAppMobileFW>;
					return extender == null ? true : extender.ExtendEquals(other);
				}
			}
		}

		public override int GetHashCode()
		{
			// XOR of the same three values that Equals compares, so equal instances get equal
			// hashes before any extender contribution.
			var result = this.IdFw7b.GetHashCode()
				^ this.IdFw8e.GetHashCode()
				^ this.IndStdpers.GetHashCode();
			var extender = this as ICanExtendEntityEquals<EventoNotificaAppMobileFW>;
			return extender == null ? result : result ^ extender.ExtendGetHashCode();
		}

		public static bool operator ==(EventoNotificaAppMobileFW obj, EventoNotificaAppMobileFW other)
		{
			return (object)obj != null ? obj.Equals(other) : (object)other == null;
		}

		public static bool operator !=(EventoNotificaAppMobileFW obj, EventoNotificaAppMobileFW other)
		{
			return !(obj == other);
		}

		public override IEntityKey CreateKey()
		{
			return new EventoNotificaAppMobileFWKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new EventoNotificaAppMobileFWKey((EventoNotificaAppMobileFW)currentEntity);
		}

		/// <summary>
		/// Typed key holding the three identity values, each delegating to the owning entity when
		/// one is set. Writing IdFw7b to an owner that has a Parent only updates the owner's field,
		/// so reading it back still returns the parent's Id.
		/// </summary>
		[DataContract(IsReference = true)]
		public class EventoNotificaAppMobileFWKey : BaseKey
		{
			private Int32 _idFw7b;
			[DataMember]
			public Int32 IdFw7b
			{
				get
				{
					return
                        this.EntityOwner != null
							? ((EventoNotificaAppMobileFW)this.EntityOwner).IdFw7b
							: _idFw7b;
				}
				set
				{
					_idFw7b = value;
					if (this.EntityOwner != null)
					{
						((EventoNotificaAppMobileFW)this.EntityOwner).IdFw7b = value;
					}
				}
			}
			private Int16 _idFw8e;
			[DataMember]
			public Int16 IdFw8e
			{
				get
				{
					return
                        this.EntityOwner != null
							? ((EventoNotificaAppMobileFW)this.EntityOwner).IdFw8e
							: _idFw8e;
				}
				set
				{
					_idFw8e = value;
					if (this.EntityOwner != null)
					{
						((EventoNotificaAppMobileFW)this.EntityOwner).IdFw8e = value;
					}
				}
			}
			private Byte _indStdpers;
			[DataMember]
			public Byte IndStdpers
			{
				get
				{
					return
                        this.EntityOwner != null
							? ((EventoNotificaAppMobileFW)this.EntityOwner).IndStdpers
							: _indStdpers;
				}
				set
				{
					_indStdpers = value;
					if (this.EntityOwner != null)
					{
						((EventoNotificaAppMobileFW)this.EntityOwner).IndStdpers = value;
					}
				}
			}

			#region Construction

			public EventoNotificaAppMobileFWKey()
				: base()
			{
			}

			public EventoNotificaAppMobileFWKey(EventoNotificaAppMobileFW currentEntity)
				: base(currentEntity)
			{
			}

			#endregion
		}

		#endregion
		#region Entity Informations

		public static class Informations
		{
			public const string EntityName = "EventoNotificaAppMobileFW";
			public const string EntitySetName = "EventoNotificaAppMobileFWSet";
			public const string IdFw7b = "IdFw7b";
			public const string IdFw8e = "IdFw8e";
			public const string IndStdpers = "IndStdpers";
			public const string Parent = "Parent";
			public const string EventoGestionale = "EventoGestionale";
		}

		public static class DatabaseInformations
		{
			/// <summary>
			/// IdFw7b holds the copied parent Id. Parent and EventoGestionale have no columns of
			/// their own here.
			/// </summary>
			public const string TableName = "FW7C_EVENTNOTIFY";
			public const string IdFw7b = "FW7C_ID_FW7B";
			public const string IdFw8e = "FW7C_ID_FW8E";
			public const string IndStdpers = "FW7C_INDSTDPERS";
		}

		#endregion
	}
}
