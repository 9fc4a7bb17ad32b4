namespace SolraDex.Alyante.CO_Extendibility
{
	using System;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Shared.Contracts.DomainModel;

	/// <summary>
	/// The current publication of an entity in the document archive, stored in HM38_GAMMADOCMAN under the
	/// Guid of the published entity: the archive id (Idknos) once the archive has it, and the protocol.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(PubblicazioneAttualeCO_Validations))]
	public class PubblicazioneAttualeCO : BaseEntity, IPubblicazioneAttualeContract, IEntityWithTypedKey<PubblicazioneAttualeCO.PubblicazioneAttualeCOKey>
	{
		static PubblicazioneAttualeCO()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(PubblicazioneAttualeCO), typeof(PubblicazioneAttualeCO_Validations)), typeof(PubblicazioneAttualeCO));
		}

		public PubblicazioneAttualeCO()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		public System.Guid Guid
		{
			get { return _guid; }
			set
			{
				if(!object.Equals(value, _guid))
				{
					OnPropertyChanging("Guid");
					_guid = value;
					OnPropertyChanged("Guid");
				}
			}
		}

		[DataMember]
		public System.Nullable<System.Int32> Idknos
		{
			get { return _idknos; }
			set
			{
				if(!object.Equals(value, _idknos))
				{
					OnPropertyChanging("Idknos");
					_idknos = value;
					OnPropertyChanged("Idknos");
				}
			}
		}

		[DataMember]
		[MaxTextLength(50)]
		public System.String Protocollo
		{
			get { return _protocollo; }
			set
			{
				if(!object.Equals(value, _protocollo))
				{
					OnPropertyChanging("Protocollo");
					_protocollo = value;
					OnPropertyChanged("Protocollo");
				}
			}
		}

		private System.Guid _guid;
		private System.Nullable<System.Int32> _idknos;
		private System.String _protocollo;

		public new PubblicazioneAttualeCO.PubblicazioneAttualeCOKey CurrentKey
		{
			get { return (PubblicazioneAttualeCO.PubblicazioneAttualeCOKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals & GetHashCode & operators
		public override bool Equals(object obj)
		{
			if(!base.Equals(obj)) return false;
			var other = (PubblicazioneAttualeCO)obj;
			if (!object.Equals(this.Guid, other.Guid)) return false;
			if(!this.CustomEqualityEvaluationForAddedItems(other)) return false;
			var comparable = this as ICanExtendEntityEquals<PubblicazioneAttualeCO>;
			if (comparable == null) return true;
			return comparable.ExtendEquals(other);
		}

		public override int GetHashCode()
		{
			int partial = this.Guid.GetHashCode();
			var comparable = this as ICanExtendEntityEquals<PubblicazioneAttualeCO>;
			if (comparable == null) return partial;
			return partial ^ comparable.ExtendGetHashCode();
		}

		public static bool operator ==(PubblicazioneAttualeCO obj, PubblicazioneAttualeCO other)
		{
			return (object)obj == null ? (object)other == null : obj.Equals(other);
		}

		public static bool operator !=(PubblicazioneAttualeCO obj, PubblicazioneAttualeCO other)
		{
			return !(obj == other);
		}
		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new PubblicazioneAttualeCOKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new PubblicazioneAttualeCOKey((PubblicazioneAttualeCO)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "PubblicazioneAttualeCO";
			public const string EntitySetName = "PubblicazioneAttualeCOSet";

			public const string Guid = "Guid";
			public const string Idknos = "Idknos";
			public const string Protocollo = "Protocollo";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "HM38_GAMMADOCMAN";

			public const string Guid = "HM38_GUID";
			public const string Idknos = "HM38_IDKNOS";
			public const string Protocollo = "HM38_PROTOCOLLO";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class PubblicazioneAttualeCOKey : BaseKey
		{
			public PubblicazioneAttualeCOKey() : base()
			{
			}

			public PubblicazioneAttualeCOKey(PubblicazioneAttualeCO currentEntity) : base(currentEntity)
			{
			}

			[DataMember]
			public System.Guid Guid
			{
				get
				{
					if (this.EntityOwner != null)
						return ((PubblicazioneAttualeCO)this.EntityOwner).Guid;
					return _guid;
				}
				set
				{
					this._guid = value;
					if (this.EntityOwner != null)
						((PubblicazioneAttualeCO)this.EntityOwner).Guid = value;
				}
			}
			private System.Guid _guid;

		}
	}
}
