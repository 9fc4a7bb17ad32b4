/*
 * Holds a typed collection of ArticoloDatoProduzioneMG entities, created empty, from an existing
 * list, or from an owning entity that goes to the base collection. When an item is attached, the
 * collection links it back to its owner, but only if that owner is an ArticoloMG. The validation
 * class declares no rules.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    using System.Security.Cryptography;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Services.Messages;
    using SolraDex.AlyCE.Shared;
    using SolraDex.AlyCE.Shared.Contracts;

    #region Generated code

    [DataContract]
    public class ArticoloDatoProduzioneMGSet : EntityCollection<ArticoloDatoProduzioneMG>
    {
        public ArticoloDatoProduzioneMGSet()
        {
        }

        public ArticoloDatoProduzioneMGSet(System.Collections.Generic.List<ArticoloDatoProduzioneMG> list)
            : base(list)
        {
        }

        public ArticoloDatoProduzioneMGSet(SolraDex.Alyante.MG_TabelleModulo.ArticoloMG entity)
            : base(entity)
        {
        }

        public ArticoloDatoProduzioneMGSet(AlyCE.DomainModel.BaseEntity entity)
            : base(entity)
        {			
		}

        protected override sealed void AttachEntity(ArticoloDatoProduzioneMG item)
        {
            // The 'as' cast gives null for a missing parent or one of another BaseEntity type, so
            // those cases skip the assignment instead of throwing.
            var parent = ((IEntityCollection)this).ParentEntity as ArticoloMG;
            if (parent != null)
            {
                item.Parent = parent;
            }
        }
	}
    #endregion

	#region Validation class

	public class ArticoloDatoProduzioneMG_Validations
	{
	}	
	#endregion
}
