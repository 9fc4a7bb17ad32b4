/*
 * Holds a serializable collection of CliForCointestatiMG items, built empty, from a list or for an
 * owning entity, and sets each attached item's Parent to the owner when that owner is a
 * ClienteFornitoreMG.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;
using System.ComponentModel.DataAnnotations;
using DataAnnotationsValidator;


namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    ///     Entity Set di CliForCointestatiMG
    /// </summary>
    [DataContract()]
    public class CliForCointestatiMGSet : EntityCollection<CliForCointestatiMG> 
    { 
        public CliForCointestatiMGSet()
            : base() 
        { 
        
        }

        public CliForCointestatiMGSet(List<CliForCointestatiMG> list)
            : base(list)
        {
        }

        public CliForCointestatiMGSet(ClienteFornitoreMG entity)
            : base(entity)
        {
        }
        
        public CliForCointestatiMGSet(BaseEntity entity)
            : base(entity)
        {
        }
        
        protected override sealed void AttachEntity(CliForCointestatiMG item)
        {
            // Casting with "as" yields null for a missing owner or a non-ClienteFornitoreMG owner;
            // the null check then keeps the item's existing Parent.
            ClienteFornitoreMG parent = ((IEntityCollection)this).ParentEntity as ClienteFornitoreMG;
            if (parent != null)
            {
                item.Parent = parent;
            }

            return;
        }

    }
}
