/*
 * A data-bound entity holding one row of per-company settings: a company number, an active flag,
 * an integer Id, a row version and five text settings. Each property setter raises change
 * notifications only when the value actually changes. Equality, hashing and the nested key class
 * all go through Id. A key is either attached to an entity, in which case it reads and writes that
 * entity's Id, or detached and holding its own value. Two constant classes map property names to
 * table and column names.
 */
using System;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_WMSConnector;

namespace SolraDex.Alyante.MG_WMSConnector
{
	#region Entity Data Class
	/// <summary>
	/// IsReference = true makes DataContractSerializer keep object identity, so one instance
	/// reached twice in a graph is written once and referenced afterwards.
	/// </summary>
	[DataContract(IsReference = true)]
	[System.ComponentModel.DataAnnotations.MetadataType(typeof(WMSCompanyConfigMG_Validations))]
	public class WMSCompanyConfigMG: BaseEntity, IEntityWithTypedKey<WMSCompanyConfigMG.WMSCompanyConfigMGKey>
	{
		private decimal _dittaCg18;
		private byte _flgWmsattivo;
		private int _id;
		private byte[] _rowversion;
		private string _tseambiente;
		private string _waambiente;
		private string _wabaseurl;
		private string _wapassword;
		private string _wautente;

		[DataMember]
		[Mandatory]
		[WellFormedNumber(5, 0)]
		public decimal DittaCg18
		{
			get { return _dittaCg18; }
			set
			{
				// The same guard appears in every setter: assigning an equal value is a no-op and
				// raises neither event. For Rowversion, object.Equals on arrays compares
				// references, so a new array with identical bytes still counts as a change.
				if (object.Equals(value, _dittaCg18) == false)
				{
					OnPropertyChanging("DittaCg18");
					_dittaCg18 = value;
					OnPropertyChanged("DittaCg18");
				}
			}
		}

		[DataMember]
		[Mandatory]
		public byte FlgWmsattivo
		{
			get { return _flgWmsattivo; }
			set
			{
				if (object.Equals(value, _flgWmsattivo) == false)
				{
					OnPropertyChanging("FlgWmsattivo");
					_flgWmsattivo = value;
					OnPropertyChanged("FlgWmsattivo");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		public int Id
		{
			get { return _id; }
			set
			{
				if (object.Equals(value, _id) == false)
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}

		[DataMember]
		public byte[] Rowversion
		{
			get { return _rowversion; }
			set
			{
				if (object.Equals(value, _rowversion) == false)
				{
					OnPropertyChanging("Rowversion");
					_rowversion = value;
					OnPropertyChanged("Rowversion");
				}
			}
		}

		[DataMember]
		[MaxTextLength(200)]
		[Mandatory]
		public string Tseambiente
		{
			get { return _tseambiente; }
			set
			{
				if (object.Equals(value, _tseambiente) == false)
				{
					OnPropertyChanging("Tseambiente");
					_tseambiente = value;
					OnPropertyChanged("Tseambiente");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[MaxTextLength(200)]
		public string Waambiente
		{
			get { return _waambiente; }
			set
			{
				if (object.Equals(value, _waambiente) == false)
				{
					OnPropertyChanging("Waambiente");
					_waambiente = value;
					OnPropertyChanged("Waambiente");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[MaxTextLength(400)]
		public string Wabaseurl
		{
			get { return _wabaseurl; }
			set
			{
				if (object.Equals(value, _wabaseurl) == false)
				{
					OnPropertyChanging("Wabaseurl");
					_wabaseurl = value;
					OnPropertyChanged("Wabaseurl");
				}
			}
		}

		[DataMember]
		[Mandatory]
		[MaxTextLength(200)]
		public string Wapassword
		{
			get { return _wapassword; }
			set
			{
				if (object.Equals(value, _wapassword) == false)
				{
					OnPropertyChanging("Wapassword");
					_wapassword = value;
					OnPropertyChanged("Wapassword");
				}
			}
		}

		[DataMember]
		[MaxTextLength(200)]
		[Mandatory]
		public string Wautente
		{
			get { return _wautente; }
			set
			{
				if (object.Equals(value, _wautente) == false)
				{
					OnPropertyChanging("Wautente");
					_wautente = value;
					OnPropertyChanged("Wautente");
				}
			}
		}

		/// <summary>
		/// Hides the base member with a typed view of the key obtained through IEntityWithKey; the
		/// cast holds because both CreateKey overrides produce a WMSCompanyConfigMGKey.
		/// </summary>
		public new WMSCompanyConfigMGKey CurrentKey
		{
			get	{
				return (WMSCompanyConfigMGKey)((IEntityWithKey) this).CurrentKey;
			}
		}


		/// <summary>
		/// Runs once before the type is first used, registering the validations class as metadata
		/// so TypeDescriptor-based readers see its annotations as if declared here.
		/// </summary>
		static WMSCompanyConfigMG()
		{
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(WMSCompanyConfigMG), typeof(WMSCompanyConfigMG_Validations)), typeof(WMSCompanyConfigMG));
		}
		public WMSCompanyConfigMG()
		{
		}

		/// <summary>
		/// Checks are ordered: base.Equals must pass before the direct cast, which would throw
		/// InvalidCastException on a different type. Then Id must match, then the added-item check,
		/// then the optional ExtendEquals hook.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (base.Equals(obj) == false)
			{
				return false;
			}
			var other = (WMSCompanyConfigMG)obj;
			if (object.Equals(Id, other.Id) == false)
			{
				return false;
			}
			if (CustomEqualityEvaluationForAddedItems(other) == false)
			{
				return false;
			}
			var customEquals = this as ICanExtendEntityEquals<WMSCompanyConfigMG>;
			if (customEquals == null)
			{
				return true;
			}
			return customEquals.ExtendEquals(other);
		}

		/// <summary>
		/// Hashes Id alone unless the extension hook exists, then XORs in its hash. An entity whose
		/// Id changes while stored in a hash set or dictionary key becomes unreachable there.
		/// </summary>
		public override int GetHashCode()
		{
			int num = Id.GetHashCode();
			var customEquals = this as ICanExtendEntityEquals<WMSCompanyConfigMG>;
			if (customEquals == null)
			{
				return num;
			}
			return num ^ customEquals.ExtendGetHashCode();
		}

		/// <summary>
		/// Casting to object avoids recursing into this operator. Both null gives true, only the
		/// left null gives false, otherwise Equals decides.
		/// </summary>
		public static bool operator == (WMSCompanyConfigMG obj, WMSCompanyConfigMG other)
		{
			if ((object)obj == null)
				return (object)other == null;
			return obj.Equals(other);
		}

		public static bool operator != (WMSCompanyConfigMG obj, WMSCompanyConfigMG other)
		{
			return (obj == other) == false;
		}
		#region DBSet Key Class

		/// <summary>
		/// Primary key wrapper whose only component is Id.
		/// </summary>
		[DataContract(IsReference = true)]
		public class WMSCompanyConfigMGKey: BaseKey
		{
			private int _id;

			public WMSCompanyConfigMGKey()
			{
			}

			public WMSCompanyConfigMGKey(WMSCompanyConfigMG currentEntity)
				: base(currentEntity)
			{
			}

			[DataMember]
			public int Id
			{
				// When attached, the owner's current Id wins over _id. For example, a key built
				// with Id 5 whose owner later gets Id 7 reads 7.
				get
				{
					if (this.EntityOwner != null)
					{
						return ((WMSCompanyConfigMG)this.EntityOwner).Id;
					}
					else
					{
						return _id;
					}
				}

				// Writes both the local copy and the attached owner, so setting a key's Id also
				// fires the owner's change notifications.
				set
				{
					_id = value;
					if (this.EntityOwner != null)
					{
						((WMSCompanyConfigMG)this.EntityOwner).Id = value;
					}
				}
			}
		}
		#endregion
		/// <summary>
		/// A detached key, with no owner, whose Id is kept in its own field.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new WMSCompanyConfigMGKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			return new WMSCompanyConfigMGKey((WMSCompanyConfigMG)currentEntity);
		}

		/// <summary>
		/// Table and column names, one per property, for building queries.
		/// </summary>
		public static class DatabaseInformations
		{
			public const string TableName = "WM00_CONFIG";
			public const string DittaCg18 = "WM00_DITTA_CG18";
			public const string FlgWmsattivo = "WM00_FLGWMSATTIVO";
			public const string Id = "WM00_ID";
			public const string Rowversion = "WM00_ROWVERSION";
			public const string Tseambiente = "WM00_TSEAMBIENTE";
			public const string Waambiente = "WM00_WAAMBIENTE";
			public const string Wabaseurl = "WM00_WABASEURL";
			public const string Wapassword = "WM00_WAPASSWORD";
			public const string Wautente = "WM00_WAUTENTE";
		}
		/// <summary>
		/// Property names as constants, usable in place of string literals for change notifications
		/// and queries.
		/// </summary>
		public static class Informations
		{
			public const string EntityName = "WMSCompanyConfigMG";
			public const string EntitySetName = "WMSCompanyConfigMGSet";
			public const string DittaCg18 = "DittaCg18";
			public const string FlgWmsattivo = "FlgWmsattivo";
			public const string Id = "Id";
			public const string Rowversion = "Rowversion";
			public const string Tseambiente = "Tseambiente";
			public const string Waambiente = "Waambiente";
			public const string Wabaseurl = "Wabaseurl";
			public const string Wapassword = "Wapassword";
			public const string Wautente = "Wautente";
		}
	}

	#endregion
}
