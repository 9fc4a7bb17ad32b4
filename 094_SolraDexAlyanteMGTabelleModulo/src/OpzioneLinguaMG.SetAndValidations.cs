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
	#region OpzioneLinguaMGSet
	/// <summary>
	/// Model a list of <see cref="SolraDex.Alyante.MG_TabelleModulo.OpzioneLinguaMG"/> entities.
	/// </summary> 
	[DataContract]
	public class OpzioneLinguaMGSet : EntityCollection<OpzioneLinguaMG>
	{
		#region Constructors 
		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneLinguaMGSet"/> class.
		/// </summary>
		public OpzioneLinguaMGSet() 
			: base()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneLinguaMGSet"/> class.
		/// </summary>
		/// <param name="list">List of elements.</param>
		public OpzioneLinguaMGSet(List<OpzioneLinguaMG> list) 
			: base(list)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneLinguaMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent top level entity.</param>
		public OpzioneLinguaMGSet(OpzioneMG entity) 
			: base(entity)
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="OpzioneLinguaMGSet"/> class.
		/// </summary>
		/// <param name="entity">Parent entity.</param>
		public OpzioneLinguaMGSet(BaseEntity entity)
			: base(entity)
		{
		}
		#endregion

		#region Methods
		/// <summary>
		/// Overridden. Attach a child entity.
		/// </summary>
		///<param name="item">The item which is just added.</param>
		protected sealed override void AttachEntity(OpzioneLinguaMG item) 
		{			
			// Sets the child's Parent only when the set was built for an OpzioneMG. A set built
			// from a list or from another BaseEntity leaves Parent of added items untouched.
			if (((IEntityCollection)this).ParentEntity is OpzioneMG)
			{
				// Sealed so that derived sets cannot change how added language texts are linked to
				// their option.
				item.Parent = (OpzioneMG)((IEntityCollection)this).ParentEntity;
			}
		}
		#endregion
	}
	#endregion 

	/// <summary> 
	/// Model the validation class for the <see cref="OpzioneLinguaMG"/> entity.	
	/// </summary> 
	public class OpzioneLinguaMG_Validations 
	{
	}
}
