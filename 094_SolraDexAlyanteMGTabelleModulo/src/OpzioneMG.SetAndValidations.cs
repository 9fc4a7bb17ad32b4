using System.Collections.Generic;
using System.Runtime.Serialization;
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
	#region OpzioneMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneMG"/> entities.
	/// </summary> 
	[DataContract]
	public class OpzioneMGSet : EntityCollection<OpzioneMG>
	{
		#region Constructors 
		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneMGSet"/> class.
		/// </summary>
		public OpzioneMGSet() 
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public OpzioneMGSet(List<OpzioneMG> list) 
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent top level entity.</param>
		public OpzioneMGSet(ConfigVarianteMG entity) 
			: base(entity)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public OpzioneMGSet(BaseEntity entity)
			: base(entity)
		{
		}
		#endregion

		#region Methods
		/// <summary>
		/// Overridden. Attach a child entity.
		/// </summary>
		///<param name="item">The item which is just added.</param>
		protected sealed override void AttachEntity(OpzioneMG item) 
		{			
			// Links an added option to its ConfigVarianteMG only when that is the set's parent.
			// Other parents, or none, leave the item's Parent as it was.
			if (((IEntityCollection)this).ParentEntity is ConfigVarianteMG)
			{
				// Sealed, so this linking rule cannot be overridden in derived sets.
				item.Parent = (ConfigVarianteMG)((IEntityCollection)this).ParentEntity;
			}
		}
		#endregion
	}
	#endregion 

	/// <summary> 
	/// Model the validation class for the <see cref="OpzioneMG"/> entity.	
	/// </summary> 
	public class OpzioneMG_Validations 
	{
	}
}
