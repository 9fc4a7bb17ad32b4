using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.ServiceUtilities;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.DataModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Protocol;
namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region VClienteFornitoreMG
	/// <summary>
	/// Model the ValidationMetadataType class for the VClienteFornitoreMG entity.
	/// </summary>
	[MetadataType(typeof(VClienteFornitoreMG_Validations))]
	[DataContract(IsReference=true)]
	public class VClienteFornitoreMG : BaseLinkedEntity, IEntityWithTypedKey<VClienteFornitoreMG.VClienteFornitoreMGKey>
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="VClienteFornitoreMG"/> class.
		/// </summary>
		public VClienteFornitoreMG()
		{
		}

		/// <summary>
		/// Initializes static members of the <see cref="VClienteFornitoreMG"/> class.
		/// </summary>
		static VClienteFornitoreMG()
		{
			// Registers VClienteFornitoreMG_Validations as the metadata source for this type with
			// TypeDescriptor, so attributes declared on the validations class are seen as if they
			// were declared here. The MetadataType attribute alone is not read by
			// TypeDescriptor-based consumers; this call makes the link visible to them. It runs
			// once, in the static constructor, before any instance or static member is used.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(VClienteFornitoreMG), typeof(VClienteFornitoreMG_Validations)), typeof(VClienteFornitoreMG));
		}
		#endregion
		
		#region Keys
		/// <summary>
		/// Model the key class of the <see cref="VClienteFornitoreMG"/> entity.
		/// </summary>
		[DataContract(IsReference=true)]
		public class VClienteFornitoreMGKey : BaseKey
		{
			#region Constructors
			/// <summary>
			/// Initializes a new instance of the <see cref="VClienteFornitoreMGKey"/> class.
			/// </summary>
			public VClienteFornitoreMGKey()
			{
			}

			/// <summary>
			/// Initializes a new instance of the <see cref="VClienteFornitoreMGKey"/> class.
			/// </summary>
			/// <param name="currentEntity">Current entity.</param>
			public VClienteFornitoreMGKey(VClienteFornitoreMG currentEntity)
				: base(currentEntity)
			{
			}
			#endregion
		}
		#endregion
		
		
		#region Properties
		/// <summary>
		/// Nullable, so an unset code is null rather than zero. WellFormedNumber(4, 0) limits it to
		/// at most four digits with no decimals.
		/// </summary>
		private System.Nullable<decimal> _codiceSost;
		/// <summary>
		/// Gets or sets the value of the CodiceSost property.
		/// </summary>
		[DataMember()]
		[WellFormedNumber(4, 0)]
		internal System.Nullable<decimal> CodiceSost
		{
			get
			{
				return this._codiceSost;
			}
			set
			{
				// Events fire only when the value actually changes. object.Equals treats two nulls
				// as equal and compares boxed decimals by value, so setting the same number again
				// raises nothing.
				if (object.Equals(value, this._codiceSost) == false)
				{
					// Changing is raised before the field is written and Changed after, so
					// listeners see the old value first and the new one second; swapping these
					// lines would break that order.
					this.OnPropertyChanging("CodiceSost");
					this._codiceSost = value;
					this.OnPropertyChanged("CodiceSost");
				}
			}
		}
		
		/// <summary>
		/// MaxTextLength(60) caps the description at 60 characters; null is allowed by the field
		/// type.
		/// </summary>
		private string _descrSost;
		/// <summary>
		/// Gets or sets the value of the DescrSost property.
		/// </summary>
		[DataMember()]
		[MaxTextLength(60)]
		internal string DescrSost
		{
			get
			{
				return this._descrSost;
			}
			set
			{
				// Same change guard as CodiceSost: an equal string, or null over null, raises no
				// events.
				if (object.Equals(value, this._descrSost) == false)
				{
					this.OnPropertyChanging("DescrSost");
					this._descrSost = value;
					this.OnPropertyChanged("DescrSost");
				}
			}
		}
		/// <summary>
		/// Find the current key of the entity.
		/// </summary>
		public new VClienteFornitoreMGKey CurrentKey
		{
			get
			{
				// Hides the base CurrentKey with a typed one. The cast holds because both
				// CreateKey overloads only ever build a VClienteFornitoreMGKey.
				return (VClienteFornitoreMGKey)((IEntityWithKey)this).CurrentKey;
			}
		}
		#endregion
		
		#region Methods
		/// <summary>
		/// Create a new key of the entity.
		/// </summary>
		/// <returns>A new key of the entity.</returns>
		public override IEntityKey CreateKey()
		{
			return new VClienteFornitoreMGKey();
		}
		
		/// <summary>
		/// Create a new key of the entity.
		/// </summary>
		/// <param name="currentEntity">Current entity.</param>
		/// <returns>A new key of the entity.</returns>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// Throws InvalidCastException if currentEntity is not a VClienteFornitoreMG.
			return new VClienteFornitoreMGKey((VClienteFornitoreMG)currentEntity);
		}
		#endregion
		
		
		#region Informations, DatabaseInformations
		/// <summary>
		/// Model the entity and properties names.
		/// </summary>
		public new static class Informations 
		{
			/// <summary>
			/// Name of the entity.
			/// </summary>
			public const string EntityName = "VClienteFornitoreMG";
			/// <summary>
			/// Name of the entity grouping in a set.
			/// </summary>
			public const string EntitySetName = "VClienteFornitoreMGSet";
			/// <summary>
			/// Name of the CodiceSost property.
			/// </summary>
			public const string CodiceSost = "CodiceSost";
			/// <summary>
			/// Name of the DescrSost property.
			/// </summary>
			public const string DescrSost = "DescrSost";
		}

		/// <summary>
		/// Model the database names for the entity.
		/// </summary>
		public static class DatabaseInformations 
		{
			/// <summary>
			/// Name of the field corresponding to the CodiceSost property.
			/// </summary>
			public const string CodiceSost = "CodiceSost";
			/// <summary>
			/// Name of the field corresponding to the DescrSost property.
			/// </summary>
			public const string DescrSost = "DescrSost";
		}
		#endregion
	}
	#endregion
	/// <summary>
	/// Model the EntitySet class of <see cref="VClienteFornitoreMG"/> entities.
	/// </summary>
	[DataContract]
	public class VClienteFornitoreMGSet : EntityCollection<VClienteFornitoreMG>
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="VClienteFornitoreMGSet"/> class.
		/// </summary>
		public VClienteFornitoreMGSet()
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="VClienteFornitoreMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public VClienteFornitoreMGSet(List<VClienteFornitoreMG> list)
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="VClienteFornitoreMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public VClienteFornitoreMGSet(BaseEntity entity)
			: base(entity)
		{
		}
	}

	/// <summary>
	/// Model the validation class for the <see cref="VClienteFornitoreMG"/> entity.
	/// </summary>
	public class VClienteFornitoreMG_Validations 
	{
	}
}
