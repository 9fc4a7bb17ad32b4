/*
 * Collects ControlloContoCI entities in a data-contract collection. Whenever the collection's
 * parent is a CausaleCI, each attached item's Parent is set to that CausaleCI.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    using System.Runtime.Serialization;
    using System.Collections.Generic;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Biz;
    using SolraDex.Alyante.CO_TabelleModulo;	
	
	
    #region DataContract
    [DataContract]
    #endregion
    public class ControlloContoCISet : EntityCollection<ControlloContoCI>
    {
        public ControlloContoCISet() : base() { }
        public ControlloContoCISet(List<ControlloContoCI> list) : base(list) { }
        public ControlloContoCISet(CausaleCI entity) : base(entity) { }
        public ControlloContoCISet(BaseEntity entity) : base(entity) { }

        /// <summary>
        /// A null ParentEntity, or one that is not a CausaleCI, makes the as-cast return null, so
        /// the assignment is skipped. Sealed keeps subclasses from overriding this step.
        /// </summary>
        protected sealed override void AttachEntity(ControlloContoCI item)
        {
            CausaleCI root = ((IEntityCollection)this).ParentEntity as CausaleCI;
            if (root != null)
            {
                item.Parent = root;
            }
        }
    }
}
