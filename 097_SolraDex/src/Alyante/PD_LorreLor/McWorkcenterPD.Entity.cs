namespace SolraDex.Alyante.PD_LorreLor
{
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;

	/// <summary>
	/// A work centre of the production floor, read from the MES view PLVW_CENTRI: the centre that
	/// McMachinePD.Centro and McWorkingCyclePD.Centro name, with the department it belongs to. Read
	/// only, like the departments and machines; the view has no key.
	/// </summary>
	[DataContract(IsReference=true)]
	[MetadataType(typeof(McWorkcenterPD_Validations))]
	public class McWorkcenterPD : BaseEntity, IEntityWithTypedKey<McWorkcenterPD.McWorkcenterPDKey>
	{
		static McWorkcenterPD()
		{
			// Makes the attributes of the validations class visible to TypeDescriptor-based validation.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(McWorkcenterPD), typeof(McWorkcenterPD_Validations)), typeof(McWorkcenterPD));
		}

		public McWorkcenterPD()
		{
		}

		#region Properties
		[DataMember]
		[Mandatory()]
		[WellFormedNumber(5, 0)]
		public decimal Azienda
		{
			get { return _azienda; }
			internal set
			{
				if(!object.Equals(value, _azienda))
				{
					OnPropertyChanging("Azienda");
					_azienda = value;
					OnPropertyChanged("Azienda");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[MaxTextLength(20)]
		public string Centro
		{
			get { return _centro; }
			internal set
			{
				if(!object.Equals(value, _centro))
				{
					OnPropertyChanging("Centro");
					_centro = value;
					OnPropertyChanged("Centro");
				}
			}
		}

		[DataMember]
		[MaxTextLength(40)]
		public string Descrizione
		{
			get { return _descrizione; }
			internal set
			{
				if(!object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}

		[DataMember]
		[MaxTextLength(5)]
		public string Reparto
		{
			get { return _reparto; }
			internal set
			{
				if(!object.Equals(value, _reparto))
				{
					OnPropertyChanging("Reparto");
					_reparto = value;
					OnPropertyChanged("Reparto");
				}
			}
		}

		[DataMember]
		[Mandatory()]
		[WellFormedNumber(10, 0)]
		public int Valenza
		{
			get { return _valenza; }
			internal set
			{
				if(!object.Equals(value, _valenza))
				{
					OnPropertyChanging("Valenza");
					_valenza = value;
					OnPropertyChanged("Valenza");
				}
			}
		}

		private decimal _azienda;
		private string _centro;
		private string _descrizione;
		private string _reparto;
		private int _valenza;

		public new McWorkcenterPD.McWorkcenterPDKey CurrentKey
		{
			get { return (McWorkcenterPD.McWorkcenterPDKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region IEntityWithKey Interface
		public override IEntityKey CreateKey()
		{
			return new McWorkcenterPDKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new McWorkcenterPDKey((McWorkcenterPD)currentEntity);
		}
		#endregion

		#region Informations
		public static class Informations
		{
			public const string EntityName = "McWorkcenterPD";
			public const string EntitySetName = "McWorkcenterPDSet";

			public const string Azienda = "Azienda";
			public const string Centro = "Centro";
			public const string Descrizione = "Descrizione";
			public const string Reparto = "Reparto";
			public const string Valenza = "Valenza";
		}
		#endregion

		#region Database Table and Columns Informations
		public static class DatabaseInformations
		{
			public const string TableName = "PLVW_CENTRI";

			public const string Azienda = "Azienda";
			public const string Centro = "Codice_centro";
			public const string Descrizione = "Descrizione_centro";
			public const string Reparto = "Parte_di_reparto";
			public const string Valenza = "Valenza";
		}
		#endregion

		[DataContract(IsReference=true)]
		public class McWorkcenterPDKey : BaseKey
		{
			public McWorkcenterPDKey() : base()
			{
			}

			public McWorkcenterPDKey(McWorkcenterPD currentEntity) : base(currentEntity)
			{
			}
		}
	}

	/// <summary>
	/// The collection of McWorkcenterPD entities.
	/// </summary>
	[DataContract]
	public class McWorkcenterPDSet : EntityCollection<McWorkcenterPD>
	{
		public McWorkcenterPDSet() : base()
		{
		}

		public McWorkcenterPDSet(List<McWorkcenterPD> list) : base(list)
		{
		}

		public McWorkcenterPDSet(BaseEntity entity) : base(entity)
		{
		}
	}

	/// <summary>
	/// Metadata class of McWorkcenterPD: attributes on its members apply to the properties of the same name.
	/// </summary>
	public class McWorkcenterPD_Validations
	{
	}
}
