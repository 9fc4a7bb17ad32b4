/*
 * Holds a serializable collection of CliForClassificazioniMG items, built empty, from a list or
 * for an owning entity, and sets each attached item's Parent to the owner when that owner is a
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
    ///     Entity Set di CliForClassificazioniMG
    /// </summary>
    [DataContract()]
    public class CliForClassificazioniMGSet : EntityCollection<CliForClassificazioniMG> 
    { 
        public CliForClassificazioniMGSet()
            : base() 
        { 
        
        }

        public CliForClassificazioniMGSet(List<CliForClassificazioniMG> list)
            : base(list)
        {
        }

        public CliForClassificazioniMGSet(ClienteFornitoreMG entity)
            : base(entity)
        {
        }
        
        public CliForClassificazioniMGSet(BaseEntity entity)
            : base(entity)
        {
        }
        
        protected override sealed void AttachEntity(CliForClassificazioniMG item)
        {
            ClienteFornitoreMG parent = ((IEntityCollection)this).ParentEntity as ClienteFornitoreMG;
            // The owner is read through IEntityCollection and cast with "as", so a missing owner
            // or one of another BaseEntity type gives null, and the item's Parent is then left
            // unchanged.
            if (parent != null)
            {
                item.Parent = parent;
            }

            return;
        }

    }
}
